' Loads a stored slip from m_UriNew into the header controls, grid and tax totals so it can be
' edited or deleted in place, returns the screen from an entry mode to its first step, and checks
' the header inputs before a new slip is started. SubModeQuickEdit_2 first calls
' HensuuClear_On_DataInput to reset the per-slip fields, lists and grid. It then switches to
' Edit_1 or Delete_1, sets the permission flags, runs ErrCheck_Edit_1 and fills the controls, and
' only at the end moves to the requested mode. During that load it calls Uwagaki_TotalByZeirit to
' write stored per-rate tax amounts into g_TotalByZeirit. ErrCheck_Add_1 validates the slip
' number, customer and closing settings; it fills m_Toksk, m_Target.GENKAKE_FL and, for a linked
' order, m_UriNew, and prepares m_FK08UriTnkArg. Errors travel as a message string, which each
' method either shows in a message box or hands back to its caller, with focus moved to the
' control at fault.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Windows.Forms
Imports LornefenCmH   'CLS_MenuItemを定義

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "クイック編集用サブルーチン"

    ''' <summary>
    ''' クイック編集モードに移行する（表示されている伝票データを編集する場合）
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PI_Mode">FRM_D11_001.MyMode.****</param>
    ''' <remarks></remarks>
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, _
                                   ByVal PI_Mode As FRM_D11_001.MyMode)
        ' strErr collects any message; it is shown only once, in Finally, after the form is
        ' re-enabled and focus is set, so the early Exit Sub paths also report through it.
        Dim strErr As String = ""              'エラーメッセージライン
        Dim FocusCtrl As Control = Nothing      'エラー時のフォーカスコントロール

        Try
            ' The form stays disabled while the controls are filled, so the user can't act on
            ' half-loaded fields; Finally re-enables it on every path, including exceptions and
            ' early exits.
            Me.Enabled = False

            ' Drops everything left from a previous slip (grid rows, totals, tax lists, open cell
            ' editor) before loading; otherwise old rows and per-rate totals would mix with the
            ' slip being loaded.
            HensuuClear_On_DataInput()

            m_UriOld.Initialize()

            ' While loading, the form sits in the matching first-step mode (Edit_1 or Delete_1);
            ' the requested mode is set only at the very end, so an early exit leaves the screen
            ' at the first step.
            If PI_Mode = MyMode.Edit_2 Then
                SubChangeMode(MyMode.Edit_1)
            Else
                SubChangeMode(MyMode.Delete_1)
            End If

            ' Set before the check below runs, so the slip number is in place for it.
            m_Target.DATA_NO = PI_DataNo

            '項目の変更許可設定
            Select Case PI_Mode
                ' In edit mode without edit rights, values, rows and the database update are all
                ' locked, leaving the slip view-only; with the right, m_GamenKyoka keeps the state
                ' Initialize gave it in HensuuClear_On_DataInput.
                Case MyMode.Edit_2
                    If Not m_Kengen.Edit Then   '権限なしの場合は、全項目使用不可
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                    End If
                ' Any other mode never allows value or row changes; the database update is allowed
                ' only when m_Kengen.Delete is true, so without delete rights the slip can only be
                ' viewed.
                Case Else
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = m_Kengen.Delete
                    End With
            End Select

            ' A nonzero result stops the load, and Finally uses the FocusCtrl and strErr filled by
            ' the check. The m_UriNew fields read below are whatever it holds after this check,
            ' since HensuuClear_On_DataInput reset it just before.
            If ErrCheck_Edit_1(FocusCtrl, strErr, True) Then
                Exit Sub
            End If

            With m_UriNew

                'インポートフラグ
                If .IMPORT_FL = 0 Then
                    ' lblImport is shown for any nonzero IMPORT_FL, not only for 1.
                    lblImport.Visible = False
                Else
                    lblImport.Visible = True
                End If

                'ヘッダー部クリア
                chkKeijoFl.Checked = CBool(.KEIJO_FL)

                '→伝票日付
                txtDenYmd.Text = .DEN_YMD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtDenYmd.Modified = False
                '→締年月日
                txtSimeYmd.Text = Com06.Com06_99toDD(.SIME_YMD)
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtSimeYmd.Modified = False
                '→回収予定日
                txtKaisyuYmd.Text = Com06.Com06_99toDD(.KAISYU_YMD)
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtKaisyuYmd.Modified = False
                '→使用日程
                txtSiyoNittei.Text = .SIYO_NITTEI
                '→着日
                txtStartYmd.Text = .START_YMD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtStartYmd.Modified = False
                '→配日
                txtHaitYmd.Text = .HAIT_YMD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtHaitYmd.Modified = False
                '→配時間
                txtHaitTime.Text = .HAIT_TIME
                '→配区分
                FK04.FK04_GetComboSelectIndex(cboHaitKbn, .HAIT_KBN, True)
                '→配条件
                txtHaitJoken.Text = .HAIT_JOKEN
                '→返時間
                txtHenkTime.Text = .HENK_TIME
                '→返区分
                FK04.FK04_GetComboSelectIndex(cboHenkKbn, .HENK_KBN, True)
                '→返条件
                txtHenkJoken.Text = .HENK_JOKEN
                '→期間
                txtKikan.Text = .KIKAN
                '→期間元終了日
                txtKikanEndYmd.Text = .KIKAN_END_YMD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtKikanEndYmd.Modified = False
                '→終了日
                txtEndYmd.Text = .END_YMD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtEndYmd.Modified = False
                '→担当者コード・名称
                txtTanCd.Text = .TAN_CD.Trim
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtTanCd.Modified = False
                lblTanRm.Text = .TAN_RM.Trim
                '→事業略名
                lblJigyouRm.Text = .JIGYOU_RM
                '→部門コード
                lblBukaCd.Text = .BUKA_CD.Trim
                '→事業コード
                lblJigyouCd.Text = .JIGYOU_CD.Trim
                ' A negative result from the person lookup ends the load without setting strErr
                ' here, so Finally re-enables the form but shows no message of its own. The found
                ' record is read from FK02.gusrFK02_Tanto right after, so the lookup must come
                ' first.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll) < 0 Then
                    Exit Sub
                End If
                m_Tanto = FK02.gusrFK02_Tanto

                cboGotantou.Text = .GOTANTOU
                '後担当コンボ選択肢
                cboGotantou.Items.Clear()
                ' The choice list is rebuilt from the customer record m_Toksk: up to five GOTANTOU
                ' entries in order, blanks skipped; for example, with only entries 1 and 3 filled
                ' the list has two items.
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

                '納入先情報クリア
                txtNounyuCd.Text = ""
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtNounyuCd.Modified = False
                txtNounyuNm1.Text = ""
                txtNounyuNm2.Text = ""
                txtPostNo.Text = ""
                txtAdr1.Text = ""
                txtAdr2.Text = ""
                txtTelNo.Text = ""

                'テーブルの内容をコントロールに表示
                txtNounyuCd.Text = .NOUNYU_CD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtNounyuCd.Modified = False
                '→納入先名称１，２
                txtNounyuNm1.Text = .NOUNYU_NM1
                txtNounyuNm2.Text = .NOUNYU_NM2
                '→郵便番号
                txtPostNo.Text = .POST_NO
                '→住所１，２
                txtAdr1.Text = .ADR1
                txtAdr2.Text = .ADR2
                '→納入先電話番号
                txtTelNo.Text = .TELNO

                'テーブルの内容をコントロールに表示
                txtTikuCd.Text = .TIKU_CD
                ' The district lookup uses the code just written into txtTikuCd. As with the
                ' person lookup, a negative result exits without a message here; on success
                ' FK02.gusrFK02_Tiku is copied to m_Tiku, and its trimmed BNR_NM fills lblTikuNm.
                If FK02.FK02_Search_Tiku(txtTikuCd.Text, False) < 0 Then
                    Exit Sub
                End If
                m_Tiku = FK02.gusrFK02_Tiku
                lblTikuNm.Text = Trim(m_Tiku.BNR_NM)
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtTikuCd.Modified = False
                '→得意先帳票用データNo
                txtTokskTno.Text = .TOKSK_TNO
                '→件名
                txtKenmei.Text = .KENMEI
                '→出荷検品済フラグ
                If .SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.Sumi Then
                    ' 済 with the edit-mode colour only when SYUKKA_KENPIN_FL equals Sumi; every
                    ' other value shows 未 with the delete-mode colour.
                    lblSyukkaKenpinFl.Text = "済"
                    lblSyukkaKenpinFl.BackColor = FK01.gcolorModeEdt
                Else
                    lblSyukkaKenpinFl.Text = "未"
                    lblSyukkaKenpinFl.BackColor = FK01.gcolorModeDel
                End If
                '→摘要コード
                txtTekiCd.Text = .TEKI_CD
                ' 修正したか否かを Modified プロパティで表す
                ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                txtTekiCd.Modified = False
                '→摘要（自由入力部）
                txtTekiNm1.Text = .TEKI_NM1
                txtTekiNm2.Text = .TEKI_NM2
                '->現掛フラグ
                SetRadGenkakeFl(m_Target.GENKAKE_FL)

                '->メモ
                m_Target.MEMO = .MEMO
                ' The test uses the trimmed memo, so a memo of only spaces counts as none and
                ' gives the off colour.
                If m_Target.MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                ' The label shows the memo on one line: CR and LF are each replaced by a space, so
                ' "A", CRLF, "B" becomes "A  B" with two spaces.
                lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
                '->取引方法
                txtTorihikiHou.Text = .TORIHIKI_HOU
                '->支払区分
                FK04.FK04_GetComboSelectIndex(cboSiharai, .SIHARAI_CD, True)
                '->目的区分
                FK04.FK04_GetComboSelectIndex(cboMokuteki, .MOKUTEKI_CD, True)

                ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
                ' The starting denku index is looked up in m_DenkuUri by code: Cash uses "520",
                ' Mae uses "530", and every other GENKAKE_FL value uses "510". The result is kept
                ' in m_nInitDenkuIdx.
                Select Case m_Target.GENKAKE_FL
                    Case genmGenKakeFl.Cash
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "520")
                    Case genmGenKakeFl.Mae
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "530")
                    Case Else
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "510")
                End Select

                ' The grid column of the first field is shown only for a slip linked to an order
                ' (JDATA_NO not 0).
                spd1_Main.Columns(m_SpdInfo.Fld(1).Retu).Visible = (m_Target.JDATA_NO <> 0)

                'スプレッドのセット
                If SetSpdFromList(.Bd, strErr) Then
                    ' SetSpdFromList fills the grid from the detail list .Bd; a nonzero result
                    ' ends the load with the message it put in strErr.
                    Exit Sub
                End If

                With txtZeiSum
                    ' txtZeiSum goes back to 0 and unmodified before the tax display is chosen, so
                    ' no amount from an earlier slip remains.
                    .Value = 0
                    .Modified = False
                End With

                ' DenSoto and DenMeisaiSoto show 外税計, and DenUti shows 内税計, both read-only with
                ' side button 0 enabled; any other TAX_PROC_FL hides the title and the box.
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        With txtZeiSum
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                            .Visible = True
                        End With
                    Case genmTaxProcFl.DenUti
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

                ' ErrCheck_Add_1 refuses 999999999 as an entered slip number because it is kept
                ' for the tax slip. Here the total is the sum of each detail row's IKKATUZEI
                ' instead of RefreshTotal; for example, rows of 80 and 100 show 180.
                If m_UriNew.DEN_NO = 999999999 Then
                    '消費税伝票からの表示の場合、本体への振り替え値を考慮した合計金額を表示
                    Dim GOKEI_KIN As Decimal = 0
                    For i = 0 To m_UriNew.Bd.Count - 1
                        GOKEI_KIN += m_UriNew.Bd(i).IKKATUZEI
                    Next
                    SetNumericLabelText(lblGokeiKin, GOKEI_KIN)
                Else
                    RefreshTotal()
                End If

                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse _
                    m_Target.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then

                    ' Only for outer-tax slips with entries in m_TaxLineOldData: txtZeiSum becomes
                    ' the sum of their IKKATUZEI, and each entry overwrites the matching per-rate
                    ' line in g_TotalByZeirit. With no entries, the box keeps the 0 set above.
                    ' This runs after the totals step.
                    If m_TaxLineOldData.Count > 0 Then
                        With txtZeiSum
                            .Value = 0
                            For i = 0 To m_TaxLineOldData.Count - 1
                                .Value += m_TaxLineOldData(i).IKKATUZEI
                                Uwagaki_TotalByZeirit(i)
                            Next
                            ' The box is marked modified, then its Validating handler is called
                            ' directly with Nothing as event args, so the handler's logic runs on
                            ' the loaded amount as if the user had typed it.
                            .Modified = True
                        End With
                        Call txtZeiSum_Validating(txtZeiSum, Nothing)
                    End If
                End If

                ' Only here, after every control is filled, does the screen move to Edit_2 or
                ' Delete_2 as requested.
                SubChangeMode(PI_Mode)

            End With

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & _
                    st.GetMethod.ReflectedType.ToString & vbNewLine & _
                    st.GetMethod.Name

        Finally
            Me.Enabled = True
            ' Focus goes to the control named by the check if it is enabled, else to the next
            ' control in pnlHd; errors while focusing are swallowed so the message below still
            ' appears.
            Show()
            Try
                If Not FocusCtrl Is Nothing AndAlso FocusCtrl.Enabled Then
                    FocusCtrl.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlHd)
                End If
                FocusCtrl = Nothing
            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 通常税率毎の税額の上書き
    ''' </summary>
    ''' <param name="PI_idx">消費税のインデックス</param>
    ''' <remarks></remarks>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)
        ' Finds the first entry in g_TotalByZeirit whose KAZEI_CD and ZEIRIT both match
        ' m_TaxLineOldData(PI_idx) and replaces only its IKKATUZEI. With no match, or an empty
        ' list, nothing changes. PI_idx must be a valid index whenever g_TotalByZeirit has
        ' entries.
        Dim t_TotalByZeirit As MDL_Main.typTotalByZeirit

        If g_TotalByZeirit.Count > 0 Then

            t_TotalByZeirit = New MDL_Main.typTotalByZeirit
            For i = 0 To g_TotalByZeirit.Count - 1
                t_TotalByZeirit = g_TotalByZeirit.Item(i)
                If t_TotalByZeirit.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso _
                    t_TotalByZeirit.ZEIRIT = m_TaxLineOldData(PI_idx).ZEIRIT Then
                    t_TotalByZeirit.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                    ' If typTotalByZeirit is a structure, storing the copy back through Item(i) is
                    ' what makes the change stick; editing t_TotalByZeirit alone would change only
                    ' a local copy.
                    g_TotalByZeirit.Item(i) = t_TotalByZeirit
                    ' Only the first match is updated; later entries with the same code and rate
                    ' keep their amounts.
                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' 画面上の入力された情報をクリアする（終了時・件数表示最大範囲変更時）
    ''' </summary>
    Private Sub SubModeInit()
        Dim strErr As String = ""              'エラーメッセージライン
        Dim FocusCtrl As Control = Nothing      'エラー時のフォーカスコントロール

        Try

            ' Only Add_2, Edit_2 and Delete_2 are handled; in any other mode nothing changes, and
            ' Finally just moves focus into pnlHd.
            Select Case m_Mode
                Case MyMode.Add_2
                    ' The discard prompt appears only while btnF5 is enabled. Any answer but Yes
                    ' exits before the mode changes, and Finally then focuses the next control in
                    ' pnlHd because FocusCtrl is still Nothing.
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                            <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    SubChangeMode(MyMode.Add_1)
                    ' After the return to Add_1, focus goes to txtDenNo when the slip number is
                    ' typed in by hand (SAIBANHOU Nyuryoku); otherwise it goes to txtJyuNo if that
                    ' is a tab stop, else to txtTokskCd.
                    If (m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                        FocusCtrl = txtDenNo
                    Else
                        If txtJyuNo.TabStop = True Then
                            FocusCtrl = txtJyuNo
                        Else
                            FocusCtrl = txtTokskCd
                        End If
                    End If

                Case MyMode.Edit_2
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                            <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    SubChangeMode(MyMode.Edit_1)
                    FocusCtrl = txtDenNo
                    ' With m_bAutoDenpyoBox set, txtDenNo's KeyDown handler is called directly
                    ' with a made-up F4 key, running the same code as pressing F4 there.
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If

                ' Delete_2 goes back to Delete_1 without any confirmation prompt.
                Case MyMode.Delete_2
                    SubChangeMode(MyMode.Delete_1)
                    FocusCtrl = txtDenNo
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If

            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & _
                    st.GetMethod.ReflectedType.ToString & vbNewLine & _
                    st.GetMethod.Name

        Finally
            Try
                If Not FocusCtrl Is Nothing AndAlso FocusCtrl.Enabled Then
                    FocusCtrl.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlHd)
                End If
                FocusCtrl = Nothing
            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' データ入力時の変数クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()
        ' Errors here are shown in this method's own message box and not returned, so
        ' SubModeQuickEdit_2 carries on loading after a failed reset.
        Dim strErr As String = "" '呼出し側に返すエラーメッセージ

        Try

            '画面入力項目のクリア
            SetChildCtrlEnabled(pnlHd, True)
            ChangeEnabled_Panel(pnlGenkakeFl, True)
            ' The header, the GENKAKE panel, txtZeiSum and chkSokuden_Nouhin start enabled (and
            ' the check box visible), whatever an earlier slip left disabled or hidden.
            txtZeiSum.Enabled = True
            With chkSokuden_Nouhin
                .Enabled = True
                .Visible = True
            End With

            '画面常時表示でない項目のクリア
            InitChildCtrlModified(pnlHd, pnlBd_Total)
            ' Modified flags are cleared for the header and total-panel controls, plus the two
            ' customer name boxes, which are handled separately.
            txtTokskNm1.Modified = False
            txtTokskNm2.Modified = False

            '新規入力・編集の場合
            m_curRow = -1
            m_curCol = -1

            '現在編集中のエディタを隠す
            If Not m_curEditor Is Nothing Then
                ' The open cell editor is hidden and released; with m_curRow and m_curCol at -1 no
                ' grid cell counts as current.
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' Removes every grid row, so the next load starts from an empty grid.
            spd1_Main.RowCount = 0

            ' The permission flags, the slip record and the tax lists are reset, so the tax
            ' overwrite in SubModeQuickEdit_2 sees only lines from the slip being loaded.
            m_GamenKyoka.Initialize()
            m_UriNew.Initialize()
            m_TaxLineOldData.Clear()

            '消費税一括分計算のため、初期化
            m_BdTotal.Initialize()
            g_TotalByZeirit.Clear()

            FK03JyuMei.EndSansyo()

            m_DoujiSir_New_HtuRelay.Initialize()
            ' ReDim with upper bound 0 leaves each array with one element at index 0, not zero
            ' elements, so their Length is 1 after the reset.
            ReDim m_DoujiSir_New(0)
            ReDim m_DoujiSir_Edit(0)
            ReDim m_DoujiDeleteSirDataNo(0)

            m_bCopyAddExMode = False

            'ライン指定フォーカスとインサート割込み用---------------------
            m_SetOyaMaxSeq = 0
            '-------------------------------------------------------------

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & _
                    st.GetMethod.ReflectedType.ToString & vbNewLine & _
                    st.GetMethod.Name

        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region '** クイック編集用サブルーチン **


#Region "新規追加用"
    '========================================================================================
    '== 新規追加用
    '========================================================================================
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' -255 is the default, so every Exit Function before the end, and any exception, reports
        ' failure; only reaching the end returns 0. The focus and message outputs are cleared
        ' first, then set by whichever check fails.
        ErrCheck_Add_1 = -255

        Dim intRtn As Integer
        Dim al As List(Of CLS_D11_Uri.gtypUriHd) = New List(Of CLS_D11_Uri.gtypUriHd)
        Dim t_Jd As CLS_D06_Jyu.gtypJyuHd = New CLS_D06_Jyu.gtypJyuHd

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '運用情報のチェック
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            '伝票Noを入力する採番方法の場合は、ここでチェック．
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                '（注）現バージョンでは，フォーカスをtxtDenNoに移しエラーとしているが，本当は，入力値の数値チェック後，重複エラーでtxtDenNoへフォーカスを移せばよい．
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Function
                End If
                ' CInt of non-numeric text throws, which lands in Catch: the message becomes the
                ' exception text and the result stays -255.
                If CInt(txtDenNo.Text) = 999999999 Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & _
                                "他の番号を入力して下さい。"
                    Exit Function
                End If

                '使用可能な伝票Noかどうか
                With m_clsUri.m_Joken
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                End With

                ' The number is searched as a range from itself to itself. 15 means no slip was
                ' found, so the number is free. 0 means it exists, but the user may still go on
                ' (No is the default button); declining fails with focus on txtDenNo. Any other
                ' result fails with whatever GetDenpyoLst put in PO_ErrMsg.
                intRtn = m_clsUri.GetDenpyoLst(al, PO_ErrMsg, True)
                Select Case intRtn
                    Case 15
                        '伝票無し→OK
                    Case 0

                        If (MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbNewLine & _
                                    "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                            '続行する場合はこの伝票Noで作成する。
                        Else
                            PO_FocusCtl = txtDenNo
                            Exit Function
                        End If
                    Case Else
                        Exit Function
                End Select
            End If

            ' JDATA_NO 0 means no order is linked, and the customer comes from txtTokskCd;
            ' otherwise the order slip is read and the customer, dates and m_UriNew come from it.
            If (m_Target.JDATA_NO = 0) Then
                '新規追加モード

                '受注Noの必須チェック
                If FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari Then
                    ' When the setting requires an order number, this branch always fails, since
                    ' it is reached only without a linked order.
                    PO_FocusCtl = txtJyuNo
                    PO_ErrMsg = "受注Noを入力して下さい。"
                    Exit Function
                End If

                '得意先指定
                If txtTokskCd.Text = "" Then
                    PO_FocusCtl = txtTokskCd
                    PO_ErrMsg = "得意先コードを入力して下さい。"
                    Exit Function
                End If

                'TOKSKマスタから名称をセット
                intRtn = GetTokskStruct(txtTokskCd.Text, "", MstDef.defFindSiyoKbn.All)
                ' 15 means the customer code was not found; any other nonzero result fails with
                ' focus on txtTokskCd and no message set here.
                If intRtn <> 0 Then
                    PO_FocusCtl = txtTokskCd
                    If intRtn = 15 Then
                        PO_ErrMsg = "入力された得意先コードは存在しません。"
                    End If
                    Exit Function
                End If
                With m_Toksk
                    '得意先コード
                    txtTokskCd.Text = Trim(.CD)
                    ' 修正したか否かを Modified プロパティで表す
                    ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                    ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                    txtTokskCd.Modified = False
                    '得意先名称１，２
                    txtTokskNm1.Text = Trim(.NM1)
                    txtTokskNm2.Text = Trim(.NM2)
                End With

                ' Fails with a message but no focus control, so the caller has no control to move
                ' focus to.
                If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                    PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                                  "得意先登録で使用区分の設定を変更して下さい。"
                    Exit Function
                End If


                '締日の件
                If m_Target.SIME_TYPE = genmSimeType.Tudo AndAlso m_Target.TAX_PROC_FL = 0 Then
                    PO_FocusCtl = cboTaxProcFl
                    PO_ErrMsg = "締切＝都度で税処理区分＝請求時外税の伝票は作成できません。"
                    Exit Function
                End If

                '月締の場合、得意先マスタに登録がなければNG
                If m_Target.SIME_TYPE = genmSimeType.Tuki And _
                   (m_Toksk.SIME_YMD1 = 0 Or m_Toksk.KAISYU_CD1.Trim = "") Then
                    PO_FocusCtl = txtTokskCd
                    PO_ErrMsg = "締切＝月締が選択されていますが、得意先に月締の情報が設定されていません（締日=[" _
                                & m_Toksk.SIME_YMD1 & "]または回収方法=[" & m_Toksk.KAISYU_CD1 & "]）"
                    Exit Function
                End If

                '現掛け区分
                If m_Target.TAX_PROC_FL = 0 Then
                    If m_Toksk.GENKAKE_FL = genmGenKakeFl.Cash Then
                        m_Target.GENKAKE_FL = genmGenKakeFl.Kake
                    Else
                        m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                    End If
                Else
                    m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                End If

                '初期日付のセット
                ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd)

            Else

                'JD_DATAから読み込み
                intRtn = m_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, t_Jd, PO_ErrMsg)

                ' 15 means no order slip has that number; any other nonzero result fails with the
                ' message GetOneDenpyo left.
                If intRtn <> 0 Then
                    PO_FocusCtl = txtJyuNo
                    If intRtn = 15 Then
                        PO_ErrMsg = "入力された受注Noは存在しません。"
                    End If
                    Exit Function
                End If

                '初期日付のセット
                ResetKjnDate(m_KjnDate.DefaultDenYmd, t_Jd.START_YMD, t_Jd.HAIT_YMD)

                '得意先コード
                'TOKSKマスタから名称をセット
                intRtn = GetTokskStruct(t_Jd.TOKSK_CD, t_Jd.SEQSK_CD, MstDef.defFindSiyoKbn.All)
                ' The customer is looked up by both the order's TOKSK_CD and SEQSK_CD; a 15 here
                ' means the order points at a customer no longer in the master.
                If intRtn <> 0 Then
                    PO_FocusCtl = txtJyuNo
                    If intRtn = 15 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                    "指定受注伝票の得意先コード（" & t_Jd.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf & _
                                    "処理を続行できません"
                    End If
                    Exit Function
                End If

                '得意先コード
                With m_Toksk
                    txtTokskCd.Text = Trim(.CD)
                    ' 修正したか否かを Modified プロパティで表す
                    ' (Text="", Modified = False)のままでは Modified状態の変化通知イベントは出ないので
                    ' (Text="", Modified = True→×)より(Text="", Modified = False)で初期化した方が整合性が保てる
                    txtTokskCd.Modified = False
                End With

                If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                    PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                                "得意先登録で使用区分の設定を変更して下さい。"
                    Exit Function
                End If

                '締日の件
                If m_Target.SIME_TYPE = genmSimeType.Tudo AndAlso m_Target.TAX_PROC_FL = 0 Then
                    PO_FocusCtl = cboTaxProcFl
                    PO_ErrMsg = "締切＝都度で税処理区分＝請求時外税の伝票は作成できません。"
                    Exit Function
                End If

                '月締の場合、得意先マスタに登録がなければNG
                If m_Target.SIME_TYPE = genmSimeType.Tuki And _
                   (m_Toksk.SIME_YMD1 = 0 Or m_Toksk.KAISYU_CD1.Trim = "") Then
                    PO_FocusCtl = txtTokskCd
                    PO_ErrMsg = "締切＝月締が選択されていますが、得意先に月締の情報が設定されていません（締日=[" _
                                & m_Toksk.SIME_YMD1 & "]または回収方法=[" & m_Toksk.KAISYU_CD1 & "]）"
                    Exit Function
                End If

                '現掛け区分
                If m_Target.TAX_PROC_FL = 0 Then
                    ' The same Cash-to-Kake rule, but applied to the order's GENKAKE_FL rather
                    ' than the customer's.
                    If t_Jd.GENKAKE_FL = genmGenKakeFl.Cash Then
                        m_Target.GENKAKE_FL = genmGenKakeFl.Kake
                    Else
                        m_Target.GENKAKE_FL = t_Jd.GENKAKE_FL
                    End If
                Else
                    m_Target.GENKAKE_FL = t_Jd.GENKAKE_FL
                End If

                intRtn = MakeUriData_From_JyuData(t_Jd, m_UriNew, PO_ErrMsg)
                ' An Integer counts as True when nonzero, so any nonzero result from building
                ' m_UriNew out of the order is a failure.
                If intRtn Then
                    PO_FocusCtl = txtJyuNo
                    Exit Function
                End If
            End If

            '商品単価マスタ用データセット
            With m_FK08UriTnkArg
                ' Filled in both branches from m_Toksk, and only after every check has passed;
                ' ZeiType is Komi only for DenUti, and Nuki for every other TAX_PROC_FL.
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                .TKA_SYURUI_RENT = m_Toksk.TKA_SYURUI_RENT
                .TKA_KAKE_RATE_RENT = m_Toksk.TKA_KAKE_RATE_RENT
                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
            End With

            ' The only path that returns success.
            ErrCheck_Add_1 = 0
            Exit Function
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' As in the other handlers, the message ends with this class and method name, and the
            ' result stays -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                    st.GetMethod.ReflectedType.ToString & vbNewLine & _
                    st.GetMethod.Name
        End Try
    End Function

#End Region '** 新規追加用 **

End Class
