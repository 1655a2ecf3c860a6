' Loads an existing repair slip into the form's fields and moves the screen between the
' slip-specification step and the detail step for add, edit and delete. SubModeEdit_2 and
' SubModeQuickEdit_2 both clear working state through HensuuClear_On_DataInput and then call
' ErrCheck_Edit_1. That check reads the repair record into m_SyuriOld, copies it to m_SyuriNew,
' loads any linked sales record into m_UriOld and m_UriNew, and refreshes m_Target. Only after
' that do the callers copy m_SyuriNew into the controls and switch the mode. ErrCheck_Add_1 does
' the matching preparation for a new slip, and SubModeInit steps back from a detail mode to its
' first step. The check functions report problems through ByRef focus-control and message
' arguments, which the screen methods act on in their Finally blocks.
Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

    '/*======================================================================================*/
    '/*                                                                                      */
    '/*   定数・変数定義                                                                     */
    '/*                                                                                      */
    '/*======================================================================================*/
#Region "定数・変数定義"
    '/*==============================================*/
    '/*   定数定義                                   */
    '/*==============================================*/
#Region "定数定義"
#End Region

    '/*==============================================*/
    '/*   編集モード                                 */
    '/*==============================================*/
#Region "編集モード"

#End Region

    '/*==============================================*/
    '/*   その他関連                                 */
    '/*==============================================*/
#Region "その他関連"

#End Region

#End Region

    '/*======================================================================================*/
    '/*                                                                                      */
    '/*   内部関数                                                                           */
    '/*                                                                                      */
    '/*======================================================================================*/
#Region "内部関数"
    '/*==============================================*/
    '/*                                              */
    '/*   サブ             : SubModeEdit            */
    '/*                                              */
    '/*   機能             : 修正時のモード初期化   */
    '/*                                              */
    '/*   返り値           :                        */
    '/*                                              */
    '/*   機能説明         : なし                   */
    '/*                                              */
    '/*   備考             :                        */
    '/*                                              */
    '/*==============================================*/
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        ' ErrMsg and FocusCtl are filled by ErrCheck_Edit_1 or the Catch block and used only in
        ' Finally, so every exit path, including Exit Try after a failed check, places the cursor
        ' and shows any message.
        Dim ErrMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim strSyuState As String = ""

        Try
            ' The form is disabled while the slip is loaded and its fields are rewritten; Finally
            ' re-enables it on every path.
            Enabled = False
            '---------------------------------------------------------------------
            ' 初期処理
            '---------------------------------------------------------------------
            Call HensuuClear_On_DataInput()                                     '変数のクリア

            m_SyuriOld.Initialize()                                                         '修理伝票構造体（修正前）
            ' EditValue is set after HensuuClear_On_DataInput has re-initialised m_GamenKyoka and
            ' before ErrCheck_Edit_1, which may clear it again for date or numbering-range
            ' reasons; setting it after the check would undo that downgrade. Edit_2 with
            ' m_Kengen.Edit True gives True here, but a slip dated before the minimum input date
            ' is then turned False by the check. Delete_2 always gives False, so a slip opened for
            ' deletion is read-only. Any other mode gets True.
            If ((PI_Mode = MyMode.Edit_2) And (Not m_Kengen.Edit)) Or (PI_Mode = MyMode.Delete_2) Then
                '----------------------------------------------------------------------
                '　更新、削除の場合は権限により更新出来ない（システム日付範囲外で
                '　データが確定している場合）場合は閲覧にする為に権限を保持しておく
                '----------------------------------------------------------------------
                m_GamenKyoka.EditValue = False
            Else
                m_GamenKyoka.EditValue = True
            End If
            '---------------------------------------------------------------------
            ' チェック処理
            '---------------------------------------------------------------------
            If ErrCheck_Edit_1(FocusCtl, ErrMsg, False) <> RTN_OK Then Exit Try

            '---------------------------------------------------------------------
            ' 編集処理（伝票部）
            '---------------------------------------------------------------------
            With m_SyuriNew
                '伝票NO
                If CStr(.URI_DEN_NO) = "0" Then
                    ' A sales slip number of 0 means there is no linked sales slip, so the box is
                    ' shown empty rather than "0".
                    txtUriDenNo.Text = ""
                Else
                    txtUriDenNo.Text = CStr(.URI_DEN_NO)
                End If
                '得意先
                txtTokskCd.Text = .TOKSK_CD
                ' Both customer name lines are joined with one space, so an empty second line
                ' leaves a trailing space in the label.
                lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                '納入先
                txtNounyuCd.Text = .NOUNYU_CD
                txtNounyuNm1.Text = .NOUNYU_NM1
                txtNounyuNm2.Text = .NOUNYU_NM2
                '郵便番号
                txtPostNo.Text = .POST_NO
                '住所（１段)
                txtAdr1.Text = .ADR1
                '住所（２段)
                txtAdr2.Text = .ADR2
                'ＴＥＬ
                txtTelNo.Text = .TELNO
                'ＦＡＸ
                txtFaxNo.Text = .FAXNO
                '御担当者
                txtGotantou.Text = .GOTANTOU
                '修理状況
                If .SYURI_STATE = FKDef.genmSyuriState.Yoyaku Then
                    ' Each state value selects one radio button, and that button's caption is kept
                    ' in strSyuState for the operation log. Any value other than the three listed
                    ' selects the finished option.
                    radReserve.Checked = True
                    strSyuState = radReserve.Text
                ElseIf .SYURI_STATE = FKDef.genmSyuriState.Syuri Then
                    radRepair.Checked = True
                    strSyuState = radRepair.Text
                ElseIf .SYURI_STATE = FKDef.genmSyuriState.Maintenance Then
                    radMaint.Checked = True
                    strSyuState = radMaint.Text
                Else
                    radRepMaint_End.Checked = True
                    strSyuState = radRepMaint_End.Text
                End If
                '商品
                txtHinCd.Text = .HIN_CD
                lblHinNm1.Text = .HIN_NM1
                lblHinNm2.Text = .KIKAKU

                'レンタル期間
                If m_Target.URI_DATA_NO <> 0 Then
                    ' The rental period comes from the linked sales slip that ErrCheck_Edit_1
                    ' loaded into m_UriNew; with no linked sales data (URI_DATA_NO 0), these two
                    ' boxes are not touched.
                    txtRenYmdFr.Text = m_UriNew.START_YMD
                    txtRenYmdTo.Text = m_UriNew.END_YMD
                End If

                '伝票日付
                txtDenYmd.Text = .DEN_YMD
                ' Resetting Modified right after the assignment keeps the loaded date from being
                ' flagged as a user edit.
                txtDenYmd.Modified = False

                '担当者
                With m_Tanto
                    ' m_Tanto is refreshed from the slip's staff fields first, and the labels are
                    ' then filled from m_Tanto, so the form-level staff state and the display
                    ' agree.
                    .TAN_CD = m_SyuriNew.TAN_CD
                    .TAN_RM = m_SyuriNew.TAN_RM
                    .BUKA_CD = m_SyuriNew.BUKA_CD
                    .JIGYOU_CD = m_SyuriNew.JIGYOU_CD
                    .JIGYOU_RM = m_SyuriNew.JIGYOU_RM
                End With
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With

                '数量
                txtSur.Value = .SUR
                '倉庫
                txtSoukoCd.Text = .SOUKO_CD
                lblSoukoNm.Text = .SOUKO_RM

                '修理期間
                txtRepYmdFr.Text = .START_YMD
                ' The repair period comes from the repair slip itself, unlike the rental period
                ' above, which comes from the sales slip.
                txtRepYmdTo.Text = .END_YMD
                '取次(依頼)先 
                txtRepNm1.Text = .SYRSK_NM1
                txtRepNm2.Text = .SYRSK_NM2
                txtPostNo_Rep.Text = .SYRSK_POST_NO
                txtAdr1_Rep.Text = .SYRSK_ADR1
                txtAdr2_Rep.Text = .SYRSK_ADR2
                txtTelNo_Rep.Text = .SYRSK_TELNO
                txtFaxNo_Rep.Text = .SYRSK_FAXNO
                txtGotantou_Rep.Text = .SYRSK_GOTANTOU

                '修理費
                txtRepairCost.Value = .KIN
                '修理内容
                txtRepairContent.Text = .NAIYOU
                '修理結果
                txtRepairResult.Text = .KEKKA
            End With
            '---------------------------------------------------------------------
            ' 編集処理（表示切替部）
            '---------------------------------------------------------------------
            FK01.FK01_WriteOpeLog("表示", "伝票No: " & txtDenNo.Text _
                                     & ", 状況: " & strSyuState _
                                     & ", 商品コード: " & txtHinCd.Text.Trim _
                                     & ", 伝票日付: " & txtDenYmd.Text.Trim)
            ' The log entry just above records the displayed slip number, state caption, product
            ' code and date. The mode switch comes last, so the screen changes to PI_Mode only
            ' once every field holds the loaded slip.
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' Frame 0 of a new stack trace is the method running this Catch, so the message holds
            ' the exception text plus this class and method name. The message is shown in Finally
            ' rather than rethrown.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Enabled = True
            'カーソルセット
            Try
                ' The control named by the check gets the cursor if it is still enabled; otherwise
                ' Com09.SetFocusToNextControl picks one in pnlHd. Errors while focusing are
                ' swallowed, so the message below still appears.
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception
            End Try
            ' The message box comes last, after the form has been re-enabled and focused.
            If Not ErrMsg = "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a slip by its data number instead of a typed slip number. It sets Edit_1, stores
    ''' PI_DataNo in m_Target and runs the check in quick mode, which fills the slip-number box from
    ''' the record. It then fills the fields and always ends in Edit_2. Unlike SubModeEdit_2, it
    ''' writes no operation log and does not set EditValue to True.
    ''' </summary>
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer)
        Dim ErrMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Try
            Enabled = False
            '---------------------------------------------------------------------
            ' 初期処理
            '---------------------------------------------------------------------
            Call HensuuClear_On_DataInput()                                     '変数のクリア

            m_SyuriOld.Initialize()                                                         '修理伝票構造体（修正前）
            ' The screen is put into Edit_1 before the check runs; ErrCheck_Edit_1 picks its
            ' editing or deletion checks from m_Mode.
            Call SubChangeMode(MyMode.Edit_1)

            ' ErrCheck_Edit_1 reads the repair slip by m_Target.DATA_NO, so this must be set
            ' before the check.
            m_Target.DATA_NO = PI_DataNo                                        'データNo
            ' Only a lack of edit permission is recorded here; EditValue otherwise keeps what
            ' m_GamenKyoka.Initialize gave it, and the check may still clear it.
            If Not m_Kengen.Edit Then m_GamenKyoka.EditValue = False            '更新権限無し

            '---------------------------------------------------------------------
            ' チェック処理
            '---------------------------------------------------------------------
            If ErrCheck_Edit_1(FocusCtl, ErrMsg, True) <> RTN_OK Then Exit Try

            '---------------------------------------------------------------------
            ' 編集処理（伝票部）
            '---------------------------------------------------------------------

            With m_SyuriNew
                ' In quick mode the customer comes from the linked sales slip in m_UriNew rather
                ' than from the repair slip; with no sales slip number, both customer fields are
                ' cleared.
                If .URI_DEN_NO <> 0 Then
                    txtTokskCd.Text = m_UriNew.TOKSK_CD
                    lblTokskNm.Text = m_UriNew.TOKSK_NM1 & " " & m_UriNew.TOKSK_NM2
                Else
                    txtTokskCd.Text = ""
                    lblTokskNm.Text = ""
                End If
                '納入先
                txtNounyuCd.Text = .NOUNYU_CD
                txtNounyuNm1.Text = .NOUNYU_NM1
                txtNounyuNm2.Text = .NOUNYU_NM2
                '郵便番号
                txtPostNo.Text = .POST_NO
                '住所（１段)
                txtAdr1.Text = .ADR1
                '住所（２段)
                txtAdr2.Text = .ADR2
                'ＴＥＬ
                txtTelNo.Text = .TELNO
                'ＦＡＸ　
                txtFaxNo.Text = .FAXNO
                '御担当者
                txtGotantou.Text = .GOTANTOU
                '修理状況
                If .SYURI_STATE = FKDef.genmSyuriState.Yoyaku Then
                    ' The state mapping is the same as in SubModeEdit_2, but without keeping the
                    ' caption.
                    radReserve.Checked = True
                ElseIf .SYURI_STATE = FKDef.genmSyuriState.Syuri Then
                    radRepair.Checked = True
                ElseIf .SYURI_STATE = FKDef.genmSyuriState.Maintenance Then
                    radMaint.Checked = True
                Else
                    radRepMaint_End.Checked = True
                End If
                '商品
                txtHinCd.Text = .HIN_CD
                lblHinNm1.Text = .HIN_NM1
                lblHinNm2.Text = .KIKAKU

                'レンタル期間
                If m_Target.URI_DATA_NO <> 0 Then
                    txtRenYmdFr.Text = m_UriNew.START_YMD
                    txtRenYmdTo.Text = m_UriNew.END_YMD
                End If

                '伝票日付
                txtDenYmd.Text = .DEN_YMD
                ' Marks the loaded date as unmodified, as in SubModeEdit_2.
                txtDenYmd.Modified = False

                '担当者
                With m_Tanto
                    .TAN_CD = m_SyuriNew.TAN_CD
                    .TAN_RM = m_SyuriNew.TAN_RM
                    .BUKA_CD = m_SyuriNew.BUKA_CD
                    .JIGYOU_CD = m_SyuriNew.JIGYOU_CD
                    .JIGYOU_RM = m_SyuriNew.JIGYOU_RM
                End With
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With

                '数量
                txtSur.Value = .SUR
                '倉庫
                txtSoukoCd.Text = .SOUKO_CD
                lblSoukoNm.Text = .SOUKO_RM

                '修理期間
                txtRepYmdFr.Text = .START_YMD
                txtRepYmdTo.Text = .END_YMD
                '取次(依頼)先 
                txtRepNm1.Text = .SYRSK_NM1
                txtRepNm2.Text = .SYRSK_NM2
                txtPostNo_Rep.Text = .SYRSK_POST_NO
                txtAdr1_Rep.Text = .SYRSK_ADR1
                txtAdr2_Rep.Text = .SYRSK_ADR2
                txtTelNo_Rep.Text = .SYRSK_TELNO
                txtFaxNo_Rep.Text = .SYRSK_FAXNO
                txtGotantou_Rep.Text = .SYRSK_GOTANTOU

                '修理費
                txtRepairCost.Value = .KIN
                '修理内容
                txtRepairContent.Text = .NAIYOU
                '修理結果
                txtRepairResult.Text = .KEKKA
            End With
            '---------------------------------------------------------------------
            ' 編集処理（表示切替部）
            '---------------------------------------------------------------------
            Call SubChangeMode(MyMode.Edit_2)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Same message construction as in SubModeEdit_2; it is shown in Finally.
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Enabled = True
            ' Shows the form after loading whether the load succeeded or not. The quick-mode
            ' branches of ErrCheck_Edit_1 also call MyBase.Show before their message boxes, so
            ' those dialogs appear over a visible form.
            Call MyBase.Show()    'クイックモードの場合は戻さない
            'カーソルセット
            Try
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception
            End Try
            ' Shown last, after focus has been placed.
            If Not ErrMsg = "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '/*==============================================*/
    '/*                                              */
    '/*   サブ             : SubModeInit            */
    '/*                                              */
    '/*   機能             : 編集モード遷移         */
    '/*                                              */
    '/*   返り値           :                        */
    '/*                                              */
    '/*   機能説明         : なし                   */
    '/*                                              */
    '/*   備考             :                        */
    '/*                                              */
    '/*==============================================*/
    Private Sub SubModeInit()
        ' Steps back from the detail step to the slip-specification step that matches m_Mode.
        ' Modes other than Add_2, Edit_2 and Delete_2 change nothing except the focus set in
        ' Finally.
        Dim ErrMsg As String = ""
        Dim FocusCtl As Control = Nothing

        Try
            Select Case m_Mode
                Case MyMode.Add_2
                    ' Confirmation is asked only when btnF5 is enabled. Any answer but Yes takes
                    ' Exit Try, which still runs Finally, so the mode stays as it was and the
                    ' cursor goes to the next control in pnlHd.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Try
                    End If
                    ' Only the add path clears m_Target, so the next new slip starts without the
                    ' previous slip's data numbers.
                    m_Target.Initialize()
                    Call SubChangeMode(MyMode.Add_1)
                    ' With numbering method Nyuryoku the slip number is typed, so the cursor goes
                    ' to txtDenNo; otherwise it goes to the sales slip number box.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        FocusCtl = txtDenNo
                    Else
                        FocusCtl = txtUriDenNo
                    End If
                Case MyMode.Edit_2
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Try
                    End If
                    Call SubChangeMode(MyMode.Edit_1)
                    FocusCtl = txtDenNo

                    ' When m_bAutoDenpyoBox is True, a synthetic F4 KeyDown is passed straight to
                    ' txtDenNo's handler right after the mode change, giving the same response as
                    ' pressing F4 in that box.
                    If m_bAutoDenpyoBox = True Then
                        Call Me.txtDenNo_KeyDown(Me.txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If
                Case MyMode.Delete_2
                    ' Deletion goes back without a confirmation prompt.
                    Call SubChangeMode(MyMode.Delete_1)
                    FocusCtl = txtDenNo

                    If m_bAutoDenpyoBox = True Then
                        Call Me.txtDenNo_KeyDown(Me.txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'カーソルセット
            Try
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception
            End Try
            If Not ErrMsg = "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    '/*==============================================*/
    '/*                                              */
    '/*   サブ             : HENSUU_CLEAR_On_DataInput */
    '/*                                              */
    '/*   機能             : 変数クリア処理 (ヘッダー入力時)*/
    '/*                                              */
    '/*   返り値           :                        */
    '/*                                              */
    '/*   機能説明         : なし                   */
    '/*                                              */
    '/*   備考             :                        */
    '/*                                              */
    '/*==============================================*/
    Private Sub HensuuClear_On_DataInput()
        ' Errors here are shown directly and not passed back, so callers carry on with their own
        ' steps.
        Dim ErrMsg As String = ""
        Try
            ' Re-enables every child control of the header panel and resets the Modified state of
            ' header and body controls, so values written next count as unmodified.
            SetChildCtrlEnabled(Me.pnlHd, True)
            InitChildCtrlModified(New Control() {Me.pnlHd, Me.pnlBd})
            ' Re-initialising m_GamenKyoka drops any permission downgrade left from the previous
            ' slip; callers set EditValue after this call.
            m_GamenKyoka.Initialize()
            ' m_SyuriNew is cleared so that ErrCheck_Edit_1's copy starts from an empty structure.
            m_SyuriNew.Initialize()
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not ErrMsg = "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '/*==============================================*/
    '/*                                              */
    '/*   関数             : Integer                */
    '/*                            ErrCheck_Add_1    */
    '/*                                              */
    '/*   機能             : エラーチェック（登録時）*/
    '/*                                              */
    '/*   返り値           : RTN_OK      ← 正常終了 */
    '/*                      RTN_NG      ← エラー   */
    '/*                                              */
    '/*   機能説明         : なし                   */
    '/*                                              */
    '/*   備考             :                        */
    '/*                                              */
    '/*==============================================*/
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        'Initialize
        ErrCheck_Add_1 = -255

        ' The return value starts at -255 and becomes RTN_OK only at the end of the Try. Every
        ' GoTo Err_Exit and every caught exception therefore returns -255, with the reason in
        ' PO_ErrMsg and, where one applies, the control to focus in PO_FocusCtl.
        Dim dbRetCD As Integer
        Dim typSearchRecs As New List(Of CLS_D61_Syu.gtypSyuri)

        Try
            ' Both outputs are cleared first, so a control or message from an earlier call is
            ' never reported.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '運用情報取得
            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' 連携なしの場合
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                '伝票未入力
                If Me.txtDenNo.Text = "" Then
                    ' The slip number is typed only with numbering method Nyuryoku, so only then
                    ' is an empty box an error.
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo Err_Exit
                End If

                '伝票Noを指定して、同伝票Noが存在する場合は再度問い合わせる
                With m_clsSyu.m_Joken
                    ' The search condition is reset and given the same start and end, which makes
                    ' it an exact-number lookup; typing 1205 searches 1205 to 1205.
                    .Initialize()
                    .DenNo_Fr = Me.txtDenNo.Text                         '伝票No自
                    .DenNo_To = Me.txtDenNo.Text                         '伝票No至
                End With
                dbRetCD = m_clsSyu.GetDenpyoLst(typSearchRecs, PO_ErrMsg, True)
                Select Case dbRetCD
                    ' Result 15 is the not-found case, the same code the sales lookup below
                    ' reports as a missing slip, so the number is free and checking continues.
                    ' RTN_OK means a slip with that number already exists, and the user must
                    ' confirm reuse, with No as the default button.
                    Case 15                                                    '該当データ無し
                    Case RTN_OK                                                '入力された伝票Noは既に存在します
                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                            "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            ' Declining returns -255 with the cursor sent to txtDenNo and no
                            ' message of this function's own.
                            PO_FocusCtl = Me.txtDenNo              '伝票No
                            GoTo Err_Exit
                        End If
                    Case Else                                                  'それ以外はエラー
                        ' Any other result returns -255 with whatever message GetDenpyoLst left in
                        ' PO_ErrMsg and no focus control.
                        GoTo Err_Exit
                End Select
            End If

            '---------------------------------------------------------------------
            ' 新規の場合
            '---------------------------------------------------------------------
            If m_Target.URI_DATA_NO = 0 Then
                ' URI_DATA_NO 0 means no linked sales data, so both sales structures are blanked
                ' instead of read.
                m_UriOld.Initialize()
                m_UriNew.Initialize()
            Else
                ' The linked sales slip is read into m_UriOld, and m_UriNew is set from its Clone.
                dbRetCD = m_clsUri.GetOneDenpyo(m_Target.URI_DATA_NO, m_UriOld, PO_ErrMsg, False)
                If dbRetCD <> RTN_OK Then
                    PO_FocusCtl = Me.txtUriDenNo
                    ' Only result 15 gets the not-found text; other failures keep the message from
                    ' GetOneDenpyo.
                    If dbRetCD = 15 Then PO_ErrMsg = "入力された売上伝票Noは存在しません。"
                    GoTo Err_Exit
                Else
                    Call ResetKjnDate(m_KjnDate.DefaultDenYmd, False, False)                    '各種日付の再取得
                    m_UriNew = m_UriOld.Clone()
                End If
            End If

            ' The base dates are recomputed from m_KjnDate.DefaultDenYmd on both paths; on the
            ' linked path, this repeats the call made inside the Else.
            Call ResetKjnDate(m_KjnDate.DefaultDenYmd, False, False)  '各種日付の再取得

            '正常終了
            ErrCheck_Add_1 = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' After an exception, execution falls through to Err_Exit, so the function returns
            ' -255 with this message.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
Err_Exit:
        Exit Function
    End Function


    '/*==============================================*/
    '/*                                              */
    '/*   関数             : Integer                */
    '/*                            ErrCheck_Edit_1   */
    '/*                                              */
    '/*   機能             : エラーチェック（編集時）*/
    '/*                                              */
    '/*   返り値           : RTN_OK      ← 正常終了 */
    '/*                      RTN_NG      ← エラー   */
    '/*                                              */
    '/*   機能説明         : なし                   */
    '/*                                              */
    '/*   備考             :                        */
    '/*                                              */
    '/*==============================================*/
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String, Optional PI_IsQuickEdit As Boolean = False) As Integer
        'Initialize
        ErrCheck_Edit_1 = -255

        ' Uses the same -255/RTN_OK convention as ErrCheck_Add_1. The date and numbering-range
        ' checks at the end never make it fail; they only clear flags in m_GamenKyoka and show a
        ' message, so the slip is still displayed, read-only or without a database update.
        Dim dbRetCD As Integer

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '運用情報取得
            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            '---------------------------------------------------------------------
            ' チェック処理
            '---------------------------------------------------------------------
            '伝票番号未入力
            If PI_IsQuickEdit = False AndAlso Me.txtDenNo.Text = "" Then
                ' In quick mode the slip is found by m_Target.DATA_NO, so an empty slip-number box
                ' is not an error there.
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                GoTo Err_Exit
            End If

            ' The repair slip is read by m_Target.DATA_NO, not by the text in txtDenNo, so callers
            ' must set DATA_NO beforehand; the quick path sets it from PI_DataNo.
            dbRetCD = m_clsSyu.GetOneDenpyo(m_Target.DATA_NO, m_SyuriOld, PO_ErrMsg, False)
            If dbRetCD <> RTN_OK Then
                PO_FocusCtl = Me.txtDenNo
                If dbRetCD = 15 Then
                    ' For result 15, quick mode reports that the slip has already been deleted and
                    ' includes the data number, while the typed path reports the number as not
                    ' found. Other failures keep GetOneDenpyo's message.
                    If PI_IsQuickEdit = True Then
                        PO_ErrMsg = "指定された修理伝票は既に削除されています。" & vbCrLf _
                                    & "（修理データ　データNo[" & CStr(m_Target.DATA_NO) & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                GoTo Err_Exit
            Else
                If PI_IsQuickEdit = True Then
                    ' In quick mode the box was never typed, so it is filled from the record and
                    ' marked unmodified.
                    Me.txtDenNo.Text = m_SyuriOld.DEN_NO
                    Me.txtDenNo.Modified = False
                End If
            End If
            ' CopyHdStruct fills m_SyuriNew from the loaded record; on failure, its own message is
            ' kept below a fixed prefix.
            dbRetCD = m_clsSyu.CopyHdStruct(m_SyuriOld, m_SyuriNew, PO_ErrMsg)
            If dbRetCD <> RTN_OK Then
                PO_ErrMsg = "修理データ構造体のコピーに失敗しました。" & vbCrLf & PO_ErrMsg
                GoTo Err_Exit
            Else
                'Targetに設定
                With m_Target
                    ' m_Target is refreshed from the copied record, so the sales lookup just below
                    ' and later steps use the stored data numbers, stock flag and state.
                    .DATA_NO = m_SyuriNew.DATA_NO                           'データNo
                    .URI_DATA_NO = m_SyuriNew.URI_DATA_NO                   '売上データNo
                    .ZAIKO_YOUHI = m_SyuriNew.HIN_ZAIKO_YOUHI               '在庫要否
                    .SYURI_STATE = m_SyuriNew.SYURI_STATE                   '修理状況
                End With
            End If

            '---------------------------------------------------------------------
            ' 売上関連情報取得
            '---------------------------------------------------------------------
            If m_Target.URI_DATA_NO = 0 Then
                ' No linked sales data, so both sales structures are blanked.
                m_UriOld.Initialize()
                m_UriNew.Initialize()
            Else
                dbRetCD = m_clsUri.GetOneDenpyo(m_Target.URI_DATA_NO, m_UriOld, PO_ErrMsg, False)
                If dbRetCD <> RTN_OK Then
                    PO_FocusCtl = Me.txtUriDenNo
                    If dbRetCD = 15 Then
                        If PI_IsQuickEdit = True Then
                            PO_ErrMsg = "指定された修理伝票は既に削除されています。" & vbCrLf _
                                        & "（売上データ　データNo[" & CStr(m_Target.URI_DATA_NO) & "]）"
                        Else
                            PO_ErrMsg = "入力された伝票Noは存在しません。"
                        End If
                    End If
                    GoTo Err_Exit
                Else
                    ' A sales slip number of 0 leaves txtUriDenNo as it was; otherwise the box is
                    ' filled and marked unmodified.
                    If m_UriOld.DEN_NO <> 0 Then
                        Me.txtUriDenNo.Text = m_UriOld.DEN_NO
                        Me.txtUriDenNo.Modified = False
                    End If
                    m_UriNew = m_UriOld.Clone()
                    ' m_Target.URI_DATA_NO is taken back from the loaded sales record.
                    m_Target.URI_DATA_NO = m_UriNew.DATA_NO
                End If
            End If

            '各種日付の再取得
            Call ResetKjnDate(m_SyuriNew.DEN_YMD, False, False)

            ' The base dates were recomputed just above from the slip's own date rather than the
            ' default date used for new slips; the checks below rely on the operation info fetched
            ' at the start.
            Dim bErr As Boolean
            ' Edit_1 and Edit_2 are checked only with edit permission, and a failure clears both
            ' EditValue and DbKousin. Every other mode is treated as deletion: it is checked
            ' regardless of permission, and a failure clears only DbKousin.
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Edit_2
                    If m_Kengen.Edit = True Then
                        '入力可能年月日自
                        If (Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "") Then
                            If FK01.gunyINP_MIN_YMD_JYUHTU > m_SyuriNew.DEN_YMD Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .DbKousin = False
                                    ' In quick mode the form is shown before the message box, so
                                    ' the dialog appears over it.
                                    If PI_IsQuickEdit = True Then Call MyBase.Show()    'クイックモードの場合は戻さない
                                    MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End With
                            End If
                        End If
                        '入力可能年月日至
                        If (Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "") Then
                            ' The upper bound works the same way: a slip dated after it becomes
                            ' read-only.
                            If m_SyuriNew.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .DbKousin = False
                                    If PI_IsQuickEdit = True Then Call MyBase.Show()    'クイックモードの場合は戻さない
                                    MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End With
                            End If
                        End If
                        '採番管理の範囲チェック
                        bErr = False
                        ' MAX_NO 0 means no upper limit. With MIN_NO 1000, MAX_NO 1999 and DATA_NO
                        ' 2500, the slip is out of range; with MAX_NO 0 the same DATA_NO passes,
                        ' while DATA_NO 900 fails in both cases.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_SyuriNew.DATA_NO OrElse m_SyuriNew.DATA_NO > m_Saiban.MAX_NO Then
                                bErr = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_SyuriNew.DATA_NO Then
                                bErr = True
                            End If
                        End If
                        ' An out-of-range slip becomes read-only and is blocked from database
                        ' update, and the message explains the numbering ranges.
                        If bErr Then
                            With m_GamenKyoka
                                .EditValue = False
                                .DbKousin = False
                                If PI_IsQuickEdit = True Then Call MyBase.Show()    'クイックモードの場合は戻さない
                                MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf _
                                                & vbCrLf _
                                                & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf _
                                                & "　拠点間で採番範囲が重複しないように設定されています。）", _
                                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End With
                        End If
                    End If
                ' For deletion, EditValue is left alone and only DbKousin is cleared, so the slip
                ' stays viewable but cannot be deleted.
                Case Else               '削除時
                    '入力可能年月日自
                    If (Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "") Then
                        If FK01.gunyINP_MIN_YMD_JYUHTU > m_SyuriNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    '入力可能年月日至
                    If (Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "") Then
                        If m_SyuriNew.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '採番管理の範囲チェック
                    bErr = False
                    ' Same range rule as for editing: MAX_NO 0 removes the upper limit.
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO > m_SyuriNew.DATA_NO OrElse m_SyuriNew.DATA_NO > m_Saiban.MAX_NO Then
                            bErr = True
                        End If
                    Else
                        If m_Saiban.MIN_NO > m_SyuriNew.DATA_NO Then
                            bErr = True
                        End If
                    End If

                    If bErr Then
                        ' An out-of-range slip cannot be deleted; the message explains why.
                        m_GamenKyoka.DbKousin = False

                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf _
                                        & vbCrLf _
                                        & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf _
                                        & "　拠点間で採番範囲が重複しないように設定されています。）", _
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

            End Select

            '正常終了
            ErrCheck_Edit_1 = RTN_OK

        Catch ex As Exception
            ' After an exception, the function returns -255 with this message.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
Err_Exit:
        Exit Function
    End Function

#End Region

End Class
