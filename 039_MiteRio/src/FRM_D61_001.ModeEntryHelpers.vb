' Helpers for the repair slip entry form. Three of them walk container controls recursively to
' switch Enabled, clear Modified flags or turn on drop-down AllowDrop, and one writes guidance
' text for the focused control into lblSetumei. The mode methods share one pattern: prepare fields
' and m_Target, call SubChangeMode, then in Finally set focus and show any message gathered in
' t_MsgAns. SubModeAdd_1 must get a slip number from FK01_GetSaiban before it switches to Add_1.
' SubModeAdd_2 clears and defaults every input field and looks up the responsible person before it
' switches to Add_2.
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports VBFind.CND_Srch
Imports VBReport
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

    '==========================================================================================
    '   共通関数
    '==========================================================================================
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Only the direct children of the container are enumerated here, and nested Panel or
        ' GroupBox containers are handled by calling this method again. Controls of any type not
        ' listed, such as labels, keep their current Enabled state.
        For Each t_Ctrl As Control In PI_Container.Controls
            ' TypeName gives the runtime class name without its namespace, so a control matches
            ' only when its exact class name appears in a Case list. A derived class with another
            ' name falls through untouched.
            Select Case TypeName(t_Ctrl)
                ' ※Viewerコントロールは、Statusを振ってEnabledを切っているので除外
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    t_Ctrl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If t_Ctrl.HasChildren = True Then
                        SetChildCtrlEnabled(t_Ctrl, PI_ChildEnabled)
                    End If
            End Select
        Next t_Ctrl
    End Sub
    ''' <summary>
    ''' Enables the F5 update button only when all of these hold: the mode is Edit_2, the screen
    ''' allows database updates (DbKousin), F5 is currently disabled, and the user has the Edit
    ''' permission.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()

        '　　売上伝票参照機能用に、2とか8とか6用だったとき（例：印刷用（8））、修正ボタン（2）を使用可能にする
        '　したがって1から2以外のときは元に戻す？必要ないか
        If m_Mode = MyMode.Edit_2 Then
            If m_GamenKyoka.DbKousin = True Then
                ' Testing for a disabled button first means SyoriBtnChg is called only when F5
                ' actually needs to change state.
                If btnF5.Enabled = False Then    'この条件にすることで、営業か経理で１つだけ発生　※社員情報と連動

                    If m_Kengen.Edit = True Then
                        ' 使用不可になるのは修正モード以外なのでCanUseでよい
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The label is blanked first, so any control name with no matching Case, btnF11 included,
    ''' leaves the guidance area empty. PI_Row and PI_Col are used only in the Case Else branch.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        lblSetumei.Text = ""

        ' Each Case compares PI_CtrlName with a control's Name at run time, and the first match
        ' wins. Controls that share one message, such as the four status radio buttons, are
        ' grouped in a single Case.
        Select Case PI_CtrlName

            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します。"
            Case txtUriDenNo.Name
                lblSetumei.Text = "【売上伝票No】貸出中の商品を修理する場合、検索する売上伝票の伝票Noを指定します。"
            Case txtNounyuCd.Name
                lblSetumei.Text = "【納入先コード】指定した売上伝票の基本情報です。変更可能です。"
            Case txtNounyuNm1.Name
                lblSetumei.Text = "【納入先名】指定した売上伝票の基本情報です。変更可能です。"
            Case txtNounyuNm2.Name
                lblSetumei.Text = "【納入先名】指定した売上伝票の基本情報です。変更可能です。"
            Case txtPostNo.Name
                lblSetumei.Text = "【納入先郵便No】指定した売上伝票の基本情報です。変更可能です。"
            Case txtAdr1.Name
                lblSetumei.Text = "【納入先住所】指定した売上伝票の基本情報です。変更可能です。"
            Case txtAdr2.Name
                lblSetumei.Text = "【納入先住所】指定した売上伝票の基本情報です。変更可能です。"
            Case txtTelNo.Name
                lblSetumei.Text = "【納入先電話番号】指定した売上伝票の基本情報です。変更可能です。"
            Case txtFaxNo.Name
                lblSetumei.Text = "【納入先FAX番号】指定した売上伝票の基本情報です。変更可能です。"
            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】指定した売上伝票の基本情報です。変更可能です。"

            Case radReserve.Name, radRepair.Name, radMaint.Name, radRepMaint_End.Name
                lblSetumei.Text = "【状況】予約・修理中・メンテナンス中・修理ﾒﾝﾃ済のいずれかを選択してください。"
            Case txtHinCd.Name
                lblSetumei.Text = "【商品コード】必須項目です。"
            Case txtDenYmd.Name
                lblSetumei.Text = "【伝票日付】必須項目です。"
            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時はログオン担当者が初期設定されます。必須項目です。"
            Case txtSur.Name
                lblSetumei.Text = "【数量】修理する商品の数量を入力してください。"
            Case txtSoukoCd.Name
                ' The warehouse message depends on ReadOnly. That lets one control show either the
                ' "cannot be entered" text or the "please select" text, depending on how the field
                ' was set up beforehand.
                If txtSoukoCd.ReadOnly = True Then
                    lblSetumei.Text = "【倉庫】売上伝票Noを指定している場合、倉庫は入力できません。"
                Else
                    lblSetumei.Text = "【倉庫】修理する商品の倉庫を選択してください。"
                End If

            Case txtRepYmdFr.Name, txtRepYmdTo.Name
                lblSetumei.Text = "【修理期間】修理期間を入力してください。開始日は必須項目です。"

            Case btnSansyo.Name
                lblSetumei.Text = "【参照】クリックすると、過去に登録した修理伝票から修理先情報を取得することができます。"
            Case txtRepNm1.Name, txtRepNm2.Name
                lblSetumei.Text = "【修理先名】修理先名を入力してください。"
            Case txtPostNo_Rep.Name
                lblSetumei.Text = "【修理先郵便No】修理先郵便Noを入力してください。"
            Case txtAdr1_Rep.Name, txtAdr2_Rep.Name
                lblSetumei.Text = "【修理先住所】修理先住所を入力してください。"
            Case txtTelNo_Rep.Name
                lblSetumei.Text = "【修理先電話番号】修理先電話番号を入力してください。"
            Case txtFaxNo_Rep.Name
                lblSetumei.Text = "【修理先FAX番号】修理先FAX番号を入力してください。"
            Case txtGotantou_Rep.Name
                lblSetumei.Text = "【修理先担当者】修理先のご担当者名を入力してください。"

            Case txtRepairCost.Name
                lblSetumei.Text = "【修理費用】修理費用を入力してください。"
            Case txtRepairContent.Name
                lblSetumei.Text = "【修理内容】修理内容を入力してください。"
            Case txtRepairResult.Name
                lblSetumei.Text = "【修理結果】修理結果を入力してください。"

            Case btnF5.Name     ' 登録
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。" _
                                 & "最終的にこのボタンを押さない限り、システムには反映されません。"
            Case btnF6.Name     ' 取消
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります。"
            Case btnF7.Name     ' 新規
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します。"
            Case btnF8.Name     ' 修正
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します。"
            Case btnF9.Name     ' 削除
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します。"
            Case btnF10.Name
                lblSetumei.Text = "【印刷】この伝票を印刷します。"
            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します。"

            Case Else
                ' Any other name, for example a spread cell, has its field index looked up from
                ' m_SpdInfo with the given row and column. The label text stays empty.
                Dim t_Col As Integer = 0, t_ColIdx As Integer = 0
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, t_ColIdx, t_Col)

        End Select

    End Sub
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Takes the six characters starting at position 4 of the active control's name. A shorter
        ' name yields a shorter or empty string, which matches no Case. The "Editor" case does
        ' nothing, so every key falls through to the base handling.
        Select Case Mid(Me.ActiveControl.Name, 4, 6)

            Case "Editor"

        End Select

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    ''' <summary>
    ''' ParamArray lets a caller pass several containers at once, and the recursive call passes a
    ''' single nested container. Resetting Modified makes later change detection start from the
    ''' values the controls hold now.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        Dim i As Integer

        For i = 0 To PI_Container.Length - 1
            For Each t_Ctrl As Control In PI_Container(i).Controls
                Select Case TypeName(t_Ctrl)
                    Case "Ctl_GcColorText"
                        CType(t_Ctrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(t_Ctrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(t_Ctrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(t_Ctrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(t_Ctrl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If t_Ctrl.HasChildren = True Then
                            InitChildCtrlModified(CType(t_Ctrl, Control))
                        End If
                End Select
            Next t_Ctrl
        Next i

    End Sub
    ''' <summary>
    ''' Among text boxes, only those with at least one side button, whose first side button is not
    ''' NotShown, get AllowDrop on their drop-down.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        '==========================================================================================
        '   機能      :コントロールのAllowDrop初期化
        '   返り値    :なし
        '==========================================================================================

        Dim i As Integer

        For i = 0 To PI_Container.Length - 1
            For Each t_Ctrl As Control In PI_Container(i).Controls

                ' Select Case True runs the first branch whose TypeOf test is true. Unlike the
                ' TypeName checks above, TypeOf also matches classes derived from the listed
                ' types.
                Select Case True
                    Case TypeOf t_Ctrl Is Ctl_GcColorText
                        If CType(t_Ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(t_Ctrl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                CType(t_Ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf t_Ctrl Is Panel, TypeOf t_Ctrl Is GroupBox
                        If t_Ctrl.HasChildren = True Then
                            InitChildCtrlAllowDrop(CType(t_Ctrl, Control))
                        End If
                End Select

            Next t_Ctrl
        Next i

    End Sub
    '==========================================================================================
    '   物件毎(画面クリア以外)
    '==========================================================================================
    '----------------------------------------------
    'モード遷移
    '----------------------------------------------
    Private Sub SubModeAdd_1()

        Dim t_MsgAns As String = ""         'メッセージ応答
        Dim t_DenNo As String = ""
        Dim t_SetFocusCtrl As Control = Nothing

        ' Any exception is turned into text in t_MsgAns instead of propagating. Finally then still
        ' sets focus and shows the message.
        Try
            '採番取得
            '【再採番可（次の次番号の採番可能）】
            With m_Saiban
                ' A nonzero result leaves the method before the mode changes. Finally still runs:
                ' t_SetFocusCtrl is still Nothing, so focus goes to the next control in pnlKey,
                ' and any text the call put in t_MsgAns is shown.
                If FK01.FK01_GetSaiban(False, "A", m_KjnDate.DefaultDenYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, t_MsgAns, .MIN_NO, .MAX_NO) <> 0 Then
                    Exit Sub
                End If
            End With

            '伝票№が入力採番の場合
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' With input numbering (Nyuryoku), the slip number field starts blank and receives
                ' focus so the user can type it. Otherwise the number just obtained is displayed
                ' and focus goes to the sales slip number instead.
                t_DenNo = ""
                t_SetFocusCtrl = txtDenNo

                '伝票№が自動採番の場合
            Else
                t_DenNo = m_Saiban.DEN_NO
                t_SetFocusCtrl = txtUriDenNo

            End If

            'ターゲットレコードクリア
            m_Target.Initialize()

            '表示・再表示
            txtDenNo.Text = t_DenNo
            ' Resetting Modified keeps these values, which were set by code, from being treated as
            ' user edits by later change checks.
            txtDenNo.Modified = False
            txtUriDenNo.Text = ""
            txtUriDenNo.Modified = False

            'モード変更
            Call SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method. The message therefore ends with
            ' this class and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            t_MsgAns = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name

        Finally
            'フォーカスセット
            Try
                ' Focus only takes effect on a visible control, so the form is shown before
                ' focusing.
                Me.Show()

                'フォーカスセット
                If t_SetFocusCtrl IsNot Nothing AndAlso t_SetFocusCtrl.Enabled = True Then
                    t_SetFocusCtrl.Focus()
                Else
                    ' Fallback when no target was chosen or the chosen control is disabled:
                    ' SetFocusToNextControl searches for a focusable control inside pnlKey.
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                t_SetFocusCtrl = Nothing

            Catch ex As Exception

            End Try
            ' The message box comes after focusing, so the dialog closes onto the intended
            ' control. Errors raised while focusing are swallowed by the empty Catch so that this
            ' message is still shown.
            If t_MsgAns <> "" Then
                MessageBox.Show(t_MsgAns, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' PI_Mode is handed straight to SubChangeMode, which lets one method serve both the modify-key
    ''' and delete-key entry states.
    ''' </summary>
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)

        Dim t_MsgAns As String = ""         'メッセージ応答
        Dim t_SetFocusCtrl As Control = Nothing

        Try
            'ターゲットレコードクリア(修正モード←→削除モードの遷移時以外)
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                ' Moving between the modify and delete entry states keeps the entered slip number.
                ' For example, with m_Mode = Edit_1 and PI_Mode = Delete_1, txtDenNo and m_Target
                ' stay as they are. Coming from any other mode clears both.
                m_Target.Initialize()
                txtDenNo.Text = ""
                txtDenNo.Modified = False
            End If

            ' Focus always goes to the slip number, because both of these modes start by
            ' identifying an existing slip.
            t_SetFocusCtrl = txtDenNo

            'モード変更
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            t_MsgAns = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name

        Finally
            'フォーカスセット
            Try
                Me.Show()

                'フォーカスセット
                If t_SetFocusCtrl IsNot Nothing AndAlso t_SetFocusCtrl.Enabled = True Then
                    t_SetFocusCtrl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                t_SetFocusCtrl = Nothing

            Catch ex As Exception

            End Try
            If t_MsgAns <> "" Then
                MessageBox.Show(t_MsgAns, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub SubModeAdd_2()

        '入力モード設定
        ' 新規登録モードへ

        Dim t_MsgAns As String = ""
        Dim t_SetFocusCtrl As Control = Nothing

        Try

            ' Disabling the whole form blocks user input while fields are rebuilt. Finally
            ' re-enables it even when ErrCheck_Add_1 or the person lookup exits early.
            Me.Enabled = False

            'パラメータ変数のクリア
            Call HensuuClear_On_DataInput()

            '旧修理情報ワークの初期化
            m_SyuriOld.Initialize()

            ' EditValue is forced on before ErrCheck_Add_1 runs. Whatever state it had before does
            ' not affect the new-entry path.
            m_GamenKyoka.EditValue = True           '更新権限があるのはこの画面で新規登録。したがって、強制的EditValueをtrueにする。
            ' A nonzero result stops the switch to Add_2. The focus control and message that
            ' ErrCheck_Add_1 returns through its ByRef arguments are applied in Finally.
            If ErrCheck_Add_1(t_SetFocusCtrl, t_MsgAns) <> 0 Then
                Exit Sub
            End If

            ' Reserve is the default status only for new entry. The fields below are blanked or
            ' defaulted so that nothing from a previous slip carries over.
            radReserve.Checked = True               '状況の初期値としてセット。新規の時のみ。参照時および修正時は保持している状況を反映する。FK01_Receに反映される。
            txtHinCd.Text = ""
            lblHinNm1.Text = ""
            lblHinNm2.Text = ""
            txtTanCd.Text = ""              '②元担当者コード        ※グリッド①売上データより取得
            lblTanRm.Text = ""              '②元担当者名            ※FK02_Tantoより取得
            lblJigyouRm.Text = ""           '事業部名                ※FK02_Tantoより取得
            ' Quantity starts at 1 and repair cost at 0, so numeric fields never start empty.
            txtSur.Value = 1
            txtSoukoCd.Text = ""            '倉庫コード             ※グリッド①売上データより取得
            lblSoukoNm.Text = ""            '倉庫名                 ※グリッド①売上データより取得

            ' 修理先
            txtRepNm1.Text = ""             '修理先名1
            txtRepNm2.Text = ""             '修理先名2
            txtPostNo_Rep.Text = ""             '修理先郵便No
            txtAdr1_Rep.Text = ""             '修理先:住所1
            txtAdr2_Rep.Text = ""             '修理先:住所2
            txtTelNo_Rep.Text = ""             '修理先電話番号
            txtFaxNo_Rep.Text = ""             '修理先FAX番号
            txtGotantou_Rep.Text = ""             '修理先担当者名

            ' 修理情報
            ' 修理内容
            ' 修理結果
            txtRepairCost.Value = 0
            txtRepairContent.Text = ""
            txtRepairResult.Text = ""

            '----- 新規の場合、日付は初期値を表示する。 -----
            ' 伝票日付
            txtDenYmd.Text = m_KjnDate.DefaultDenYmd
            ' Dates are loaded from m_KjnDate.DefaultDenYmd with Modified cleared and remain
            ' editable. The repair end date starts blank.
            txtDenYmd.Modified = False
            txtDenYmd.ReadOnly = False

            ' 修理期間（開始）
            txtRepYmdFr.Text = m_KjnDate.DefaultDenYmd
            txtRepYmdFr.Modified = False
            txtRepYmdFr.ReadOnly = False

            ' 修理期間（終了）
            txtRepYmdTo.Text = ""
            txtRepYmdTo.Modified = False
            txtRepYmdTo.ReadOnly = False

            ' 賃貸期間（開始）
            txtRenYmdFr.Text = m_UriNew.START_YMD
            ' The rental period comes from the sales data in m_UriNew and is made read-only, so it
            ' is shown for reference only.
            txtRenYmdFr.Modified = False
            txtRenYmdFr.ReadOnly = True
            ' 賃貸期間（終了）
            txtRenYmdTo.Text = m_UriNew.END_YMD
            txtRenYmdTo.Modified = False
            txtRenYmdTo.ReadOnly = True

            '担当者
            With txtTanCd           ' FK02_TantoのTAN_KBN：1:登録担当者固定,0:変更可能
                ' When the input-person setting is Login, the logged-on person is always used.
                ' Otherwise the sales slip's TAN_CD is used if it is not blank after trimming. For
                ' example, a TAN_CD of "  " trims to "" and so also falls back to FK01.gstrInpMan.
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .Text = FK01.gstrInpMan
                Else
                    ' Trim is applied both to the test and to the stored text, so surrounding
                    ' spaces from the sales data never reach the field.
                    If Trim(m_UriNew.TAN_CD) <> "" Then
                        .Text = Trim(m_UriNew.TAN_CD)
                    Else
                        .Text = FK01.gstrInpMan
                    End If
                End If
                .Modified = False
            End With
            '２）担当者情報
            If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                'エラーメッセージ
                '   呼び出し元でエラーメッセージを出しています
                Exit Sub
            Else
                ' The search result is copied from FK02.gusrFK02_Tanto into m_Tanto. It fills the
                ' person name, the business unit name and m_PreVal.JigyouCd. A negative search
                ' result instead exits without changing mode, relying on the search to report the
                ' error.
                m_Tanto = FK02.gusrFK02_Tanto

                With m_Tanto
                    '   伝票部署名
                    lblTanRm.Text = .TAN_RM.Trim
                    '   事業部名
                    lblJigyouRm.Text = .JIGYOU_RM
                    '   Preval.事業部コード
                    m_PreVal.JigyouCd = .JIGYOU_CD
                End With
            End If


            'モード変更
            Call SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            t_MsgAns = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name

        Finally
            ' Re-enabled before focusing, because a disabled form cannot give focus to its
            ' controls.
            Me.Enabled = True

            'フォーカスセット
            Try
                'フォーカスセット
                If t_SetFocusCtrl IsNot Nothing AndAlso t_SetFocusCtrl.Enabled = True Then
                    t_SetFocusCtrl.Focus()
                Else
                    ' The fallback search here covers pnlHd, the header input area, not the key
                    ' panel used by the key-entry modes.
                    Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                t_SetFocusCtrl = Nothing

            Catch ex As Exception
            End Try
            ' Shows the text collected in t_MsgAns, whether it came from the exception handler or
            ' from ErrCheck_Add_1.
            If t_MsgAns <> "" Then
                MessageBox.Show(t_MsgAns, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
