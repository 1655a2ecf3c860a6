' Holds the title-bar menu and the settings handling for this slip entry form. SetMyTitleMenu
' builds the menu and routes every click to TitleMenuItem_Click. That handler either opens another
' program named by the item's Tag or picks an action by matching the item's exact Text. The
' settings dialog, font size and column-width actions save their values through FK01_WriteUnyoInfo
' under the "D11" key, and ReadUnyo_Settei loads them back into g_Settei. Changing the billing
' code goes through ChangeSeqskCd, which refreshes the form's billing master and closing-date
' state in memory only.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports JBCm1Comm
Imports JBCm2Comm
Imports MED01Comm
Imports MED03Comm
Imports FarPoint.Win.Spread

Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Works out the collection due date for a per-transaction ("Tudo") closing. It returns 0 with
    ''' an empty PO_KaisyuYmd when the selected closing type is anything else, returns 0 with the
    ''' date on success, and returns -255 with PO_ErrMsg set on any failure.
    ''' </summary>
    Private Function SetTudoKaisyuYmd(ByRef PO_KaisyuYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer
        Dim lngRtn As Integer
        ' The result starts at -255, so every Exit Try before the success assignment reports
        ' failure.
        Dim RtnCode As Integer = -255
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_KaisyuYmd = ""

            ' The closing type is read from the combo item's Tag, so the selected item must carry
            ' a numeric Tag or CInt throws, and that ends in the Catch.
            If CInt(cboSimeType.SelectedItem.Tag) <> FKDef.genmSimeType.Tudo Then
                RtnCode = 0
                Exit Try
            End If

            'まず、回収マスタを読む
            lngRtn = m_clsKaisyu.GetOneKaisyu(m_Seqsk.KAISYU_CD_TUDO, m_UriNew.GokeiKin_for_KaisyuYoteiData, _
                                 m_UriNew.KaisyuMstRec, PO_ErrMsg)
            ' A nonzero lookup result always fails the method. Only code 15 gets the detailed
            ' guidance text below; any other code keeps whatever message GetOneKaisyu wrote into
            ' PO_ErrMsg.
            If lngRtn <> 0 Then
                '取り得るエラー
                If lngRtn = 15 Then
                    PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & ControlChars.NewLine & _
                                            "都度締切の回収予定データを作成できません。" & ControlChars.NewLine & _
                                            "（得意先マスタの都度請求回収方法コード[" & m_sKaisyuCd & "]　" & _
                                            "対象金額[" & CStr(m_UriNew.GokeiKin_for_KaisyuYoteiData) & "]）" & ControlChars.NewLine
                    ' Appends a checklist of the three master settings the user should verify,
                    ' including the menu path to the collection/payment method registration
                    ' screen.
                    PO_ErrMsg = PO_ErrMsg & _
                        ControlChars.NewLine _
                        & "以下のことを確認してください" & ControlChars.NewLine _
                        & "・得意先マスタの都度請求回収方法が設定されているか" & ControlChars.NewLine _
                        & "・指定された回収方法コードが登録されているか　　" & _
                        "[メインメニュー]→[マスタ登録]→[回収・支払方法登録]" & ControlChars.NewLine _
                        & "・この対象金額が指定された回収方法コードの範囲内か"
                End If
                Exit Try
            End If

            '回収予定日を設定する
            Dim KaisyuYmd As String = ""
            ' The due date is derived from the closing date typed on the form plus the month and
            ' day values in the first slot of the collection master record that was just loaded.
            lngRtn = FK01_CalcYoteiYmd(txtSimeYmd.Text, m_UriNew.KaisyuMstRec.KAISYU_MON_1, m_UriNew.KaisyuMstRec.KAISYU_DAY_1, KaisyuYmd)
            If lngRtn <> 0 Then
                PO_ErrMsg = "回収予定日を算出できませんでした。" & ControlChars.NewLine
                Exit Try
            Else
                ' The output is assigned only after the calculation succeeds, so a failed
                ' calculation leaves PO_KaisyuYmd as the empty string set at the start.
                PO_KaisyuYmd = KaisyuYmd
            End If

            RtnCode = 0
            Exit Try

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ' The StackTrace is created inside this method, so frame 0 is this method, and the
            ' message names this class and method after the exception text.
            PO_ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' The cleanup is wrapped in its own Try, so a failure while disposing cannot
                ' replace the return code or the message.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
                '何もしない
            End Try
        End Try
        Return RtnCode
    End Function

    ''' <summary>
    ''' Builds the title menu. The shared items come from FK01_SetTitleMenu, and this form then
    ''' appends three items of its own with an "Other" drop-down, then attaches one click handler to
    ''' everything.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim ErrMsg As String = ""
        Try
            FK01.FK01_SetTitleMenu(titleMenu)

            '前伝票
            Dim tsmi As New ToolStripMenuItem
            ' These items get no Tag, so TitleMenuItem_Click dispatches them by Text. The Text
            ' here must stay identical to the Case labels in that handler, including the "(&J)"
            ' accelerator suffix, or the click does nothing.
            tsmi.Text = "前伝票(&J)"
            titleMenu.Items.Add(tsmi)

            '後伝票
            tsmi = New ToolStripMenuItem
            tsmi.Text = "後伝票(&K)"
            titleMenu.Items.Add(tsmi)

            'その他メニュー
            tsmi = New ToolStripMenuItem
            tsmi.Text = "その他(&O)"
            titleMenu.Items.Add(tsmi)

            '子メニュー
            Dim tsmiSub As New ToolStripMenuItem
            tsmiSub.Text = "得意先債権情報を表示(&U)"
            tsmi.DropDownItems.Add(tsmiSub)

            tsmiSub = New ToolStripMenuItem
            tsmiSub.Text = "伝票設定(&D)"
            tsmi.DropDownItems.Add(tsmiSub)

            tsmiSub = New ToolStripMenuItem
            tsmiSub.Text = "フォントサイズ大(&B)"
            tsmi.DropDownItems.Add(tsmiSub)

            tsmiSub = New ToolStripMenuItem
            tsmiSub.Text = "フォントサイズ小(&S)"
            tsmi.DropDownItems.Add(tsmiSub)

            tsmiSub = New ToolStripMenuItem
            tsmiSub.Text = "明細列幅クリア(&W)"
            tsmi.DropDownItems.Add(tsmiSub)

            tsmiSub = New ToolStripMenuItem
            tsmiSub.Text = "請求先コード確認・変更(&Q)"
            tsmi.DropDownItems.Add(tsmiSub)


            ' Wires TitleMenuItem_Click to each top-level item and to its direct drop-down
            ' children. Items nested one level deeper do not get the handler from this loop.
            For i As Integer = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim parentItem As ToolStripMenuItem = CType(titleMenu.Items(i), ToolStripMenuItem)
                    For j As Integer = 0 To parentItem.DropDownItems.Count - 1
                        ' The parent "Other" item also gets the handler. Its Text matches no Case,
                        ' so clicking it only opens its drop-down.
                        AddHandler parentItem.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next j
                End If
            Next i

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            ' Any exception during menu construction is shown once here rather than rethrown, so
            ' the form still opens with a partial menu.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Single click handler for all title menu items. A non-Nothing Tag means "launch that
    ''' program"; otherwise the item's Text selects one of the local actions. Errors from any branch
    ''' end up in ErrMsg and are shown once in the Finally block.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ErrMsg As String = ""

        Try
            Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            If item.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor

                ' The wait cursor is held for a fixed one second after the launch call returns. If
                ' the call throws, the cursor is not reset on that path because the reset line is
                ' skipped.
                FK01_OpenPg(CStr(item.Tag))
                System.Threading.Thread.Sleep(1000)

                Me.Cursor = Cursors.Default
            Else

                Select Case item.Text
                    Case "得意先債権情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor

                        Call GetSaikenInfo(True, Nothing)                      '得意先債権情報取得
                        System.Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        'エディターが表示されていたら隠す
                        Call HideEditor(True)
                        ' Before the settings dialog opens, any in-cell editor is closed and the
                        ' active cell moves to the delete-check column of the current row.
                        spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)

                        Dim dlg As FRM_D11_005 = New FRM_D11_005()
                        ' Cancelling the dialog leaves the form unchanged. Settings are applied
                        ' and saved only after OK.
                        If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                            Exit Try
                        End If

                        ' Display settings are applied first. Then, if the header group is showing
                        ' while the form is in one of the "_2" modes, the header panel is shrunk
                        ' again so it keeps its reduced layout after controls were shown or
                        ' hidden.
                        ChangeFromSettei_Hyoji()   '表示項目・入力項目の設定反映
                        If grpHd.Visible Then
                            If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 _
                                                       OrElse m_Mode = MyMode.Edit_2 Then
                                '縮小モードになってる

                                Call ShrinkHeaderPanel(ErrMsg)
                            End If
                        End If

                        ' Function settings are saved last. Any message from ShrinkHeaderPanel is
                        ' left in ErrMsg and shown by the Finally block.
                        ChangeFromSettei_Kinou()   '機能の反映

                    Case "フォントサイズ大(&B)"
                        ' Steps the form font by one point from its current size, e.g. 9 becomes
                        ' 10. The new size is validated and stored by ChangeFromSettei_FontSize.
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "明細列幅クリア(&W)"
                        SetspdWidthClear()

                    Case "前伝票(&J)"
                        ' 0 and 1 select the previous and next slip respectively.
                        MoveDenpyo(0)

                    Case "後伝票(&K)"
                        MoveDenpyo(1)

                    ' Compares the slip's current billing code with the one on the customer
                    ' master. Both are trimmed, so values that differ only in padding count as
                    ' equal.
                    Case "請求先コード確認・変更(&Q)"

                        '現在の請求先コード(旧)と得意先マスタの請求先コード(新)を比較
                        If m_UriOld.SEQSK_CD.Trim() = m_Toksk.SEQSK_CD.Trim() Then
                            MessageBox.Show("この伝票の請求先コードは [ " & m_UriOld.SEQSK_CD.Trim() & " ] です。", "請求先コード確認・変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Try
                        End If

                        '現在の請求先コード(旧)と得意先マスタの請求先コード(新)が異なる場合
                        If m_GamenKyoka.EditValue = False OrElse
                           m_GamenKyoka.DbKousin = False Then
                            'メッセージ表示(変更できない)
                            MessageBox.Show("この伝票の請求先コードは [ " & m_UriOld.SEQSK_CD.Trim() & " ] です。" & vbCrLf & "得意先マスタに設定されている請求先コードは [ " & _
                                            m_Toksk.SEQSK_CD.Trim() & " ] です。", "請求先コード確認・変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Try
                        End If

                        If MessageBox.Show("この伝票の請求先コードは [ " & m_UriOld.SEQSK_CD.Trim() & " ] です。" & vbCrLf & "得意先マスタに設定されている請求先コード [ " & m_Toksk.SEQSK_CD.Trim() & " ] に変更しますか？", _
                            "請求先コード確認・変更", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Try
                        End If

                        '請求先コード変更処理
                        If ChangeSeqskCd(ErrMsg) < 0 Then
                            Exit Try
                        End If

                        MessageBox.Show("請求先コードを変更しました。「更新」ボタンをクリックしてデータを登録してください。", "請求先コード確認・変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 請求先コード変更処理
    ''' </summary>
    Private Function ChangeSeqskCd(ByRef PO_ErrMsg As String) As Integer
        Dim lngRtn As Integer
        Dim MyRtn As Integer = -255

        PO_ErrMsg = ""

        '親となる請求先マスタレコードをゲット
        lngRtn = m_clsToksk.GetOneToksk(m_Toksk.SEQSK_CD.Trim(), PO_ErrMsg, MstDef.defFindSiyoKbn.All)
        If lngRtn = 0 Then
            m_Seqsk = m_clsToksk.myData
            'トランザクションデータの請求先コードに新しい請求先コードを設定
            m_UriNew.SEQSK_CD = m_Toksk.SEQSK_CD.Trim()

        ElseIf lngRtn = 15 Then
            PO_ErrMsg = "システムエラーです。請求先のデータが削除されています。" & _
                                "請求先コード[" & m_Toksk.SEQSK_CD.Trim() & "]"
            GoTo GetSeqskExit

        Else
            GoTo GetSeqskExit

        End If

        ' After a successful lookup, m_Seqsk ends up holding OyaData from the lookup object, and
        ' the fields copied below are read from that record.
        m_Seqsk = m_clsToksk.OyaData
        '請求締め日
        With m_SimeYmdChkArgs
            ' Slot 0 of the arrays holds the per-transaction collection method. Slot 1 holds the
            ' first closing day and its collection method.
            .SIME_TYPE = m_Target.SIME_TYPE

            .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)
            .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)

            ' The closing day is padded to two digits, e.g. 5 becomes "05".
            .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
            .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
            .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)

            ' Slots 2 and 3 are reset to "00" with empty codes, so closing days from the previous
            ' billing customer do not remain.
            .SIME_YMD(2) = "00"
            .KAISYU_CD(2) = ""
            .KAISYU_NM(2) = ""

            .SIME_YMD(3) = "00"
            .KAISYU_CD(3) = ""
            .KAISYU_NM(3) = ""

            ' The KET arrays take the CHUKET values in slot 0 and the HONKET values in slot 1.
            .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)
            .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)
            .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)

            .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)
            .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)
            .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)
        End With

        '権限
        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState))

        ' The F5 button state comes from the update permission. VB converts True to -1, and
        ' multiplying by -1 gives state 1; False gives 0.
        MyRtn = 0

GetSeqskExit:
        Return MyRtn

    End Function
    ''' <summary>
    ''' Applies g_Settei's display flags to the header controls and detail grid, saves each flag,
    ''' then reapplies cell states for every detail record. Index i must line up with the Case
    ''' numbers, so the order of Hyoji_ItemName is fixed by this Select.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()

        Dim ErrMsg As String = ""

        Try
            Dim ctrl As Control
            With g_Settei
                For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                    Dim iVal As Boolean = .Hyoji_ItemValue(i)
                    ' ctrl is reset on each pass so that only the entries that set a title control
                    ' (0 to 14) can affect a parent container.
                    ctrl = Nothing
                    Select Case i
                        Case 0
                            lblSiyoNittei_Title.Visible = iVal
                            txtSiyoNittei.Visible = iVal
                            ctrl = lblSiyoNittei_Title

                        Case 1
                            lblKikan_Title.Visible = iVal
                            txtKikan.Visible = iVal
                            ctrl = lblKikan_Title

                        Case 2
                            lblGenkakeFl_Title.Visible = iVal
                            pnlGenkakeFl.Visible = iVal
                            ctrl = lblGenkakeFl_Title

                        Case 3
                            lblGotantou_Title.Visible = iVal
                            lblGotantou_Sama.Visible = iVal
                            cboGotantou.Visible = iVal
                            ctrl = lblGotantou_Title

                        Case 4
                            lblNounyu_Title.Visible = iVal
                            txtNounyuCd.Visible = iVal
                            txtNounyuNm1.Visible = iVal
                            txtNounyuNm2.Visible = iVal
                            ctrl = lblNounyu_Title

                        Case 5
                            lblTelNo_Title.Visible = iVal
                            txtTelNo.Visible = iVal
                            ctrl = lblTelNo_Title

                        Case 6
                            lblAdr_Title.Visible = iVal
                            txtPostNo.Visible = iVal
                            txtAdr1.Visible = iVal
                            txtAdr2.Visible = iVal
                            ctrl = lblAdr_Title

                        Case 7
                            lblKenmei_Title.Visible = iVal
                            txtKenmei.Visible = iVal
                            ctrl = lblKenmei_Title

                        Case 8
                            lblTokskTno_Title.Visible = iVal
                            txtTokskTno.Visible = iVal
                            ctrl = lblTokskTno_Title

                        Case 9
                            lblTiku_Title.Visible = iVal
                            txtTikuCd.Visible = iVal
                            lblTikuNm.Visible = iVal
                            ctrl = lblTiku_Title

                        Case 10
                            lblTorihikiHou_Title.Visible = iVal
                            txtTorihikiHou.Visible = iVal
                            ctrl = lblTorihikiHou_Title

                        Case 11
                            lblSiharai_Title.Visible = iVal
                            cboSiharai.Visible = iVal
                            ctrl = lblSiharai_Title

                        Case 12
                            lblMokuteki_Title.Visible = iVal
                            cboMokuteki.Visible = iVal
                            ctrl = lblMokuteki_Title

                        Case 13
                            lblTekiyou_Title.Visible = iVal
                            txtTekiCd.Visible = iVal
                            txtTekiNm1.Visible = iVal
                            txtTekiNm2.Visible = iVal
                            ctrl = lblTekiyou_Title

                        Case 14
                            ' Entry 14 uses the memo button, not a title label, to reach the
                            ' parent container.
                            btnMemo.Visible = iVal
                            lblMemo.Visible = iVal
                            ctrl = btnMemo

                        Case 15
                            ' Entry 15 keeps the unit-cost and cost columns in place and only
                            ' turns their header text transparent when the flag is off.
                            Dim spdHdFld As New List(Of SpdComm2.gtypSpdFldInfo)
                            spdHdFld.Add(m_SpdInfo.Fld(fldId.GENTANKA))
                            spdHdFld.Add(m_SpdInfo.Fld(fldId.GENKA))

                            For j As Integer = 0 To spdHdFld.Count - 1
                                spd1_Main.ColumnHeader.Cells(spdHdFld(j).Dan, spdHdFld(j).Retu).ForeColor _
                                    = If(iVal, Color.Black, Color.Transparent)
                            Next j

                        Case 16
                            ' Entries 16 to 21 show or hide whole detail grid columns, located by
                            ' each field's Retu.
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.MEI_END_YMD).Retu).Visible = iVal

                        Case 17
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.BIKOU2).Retu).Visible = iVal

                        Case 18
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.CHECK_MK).Retu).Visible = iVal

                        Case 19
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.SIRSK_RM).Retu).Visible = iVal

                        Case 20
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KAZEI_RM).Retu).Visible = iVal

                        Case 21
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.HENK_YMD_Max).Retu).Visible = iVal
                    End Select

                    ' Showing an item also makes its parent container visible. Hiding an item
                    ' never hides the parent, because other items may share it.
                    If ctrl IsNot Nothing Then
                        If iVal Then
                            ctrl.Parent.Visible = True
                        End If
                    End If

                    Dim itemName As String = .Hyoji_ItemName(i)
                    ' When display settings are per user, the value is saved under the login user.
                    ' Otherwise it is saved under "9999", one setting shared by everyone.
                    ' ReadUnyo_Settei reads back from the same key choice.
                    If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then      '表示設定・担当者単位
                        FK01.FK01_WriteUnyoInfo("D11", gstrInpMan, itemName, If(iVal, "1", "0"), "")
                    Else
                        FK01.FK01_WriteUnyoInfo("D11", "9999", itemName, If(iVal, "1", "0"), "")
                    End If

                Next i
            End With

            '入力項目の再設定

            Dim lngRow As Integer
            ' Steps through the grid one record at a time, since each record spans DanSuu rows.
            ' For example, with DanSuu 2 and 6 rows, it visits rows 0, 2 and 4, which are the
            ' first rows of each record.
            For lngRow = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                Call SpdSetCellState_OneLine(lngRow)                  'セルの状態を設定(行単位)
            Next lngRow

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves each function setting flag as "1" or "0". These are always stored under the login
    ''' user, whatever the display-setting scope is.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()

        Dim ErrMsg As String = ""
        Try
            With g_Settei
                For i As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim iVal As Boolean = .Kinou_ItemValue(i)
                    Dim itemName As String = .Kinou_ItemName(i)
                    FK01.FK01_WriteUnyoInfo("D11", gstrInpMan, itemName, If(iVal, "1", "0"), "")

                Next i
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Closes any in-cell editor and moves to the delete-check cell of the current row. It then
    ''' rebuilds the form font with the same family at the given size and saves the size under
    ''' "FormFontSize" for this user.
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)

        Dim ErrMsg As String = ""
        Try
            'エディターが表示されていたら隠す
            Call HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)

            ' The Font constructor throws when the size is zero or less, so stepping down from 1
            ' point lands in the Catch. In that case the font stays as it was and nothing is
            ' saved.
            Me.Font = New Font(Me.Font.Name, PI_fontSize)

            FK01.FK01_WriteUnyoInfo("D11", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Tells the user first, then resets both the in-memory flag and the "spdWidth" value in this
    ''' form's section of the program ini file. The widths visible now stay until the screen is
    ''' reopened, as the message says.
    ''' </summary>
    Private Sub SetspdWidthClear()
        Dim ErrMsg As String = ""
        Try
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & ControlChars.NewLine & _
                            "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_saveSpdWidth = False
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads saved settings into g_Settei in two passes. The first fills the display flags from the
    ''' user or the shared "9999" key, matching the choice used when saving. The second always reads
    ''' the user's own entries, taking "FormFontSize" as the form font size and matching every other
    ''' key to the function setting names.
    ''' </summary>
    Private Sub ReadUnyo_Settei()

        Dim ErrMsg As String = ""
        Dim ary As New List(Of FK01.gtypUnyoInfo)
        Try
            With g_Settei
                If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then      '表示設定・担当者単位
                    FK01.FK01_GetUnyoInfo("D11", FK01.gstrInpMan, "", ary, ErrMsg)
                Else
                    FK01.FK01_GetUnyoInfo("D11", "9999", "", ary, ErrMsg)
                End If
                For intary As Integer = 0 To ary.Count - 1
                    Dim itemName As String = ary(intary).UNYO_KEY
                    ' Only "1" counts as on. Any other stored value, including an empty one, sets
                    ' the flag off.
                    Dim iVal As Boolean = If(ary(intary).UNYO_VAL = "1", True, False)
                    ' Keys that match no display item name are ignored, and the first matching
                    ' name wins.
                    For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                        If itemName = .Hyoji_ItemName(i) Then
                            .Hyoji_ItemValue(i) = iVal
                            Exit For
                        End If
                    Next i
                Next intary
            End With
            ' The same list object is passed again for the per-user read, which feeds the function
            ' flags and font size.
            FK01.FK01_GetUnyoInfo("D11", FK01.gstrInpMan, "", ary, ErrMsg)
            With g_Settei
                For intary As Integer = 0 To ary.Count - 1
                    Dim itemName As String = ary(intary).UNYO_KEY
                    Dim iVal As Boolean = If(ary(intary).UNYO_VAL = "1", True, False)
                    If itemName = "FormFontSize" Then
                        ' A non-numeric stored font size makes CSng throw. The Catch then shows
                        ' the error, and any remaining entries are left unread.
                        .FromFontSize = CSng(ary(intary).UNYO_VAL)
                        Continue For
                    End If

                    For i As Integer = 0 To .Kinou_ItemName.Count - 1
                        If itemName = .Kinou_ItemName(i) Then
                            .Kinou_ItemValue(i) = iVal
                            Exit For
                        End If
                    Next i
                Next intary
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ErrMsg = ex.Message & ControlChars.NewLine _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() _
                    & ControlChars.NewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            ' ErrMsg is also passed to FK01_GetUnyoInfo, so a message that call writes without
            ' throwing is shown here as well.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
