Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class CustomerMasterForm
    Inherits BaseForm

#Region "定数定義"
#End Region

#Region "変数宣言"

#End Region

    ''' <summary>
    ''' 一覧表示処理を開始する
    ''' </summary>
    Private Function FncShowItiran() As Integer

        Dim strErrMsg As String = ""

        ' The result stays -255 when the user keeps the edits as well as on an exception. It
        ' is 0 only when the background load has actually started.
        FncShowItiran = -255

        Try

            ' An enabled F5 button is taken to mean there are unregistered edits. The default
            ' answer is No, so pressing Enter keeps the edits.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            AppCore.FK01_WriteOpeLog("一覧表示", "事業所: " & cboItiranJigyou.Text)

            HideEditor(True)
            lblSetumei.Text = ""
            ' The form stays disabled until bgWorkerHyoji_RunWorkerCompleted re-enables it in
            ' its Finally block, so this method must not undo it on success.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()


            ' Clearing the rows first means no stale rows stay visible while the worker runs.
            spdMaster.ActiveSheet.RowCount = 0
            lblCurrentName.Text = ""

            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name
            ' The worker never started here, so its completion handler cannot restore the
            ' form. It has to be done in this block.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function

    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try

            e.Result = -255

            ' The search conditions live on a shared object and persist between searches.
            ' Initialize must run before the flags below are added on, or the previous
            ' search's bits would accumulate.
            With MDL_M32_Main.m_clsToksk.m_Joken
                .Initialize()

                .SiyoKbn = MasterDefinitions.defFindSiyoKbn.All

                ' SimeType is a bit set: monthly adds 1 and per-delivery adds 4. For example,
                ' both checked gives 5, and neither leaves the value from Initialize.
                If chkFindSimeTuki.Checked = True Then .SimeType += 1
                If chkFindSimeTudo.Checked = True Then .SimeType += 4

                ' TaxProcKbn is a bit set of 1, 2, 4 and 8. For example, external plus
                ' internal tax gives 2 + 4 = 6.
                If chkFindTaxProcIkkatu.Checked = True Then .TaxProcKbn += 1
                If chkFindTaxProcSoto.Checked = True Then .TaxProcKbn += 2
                If chkFindTaxProcUti.Checked = True Then .TaxProcKbn += 4
                If chkFindTaxProcNasi.Checked = True Then .TaxProcKbn += 8

                .SeqskCd = txtFindSeqskCd.Text

                .SimeYmd1 = txtFindSimebi.Text

                .Adr_Like = txtFindAdr.Text.Trim()

                .TokskBnrCd = txtFindTokskBnrCd.Text
                .EigTntCd = txtFindEigTntCd.Text

                ' A blank Tag marks the no-office item, so no office filter is set. A Nothing
                ' SelectedItem would throw here and be reported through the Catch block.
                If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                    .JigyouCd = CStr(cboItiranJigyou.SelectedItem.Tag)
                End If

                ' The trimmed text is written back, so the box shows exactly what was
                ' searched. A blank box means no code, kana or name filter.
                txtJoken.Text = Trim(txtJoken.Text)

                If txtJoken.Text <> "" Then
                    ' Only one of the three Like conditions is set. Code is tried first, then
                    ' kana, and name applies when neither radio button is checked.
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If
            End With

            '一覧取得
            If MDL_M32_Main.m_clsToksk.GetToksk(Me.m_tokskData, strErrMsg) < 0 Then
                Exit Try
            End If

            ' This is reached only when GetToksk succeeds. Otherwise Result stays -255, and
            ' the completion handler treats it as a failure.
            e.Result = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            ' On failure the grid is not filled. The Finally block still re-enables the form
            ' and stops the progress animation.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)

                AppCore.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            End If
            Dim v As FarPoint.Win.Spread.SheetView = Me.spdMaster.ActiveSheet
            Dim i As Integer

            v.RowCount = Me.m_tokskData.Count

            ' With zero rows, the ranges below would end at row -1, so the styling and the
            ' lock are skipped. The blank input row is still added further down.
            If v.RowCount <> 0 Then
                v.Cells(0, 1, v.RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                ' The broad text style is applied before the per-column styles. Swapping the
                ' order would overwrite the integer, right-aligned and check box columns.
                v.Cells(0, 2, v.RowCount - 1, v.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                v.Cells(0, 40, v.RowCount - 1, 40).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 42, v.RowCount - 1, 42).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 57, v.RowCount - 1, 57).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 84, v.RowCount - 1, 84).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 87, v.RowCount - 1, 87).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 110, v.RowCount - 1, 110).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 63, v.RowCount - 1, 63).StyleName = C_STYLENAME_TEXT_RIGHT
                ' Column 66 holds JIDO_HIKI_YOUHI, which is set through Value, so it gets the
                ' check box style.
                v.Cells(0, 66, v.RowCount - 1, 66).StyleName = C_STYLENAME_DELCHK

                ' Grid columns do not follow field order. The index in each Cells(i, n) call
                ' is the only link between a field and its column.
                For i = 0 To Me.m_tokskData.Count - 1

                    v.Cells(i, 2).Text = Trim(Me.m_tokskData(i).CD)
                    v.Cells(i, 3).Text = Trim(Me.m_tokskData(i).NM1)
                    v.Cells(i, 4).Text = Trim(Me.m_tokskData(i).NM2)
                    v.Cells(i, 5).Text = Trim(Me.m_tokskData(i).KEISYO_NM)
                    v.Cells(i, 6).Text = Trim(Me.m_tokskData(i).RM)
                    v.Cells(i, 7).Text = Trim(Me.m_tokskData(i).KM)
                    v.Cells(i, 8).Text = Trim(Me.m_tokskData(i).POST_NO)
                    v.Cells(i, 9).Text = Trim(Me.m_tokskData(i).ADR1)
                    v.Cells(i, 10).Text = Trim(Me.m_tokskData(i).ADR2)
                    v.Cells(i, 11).Text = Trim(Me.m_tokskData(i).TELNO)
                    v.Cells(i, 12).Text = Trim(Me.m_tokskData(i).FAXNO)
                    v.Cells(i, 13).Text = Trim(Me.m_tokskData(i).MAIL)
                    v.Cells(i, 14).Text = Trim(Me.m_tokskData(i).URL)
                    v.Cells(i, 15).Text = Trim(Me.m_tokskData(i).BIKOU)
                    v.Cells(i, 16).Text = Trim(Me.m_tokskData(i).BIKOU2)
                    v.Cells(i, 17).Text = Trim(Me.m_tokskData(i).BIKOU3)
                    v.Cells(i, 98).Text = Trim(Me.m_tokskData(i).TOKSK_KBN1)
                    v.Cells(i, 99).Text = Trim(Me.m_tokskData(i).TOKSK_KBN2)
                    v.Cells(i, 100).Text = Trim(Me.m_tokskData(i).TOKSK_KBN3)
                    v.Cells(i, 101).Text = Trim(Me.m_tokskData(i).TOKSK_KBN4)
                    v.Cells(i, 102).Text = Trim(Me.m_tokskData(i).TOKSK_KBN5)
                    v.Cells(i, 18).Text = Trim(Me.m_tokskData(i).JIGYOU_CD)
                    v.Cells(i, 19).Text = Trim(Me.m_tokskData(i).JIGYOU_RM)
                    v.Cells(i, 96).Text = Trim(Me.m_tokskData(i).TOKSK_BNR_CD)
                    v.Cells(i, 97).Text = Trim(Me.m_tokskData(i).TOKSK_BNR_NM)
                    v.Cells(i, 20).Text = Trim(Me.m_tokskData(i).EIG_TNT_CD)
                    v.Cells(i, 21).Text = Trim(Me.m_tokskData(i).EIG_TNT_RM)
                    ' Flag columns come in pairs: the raw code goes in one column and its
                    ' display name, looked up from the matching list, goes in the next.
                    v.Cells(i, 45).Text = CStr(Me.m_tokskData(i).TOKSK_SYUBETU)
                    v.Cells(i, 46).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listTokskSyubetu, CInt(Me.m_tokskData(i).TOKSK_SYUBETU))
                    v.Cells(i, 94).Text = Trim(Me.m_tokskData(i).TIKU_CD)
                    v.Cells(i, 95).Text = Trim(Me.m_tokskData(i).TIKU_NM)
                    v.Cells(i, 22).Text = CStr(Me.m_tokskData(i).OYA_FL)
                    v.Cells(i, 23).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listSeqSiyoKbn, CInt(Me.m_tokskData(i).OYA_FL))
                    v.Cells(i, 24).Text = Trim(Me.m_tokskData(i).SEQSK_CD)
                    v.Cells(i, 25).Text = Trim(Me.m_tokskData(i).NYUKIN_GRP_KBN)
                    ' Numeric and date-like fields are set through Value rather than Text.
                    ' This lets the styles on columns 40, 42, 57, 84, 87 and 110 format them
                    ' as numbers.
                    v.Cells(i, 26).Value = Me.m_tokskData(i).SIME_TYPE
                    v.Cells(i, 28).Text = Me.m_tokskData(i).KAISYU_CD_TUDO.Trim
                    v.Cells(i, 29).Text = Me.m_tokskData(i).KAISYU_NM_TUDO.Trim
                    v.Cells(i, 30).Value = Me.m_tokskData(i).SIME_YMD1
                    v.Cells(i, 31).Text = Me.m_tokskData(i).KAISYU_CD1.Trim
                    v.Cells(i, 32).Text = Me.m_tokskData(i).KAISYU_NM1.Trim
                    v.Cells(i, 33).Value = Me.m_tokskData(i).CHUKET_MD
                    v.Cells(i, 34).Text = Me.m_tokskData(i).CHUKET_KAISYU_CD.Trim
                    v.Cells(i, 35).Text = Me.m_tokskData(i).CHUKET_KAISYU_NM.Trim
                    v.Cells(i, 36).Value = Me.m_tokskData(i).HONKET_MD
                    v.Cells(i, 37).Text = Me.m_tokskData(i).HONKET_KAISYU_CD.Trim
                    v.Cells(i, 38).Text = Me.m_tokskData(i).HONKET_KAISYU_NM.Trim
                    v.Cells(i, 27).Text = CreateSimeTypeString(i)
                    v.Cells(i, 39).Text = DateCommon.Com06_DayFmt(Trim(Me.m_tokskData(i).YSN_T_DAY))
                    v.Cells(i, 40).Value = Me.m_tokskData(i).YSN_T_GAK
                    v.Cells(i, 41).Text = DateCommon.Com06_DayFmt(Trim(Me.m_tokskData(i).YSN_R_DAY))
                    v.Cells(i, 42).Value = Me.m_tokskData(i).YSN_R_GAK
                    v.Cells(i, 47).Text = CStr(Me.m_tokskData(i).TAX_PROC_FL)
                    v.Cells(i, 48).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listTaxProcFl, CInt(Me.m_tokskData(i).TAX_PROC_FL))
                    v.Cells(i, 49).Text = CStr(Me.m_tokskData(i).GENKAKE_FL)
                    v.Cells(i, 50).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listGenkakeFl, CInt(Me.m_tokskData(i).GENKAKE_FL))
                    v.Cells(i, 51).Text = CStr(Me.m_tokskData(i).TAX_HSU_FL)
                    v.Cells(i, 52).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listTaxHsuFl, CInt(Me.m_tokskData(i).TAX_HSU_FL))
                    v.Cells(i, 53).Text = CStr(Me.m_tokskData(i).KNG_HSU_FL)
                    v.Cells(i, 54).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listKngHsuFl, CInt(Me.m_tokskData(i).KNG_HSU_FL))
                    v.Cells(i, 82).Text = CStr(Me.m_tokskData(i).TKA_SYURUI)
                    v.Cells(i, 83).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listTkaSyurui, CInt(Me.m_tokskData(i).TKA_SYURUI))
                    v.Cells(i, 84).Value = Me.m_tokskData(i).TKA_KAKE_RATE
                    v.Cells(i, 85).Text = CStr(Me.m_tokskData(i).TKA_SYURUI_RENT)
                    v.Cells(i, 86).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listTkaSyuruiRent, CInt(Me.m_tokskData(i).TKA_SYURUI_RENT))
                    v.Cells(i, 87).Value = Me.m_tokskData(i).TKA_KAKE_RATE_RENT
                    v.Cells(i, 88).Text = CStr(Me.m_tokskData(i).NHN_PRN_FL)
                    v.Cells(i, 89).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listNhnPrnFl, CInt(Me.m_tokskData(i).NHN_PRN_FL))
                    v.Cells(i, 43).Text = CStr(Me.m_tokskData(i).SEK_PRN_FL)
                    v.Cells(i, 44).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listSekPrnFl, CInt(Me.m_tokskData(i).SEK_PRN_FL))
                    v.Cells(i, 90).Text = Trim(Me.m_tokskData(i).UNSOU_CD)
                    v.Cells(i, 91).Text = Trim(Me.m_tokskData(i).UNSOU_NM)
                    v.Cells(i, 92).Text = Trim(Me.m_tokskData(i).SOUFU_CD)
                    v.Cells(i, 93).Text = Trim(Me.m_tokskData(i).SOUFU_RM)
                    v.Cells(i, 55).Text = CStr(Me.m_tokskData(i).TESUURYO_FL)
                    v.Cells(i, 56).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listTesuuryoFl, CInt(Me.m_tokskData(i).TESUURYO_FL))
                    v.Cells(i, 57).Value = Me.m_tokskData(i).TEGATA_SITE
                    v.Cells(i, 58).Text = Trim(Me.m_tokskData(i).KOZA_CD)
                    v.Cells(i, 59).Text = Trim(Me.m_tokskData(i).KOZA_NM)
                    v.Cells(i, 60).Text = Trim(Me.m_tokskData(i).SOUSAI_SIRSK_CD)
                    v.Cells(i, 61).Text = Trim(Me.m_tokskData(i).SOUSAI_SIRSK_RM)
                    v.Cells(i, 77).Text = Trim(Me.m_tokskData(i).GOTANTOU1)
                    v.Cells(i, 78).Text = Trim(Me.m_tokskData(i).GOTANTOU2)
                    v.Cells(i, 79).Text = Trim(Me.m_tokskData(i).GOTANTOU3)
                    v.Cells(i, 80).Text = Trim(Me.m_tokskData(i).GOTANTOU4)
                    v.Cells(i, 81).Text = Trim(Me.m_tokskData(i).GOTANTOU5)
                    v.Cells(i, 65).Text = Trim(Me.m_tokskData(i).IRAININ_NM)
                    v.Cells(i, 66).Value = Me.m_tokskData(i).JIDO_HIKI_YOUHI
                    v.Cells(i, 67).Value = Me.m_tokskData(i).JIDO_HIKI_KOZA_FL
                    v.Cells(i, 68).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listJidoHikiKozaFl, Me.m_tokskData(i).JIDO_HIKI_KOZA_FL)
                    v.Cells(i, 69).Text = Me.m_tokskData(i).JIDO_BANK_CD.Trim
                    v.Cells(i, 70).Text = Me.m_tokskData(i).JIDO_BANK_NM.Trim
                    v.Cells(i, 71).Text = Me.m_tokskData(i).JIDO_SITEN_CD.Trim
                    v.Cells(i, 72).Text = Me.m_tokskData(i).JIDO_SITEN_NM.Trim
                    v.Cells(i, 73).Text = CStr(Me.m_tokskData(i).JIDO_KOZA_SYU)
                    v.Cells(i, 74).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listJidoKozaSyu, CInt(Me.m_tokskData(i).JIDO_KOZA_SYU))
                    v.Cells(i, 75).Text = Me.m_tokskData(i).JIDO_KOZA_NO.Trim
                    v.Cells(i, 76).Text = Me.m_tokskData(i).JIDO_MEIGI.Trim
                    v.Cells(i, 62).Text = Me.m_tokskData(i).YAYOI_HJO
                    v.Cells(i, 64).Text = Trim(Me.m_tokskData(i).DAIJIN_HJO)
                    v.Cells(i, 63).Text = Trim(Me.m_tokskData(i).BUGYO_TORISK)
                    v.Cells(i, 103).Text = CStr(Me.m_tokskData(i).SIYO_KBN)
                    v.Cells(i, 104).Text = MasterDefinitions.GetValListNm(MDL_M32_Main.m_listSiyoKbn, CInt(Me.m_tokskData(i).SIYO_KBN))
                    v.Cells(i, 105).Text = CreateSeiqSimString(Me.m_tokskData(i).SEIQ_SIM_YMD, Me.m_tokskData(i).SEIQ_FL)
                    v.Cells(i, 106).Text = CreateSeiqKakuteiString(Me.m_tokskData(i).SEIQ_KAKUTEI_YMD)
                    v.Cells(i, 107).Text = Me.m_tokskData(i).TRK_YMD
                    v.Cells(i, 108).Text = Me.m_tokskData(i).MNT_YMD
                    v.Cells(i, 109).Text = Me.m_tokskData(i).INPMAN
                    v.Cells(i, 110).Value = Me.m_tokskData(i).CNTER
                Next i

                ' Only the loaded rows, 0 to RowCount - 1, are locked. This runs before
                ' SpdAddRow, so the row it appends is not covered.
                If SetSpdCellLock(0, v.RowCount - 1, strErrMsg) < 0 Then
                    Exit Try
                End If

            End If

            ' The combo is cleared before it is refilled on every load, so its entries do not
            ' pile up.
            Me.cboItiranNyukinGrpKbn.Items.Clear()
            Call ComboHelper.FK04_SetCombo_NyukinGrp(True, strErrMsg, cboItiranNyukinGrpKbn)

            ' SpdAddRow runs even when nothing was found. It supplies row 0, which
            ' SetActiveCell and ShowEditor below depend on.
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)

            ' The view is first scrolled to the top left through column 4. The cell then moves
            ' to column 1 with Nearest, so the view does not scroll again.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ShowEditor(0, 1)
            ShowSetumei(0, 1)
            SubChangeMode(MyMode.ItiranInit)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            ' This is the single place where the form is re-enabled after FncShowItiran
            ' disabled it, on success and on failure alike.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F5:登録処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        ' True means bgWorkerKousin has started. From then on the Finally block leaves the
        ' form disabled, and restoring it falls to that worker.
        Dim changStatus As Boolean = False

        Try
            Call HideEditor(True)
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call Ani_ProgressRev1.StartDsp()

            ' The validation depends on the mode. When m_curTaisyo is neither value, no check
            ' runs before registration.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If Me.FncErrCheckItiran < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.Kobetu
                    If (Me.FncErrCheckKobetu < 0) Then
                        Exit Try
                    End If
            End Select

            changStatus = True
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            ' The form is restored here only when the save never started: failed validation,
            ' an exception, or an early Exit Try.
            If Not changStatus Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Call Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6:破棄
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""

        Try
            Select Case Me.m_curTaisyo

                Case enmTaisyo.Itiran

                    Call HideEditor(True)

                    ' The prompt appears only when F5 is enabled, meaning there are
                    ' unregistered edits. Here the default is Yes, unlike the load prompt.
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                            ' Without a remembered position, the editor reopens at column 2 of
                            ' the first row.
                            If Me.m_curRow < 0 Then
                                Call ShowEditor(0, 2)
                            Else
                                Call ShowEditor(Me.m_curRow, Me.m_curCol)
                            End If
                            Exit Try
                        End If
                    End If

                    ' Clearing the rows and then adding one keeps row 0 in place for the
                    ' cursor positioning that follows.
                    Me.spdMaster.ActiveSheet.RowCount = 0
                    Call SpdAddRow()
                    spdMaster.ActiveSheet.SetActiveCell(0, 4)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    Call ShowEditor(0, 1)

                    Me.lblSetumei.Text = ""
                    Me.lblCurrentName.Text = ""
                    Me.txtJoken.Text = ""
                    Me.ActiveControl = Me.txtJoken

                    Call SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Kobetu

                    ' In single-record mode, answering No keeps the entries and returns focus
                    ' to the name field.
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = Me.txtNm1
                            Exit Try
                        End If
                    End If

                    Call KobetuInitContorl()

                    Me.ActiveControl = Me.txtCd

                    Call SubChangeMode(MyMode.KobetuInit)

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            ' The form is re-enabled unconditionally, including after a cancelled discard,
            ' because this method never starts a worker.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub
End Class
