' Event handlers for a slip entry form's header fields: slip number, customer code, tax handling
' and closing method combos, the date boxes and the staff code, plus a receivables calculation
' behind a dialog. Each lookup fills the header controls and copies customer attributes into
' m_Target. The combos' SelectedIndexChanged handlers keep m_Target.TAX_PROC_FL and SIME_TYPE in
' step with the selection. Most text handlers act only when the control's Modified flag is set and
' clear it afterwards, so a value is processed once per edit. In Add_1 mode, confirming the
' customer or a combo calls SubModeAdd_2, and GetSaikenInfo combines FK20 balances with tax totals
' and grid rows.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    '----------------------------------------------------------------------------------
    ' 定数宣言
    '----------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------
    ' プライベート構造体定義
    '----------------------------------------------------------------------------------
    ' スプレッド制御情報

    ' ワーク変数


    ' アクティブセル退避用変数

    ' 画面制御モード列挙

    ' 画面権限構造体

    ' 単価元ID、単価履歴ＩＤ等を格納する構造体

    ' マスタ権限（得意先マスタ）

    ' 売上入力クラス

    ' 得意先検索結果（検索選択画面にて選択された情報。得意先入力時に得意先情報を検索するために格納しておく）

    ' 請求先検索結果（検索選択画面にて選択された情報。得意先入力時に得意先情報を検索するために格納しておく）

    ' 担当者マスタ検索結果（検索選択画面にて選択された担当者情報。業種マスタ入力時、前回の業種コードを初期表示する為に格納しておく）

    ' 検索選択画面の検索時事業所コードに入れる初期値

    ' 売上締日集計フラグ

    ' 締日に対する回収コード（画面の締日ﾌｫｰｶｽ離脱時の表示をするために使用）

    '----------------------------------------------------------------------------------
    ' イベントハンドラ本体
    '----------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------
    ' 機能      : 伝票№バリデート処理
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub txtJyuNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtJyuNo.Validating
        Dim RtnMsg As String = ""
        Dim nRet As Integer
        Dim JyuLst As New List(Of CLS_D06_Jyu.gtypJyuHd)

        ' The handler acts only on edited text in Add_1 mode. Every normal exit passes through
        ' EXIT_SUB, which clears Modified so the same number is not searched again on the next
        ' focus change.
        If txtJyuNo.Modified = False Then
            GoTo EXIT_SUB
        End If

        If m_Mode <> MyMode.Add_1 Then GoTo EXIT_SUB
        '入力なしなら画面を消去してリターン
        If txtJyuNo.Text = "" Then
            ' Clearing the number also sets m_Target.JDATA_NO to 0 so no earlier slip stays
            ' linked. The customer fields are left as they are.
            txtJyuNo.Text = ""   ' 伝票№
            m_Target.JDATA_NO = 0
            GoTo EXIT_SUB
        End If

        '伝票№で１件検索
        With m_clsJyu.m_Joken
            ' Initialize drops earlier conditions. Setting From and To to the same text makes the
            ' search an exact match, and the descending slip date then JDATA_NO order puts the
            ' newest match first.
            .Initialize()
            .JyuNo_Fr = txtJyuNo.Text
            .JyuNo_To = txtJyuNo.Text
            .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"
        End With
        ' A zero return is treated as found, and JyuLst(SelectIdx) is read below, so this path
        ' relies on the list holding at least one entry.
        nRet = m_clsJyu.GetDenpyoLst(JyuLst, RtnMsg, True)
        If nRet = 0 Then
            ' SelectIdx starts at 0, the newest hit. With two or more hits, the list and SelectIdx
            ' are passed to ShowSansyoForJyuNo, and whatever index SelectIdx holds afterwards is
            ' the one loaded. With exactly one hit, index 0 is used directly.
            Dim SelectIdx As Integer = 0
            '検索結果が一件以上あり、０件目が最新（０件目を選択）
            If JyuLst.Count > 1 Then ShowSansyoForJyuNo(JyuLst, SelectIdx)

            '結果があった
            With JyuLst(SelectIdx)
                txtJyuNo.Text = .JYU_NO
                txtTokskCd.Text = .TOKSK_CD
                ' Modified is cleared after the code is filled in so the customer code's own
                ' Validating handler does not run a second lookup on the copied value.
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .TOKSK_NM1
                txtTokskNm2.Text = .TOKSK_NM2
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                ' The closing method combo is matched on the string form of SIME_TYPE. Its
                ' SelectedIndexChanged handler then writes m_Target.SIME_TYPE, and the block below
                ' writes it again explicitly.
                FK04_GetComboSelectIndex(cboSimeType, CStr(.SIME_TYPE), True, 0, 0)
            End With
            With m_Target
                ' m_Target keeps the slip key and three customer attributes. GetSaikenInfo reads
                ' GENKAKE_FL and TAX_PROC_FL, and txtDenYmd_Validated passes SIME_TYPE to the
                ' closing date calculation.
                .JDATA_NO = JyuLst(SelectIdx).JDATA_NO
                .GENKAKE_FL = JyuLst(SelectIdx).GENKAKE_FL
                .TAX_PROC_FL = JyuLst(SelectIdx).TAX_PROC_FL
                .SIME_TYPE = JyuLst(SelectIdx).SIME_TYPE
            End With
        Else
            ' On any nonzero return the header goes back to its defaults: blank texts, SeiqSoto
            ' tax handling, the first closing method and a fully initialized m_Target.
            txtJyuNo.Text = ""   ' 伝票№
            txtTokskCd.Text = "" ' 得意先コード
            txtTokskCd.Modified = False
            txtTokskNm1.Text = "" ' 得意先名１
            txtTokskNm2.Text = "" ' 得意先名２
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            cboSimeType.SelectedIndex = 0
            m_Target.Initialize()
            ' A return of 15 clears the screen without a message. Every other nonzero code also
            ' shows RtnMsg.
            If nRet <> 15 Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo EXIT_SUB
            End If
        End If

EXIT_SUB:
        txtJyuNo.Modified = False
        Exit Sub
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 得意先コード KeyDown
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub txtTokskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown
        ' The text is captured before the key is handled, so the search dialog can be seeded with
        ' what was typed through gusrFK02_TokskCdTop.
        Dim DefTokskCd As String = txtTokskCd.Text

        Select Case e.KeyCode
            Case Keys.F3
                ' F3 launches the customer master program without waiting, and only when the
                ' permission in m_nKyokaKbn_TokMst allows it. It passes the trimmed code and
                ' changes nothing on this form.
                If Not FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then GoTo EXIT_SUB
                e.Handled = True
                KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim())
                GoTo EXIT_SUB

            Case Keys.F4, Keys.Space
                '得意先コード以外で変動
                If txtTokskCd.ReadOnly = True Then GoTo EXIT_SUB
                e.Handled = True

                gusrFK02_TokskCdTop = DefTokskCd
                ' Both steps must return 0. The dialog leaves its choice in gusrFK02_Toksk, and
                ' GetTokskStruct then loads that code into m_Toksk. A nonzero from either step
                ' leaves the form unchanged.
                If FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) <> 0 Then GoTo EXIT_SUB
                If GetTokskStruct(gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then GoTo EXIT_SUB

                With m_Toksk
                    txtTokskCd.Text = .CD
                    txtTokskCd.Modified = False
                    txtTokskNm1.Text = .NM1
                    txtTokskNm2.Text = .NM2
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    FK04_GetComboSelectIndex(cboSimeType, CStr(.SIME_TYPE), True, 0, 0)
                End With
                With m_Target
                    .GENKAKE_FL = m_Toksk.GENKAKE_FL
                    .TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                    .SIME_TYPE = m_Toksk.SIME_TYPE
                End With
                ' Unlike the Return branch, this path calls SubModeAdd_2 without checking m_Mode.
                SubModeAdd_2()

            Case Keys.Return
                ' Return on an editable code in Add_1 runs the Validating logic directly. It
                ' passes Nothing for the event arguments, which that handler never reads.
                If m_Mode = MyMode.Add_1 AndAlso Not txtTokskCd.ReadOnly Then
                    e.Handled = True
                    txtTokskCd_Validating(sender, Nothing)

                    '中身がなければF4を押された相当に処理する。
                    If Trim(txtTokskCd.Text) = "" Then
                        '得意先検索
                        gusrFK02_TokskCdTop = DefTokskCd
                        ' If validation left the code blank, either because nothing was typed or
                        ' because the code was not found, the search opens as if F4 had been
                        ' pressed. Fields are filled only when both the search and the load return
                        ' 0.
                        If FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 AndAlso GetTokskStruct(gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                            With m_Toksk
                                txtTokskCd.Text = .CD
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = .NM1
                                txtTokskNm2.Text = .NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                FK04_GetComboSelectIndex(cboSimeType, CStr(.SIME_TYPE), True, 0, 0)
                            End With
                            With m_Target
                                .GENKAKE_FL = m_Toksk.GENKAKE_FL
                                .TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                                .SIME_TYPE = m_Toksk.SIME_TYPE
                            End With
                        End If
                    End If

                    ' The form moves to Add_2 only when a code is now present. An empty or
                    ' rejected code keeps it in Add_1.
                    If Trim(txtTokskCd.Text) <> "" Then
                        SubModeAdd_2()
                    End If
                End If

                ' e.Handled is still False here only when the Add_1 branch was skipped, for
                ' example in other modes or with a read-only code. Return then moves focus
                ' forward, or backward with Shift.
                If Not e.Handled Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                Else
                    GoTo EXIT_SUB
                End If

            Case Else

        End Select
EXIT_SUB:
        Exit Sub
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 得意先コードバリデート処理
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub txtTokskCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating
        ' Only edited text is looked up, and the final line clears Modified so leaving the field
        ' again does nothing.
        If Not txtTokskCd.Modified Then
            Exit Sub
        End If

        If txtTokskCd.Text <> "" Then
            '得意先名取得
            If GetTokskStruct(txtTokskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                With m_Toksk
                    txtTokskCd.Text = .CD
                    txtTokskNm1.Text = .NM1
                    txtTokskNm2.Text = .NM2
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    FK04_GetComboSelectIndex(cboSimeType, CStr(.SIME_TYPE), True, 0, 0)
                End With
                With m_Target
                    .GENKAKE_FL = m_Toksk.GENKAKE_FL
                    .TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                    .SIME_TYPE = m_Toksk.SIME_TYPE
                End With
            Else
                ' An unknown code is handled like an empty one. The fields are cleared, the combos
                ' return to SeiqSoto and the first closing method, and the closing combo is made
                ' editable again.
                txtTokskCd.Text = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
                cboSimeType.SelectedIndex = 0
                cboSimeType.ReadOnly = False
                cboSimeType.Enabled = True
            End If
        Else
            txtTokskCd.Text = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            cboSimeType.SelectedIndex = 0
            cboSimeType.ReadOnly = False
            cboSimeType.Enabled = True
        End If
        txtTokskCd.Modified = False

    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 消費税 KeyDown
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub cboTaxProcFl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboTaxProcFl.KeyDown
        ' While the drop-down list is open the keys belong to the list, so Enter is not
        ' intercepted here.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' In Add_1, Enter advances the form to Add_2 instead of moving focus. In other
                ' modes it moves to the next control, or the previous one with Shift.
                If m_Mode = MyMode.Add_1 Then
                    e.Handled = True
                    SubModeAdd_2()
                Else
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If
            Case Else
                '上記以外のキーが押された場合、後続の処理を行わせる
        End Select

    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 消費税 SelectedIndexChanged
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTaxProcFl.SelectedIndexChanged
        ' Each item's Tag holds a genmTaxProcFl value. This keeps m_Target in step with the combo
        ' whether the user or code such as SetSelectedIndex_CboTaxProcFl changes the selection.
        m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, genmTaxProcFl)
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 締方法 KeyDown
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub cboSimeType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSimeType.KeyDown
        ' This uses the same key handling as the tax combo: the open list is skipped, and Enter
        ' either switches to Add_2 or moves focus.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                If m_Mode = MyMode.Add_1 Then
                    e.Handled = True
                    SubModeAdd_2()
                Else
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If
            Case Else
                '上記以外のキーが押された場合、後続の処理を行わせる
        End Select

    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 締方法 SelectedIndexChanged
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub cboSimeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSimeType.SelectedIndexChanged
        ' The Tag holds a genmSimeType. The closing date is recalculated from m_Target.SIME_TYPE
        ' only in txtDenYmd_Validated, so changing the method here does not refresh an already
        ' entered closing date.
        m_Target.SIME_TYPE = CType(cboSimeType.SelectedItem.Tag, genmSimeType)
        ' The Tudo closing method moves tax handling off the first entry to the second. That
        ' change also updates m_Target.TAX_PROC_FL through the tax combo's handler.
        If (CType(cboSimeType.SelectedItem.Tag, genmSimeType) = genmSimeType.Tudo) And (cboTaxProcFl.SelectedIndex = 0) Then
            ' For example, choosing Tudo while the tax combo is on index 0 moves it to index 1. If
            ' index 1 or later is already chosen, it is kept.
            cboTaxProcFl.SelectedIndex = 1
        End If
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 計上チェック CheckedChanged
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub chkKeijoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKeijoFl.CheckedChanged
        ' Any change to the posting checkbox enables the update button.
        ChangeKosinBtnStateToCanUse()
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 売上計上ダイアログEnabledChanged
    '
    ' 機能説明  : 画面非表示時背景色をグレーに変更
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub chkKeijoFl_EnabledChanged(sender As Object, e As EventArgs) Handles chkKeijoFl.EnabledChanged
        ' When enabled, the box is transparent so the form background shows through. When
        ' disabled, it takes CtlDef.lockedBackColor like other locked controls.
        Dim chk As Control = CType(sender, Control)
        If chk.Enabled Then
            chk.BackColor = Color.Transparent
        Else
            chk.BackColor = CtlDef.lockedBackColor
        End If
        chk = Nothing
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 起票日フォーカス喪失時
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub txtDenYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated
        Dim RtnMsg As String = ""
        Dim SimeYmd As String = ""
        Dim nRet As Integer

        Try
            ' This runs only after an edit. An early Exit Sub inside Try still passes through
            ' Finally, where an empty RtnMsg shows nothing.
            If txtDenYmd.Modified = False Then
                Exit Sub
            End If

            If Trim(txtDenYmd.Text) <> "" Then
                '起票日から締日の算出
                nRet = FK01_CalcSimeYmd(txtDenYmd.Text, m_Target.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, SimeYmd)
                If nRet = 0 Then txtSimeYmd.Text = SimeYmd

                '締日から回収日を求める

                Dim kaisyuYmd As String = ""
                ' This is called after the closing date box has been updated. A negative return
                ' leaves before ResetKjnDate and before Modified is cleared, so the next focus
                ' loss tries again. A positive nonzero return leaves the collection date
                ' untouched.
                nRet = SetTudoKaisyuYmd(kaisyuYmd, RtnMsg)
                If nRet < 0 Then
                    Exit Sub
                End If
                If nRet = 0 Then
                    '回収日にセット
                    txtKaisyuYmd.Text = kaisyuYmd
                End If

            End If

            '起票日、納品期間内の契約単価の再設定
            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True)


            ' ResetKjnDate runs even when the slip date was cleared. Modified is cleared only
            ' after every step has completed without an early exit or an exception.
            txtDenYmd.Modified = False
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this handler, so the message names the class and
            ' method that failed. Finally shows it after Me.Show brings the form up.
            Dim fstFrame As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message + vbCrLf + vbCrLf + fstFrame.GetMethod().ReflectedType.ToString() + vbCrLf + fstFrame.GetMethod().Name
        Finally
            If RtnMsg <> "" Then
                Me.Show()
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub txtSimeYmd_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseEnter, txtKaisyuYmd.MouseEnter
        '----------------------------------------------------------------------------------
        ' 機能      : 締日、回収日マウスエンター時処理
        '
        ' 返り値    : 
        '
        ' 機能説明  : 
        '
        ' 備考      : 
        '----------------------------------------------------------------------------------
        Dim RtnMsg As String = ""
        Dim SetuMei As String = ""
        Dim nRet As Integer

        ' Hovering over either the closing date or the collection date box shows this hint in
        ' lblSetumei. It is built from the closing date text, m_SimeYmdChkArgs and m_sKaisyuCd,
        ' and a nonzero result shows the check's error text instead.
        nRet = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, m_sKaisyuCd, SetuMei, RtnMsg)

        If nRet = 0 Then
            '登録可

            If SetuMei.Trim() = "" Then
                ' A blank description gives a fixed "not set" message. Otherwise a heading line is
                ' placed before the description.
                SetuMei = "この締日の回収方法は設定されていません"
            Else
                SetuMei = "<この締日の回収方法>" + vbCrLf + SetuMei
            End If
        Else
            SetuMei = RtnMsg
        End If

        lblSetumei.Text = SetuMei

    End Sub

    ''' <summary>
    ''' On leaving either box, the hint for the focused control and the current grid cell (m_curRow,
    ''' m_curCol) replaces the closing date text set on MouseEnter.
    ''' </summary>
    Private Sub txtSimeYmd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseLeave, txtKaisyuYmd.MouseLeave
        '----------------------------------------------------------------------------------
        ' 機能      : 締日、回収日マウスリーブ処理
        '
        ' 返り値    : 
        '
        ' 機能説明  : 
        '
        ' 備考      : 
        '----------------------------------------------------------------------------------

        '情報クリア
        ShowSetumei(Me.ActiveControl.Name, m_curRow, m_curCol)

    End Sub

    '締日フォーカス喪失時 
    Private Sub txtSimeYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.Validated
        Dim RtnMsg As String = ""
        Dim nRet As Integer

        Try
            ' Only an edited closing date recalculates the collection date. Unlike the slip date
            ' handler, this does not rerun the contract price reset. A negative return exits
            ' before Modified is cleared.
            If txtSimeYmd.Modified Then
                '締日から回収日を求める

                Dim kaisyuYmd As String = ""
                nRet = SetTudoKaisyuYmd(kaisyuYmd, RtnMsg)
                If nRet < 0 Then
                    Exit Sub
                End If
                If nRet = 0 Then
                    '回収日にセット
                    txtKaisyuYmd.Text = kaisyuYmd
                End If
            End If

            txtSimeYmd.Modified = False
        Catch ex As Exception
            Dim fstFrame As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message + vbCrLf + vbCrLf + fstFrame.GetMethod().ReflectedType.ToString() + vbCrLf + fstFrame.GetMethod().Name
        Finally
            If RtnMsg <> "" Then
                Me.Show()
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '納品期間（自）フォーカス喪失時
    Private Sub txtStartYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartYmd.Validated
        Dim RtnMsg As String = ""

        Dim kikanIndex As Integer
        Dim kikanTnkIndex As Integer
        Dim kikanTnkMei As String

        If txtStartYmd.Modified = False Then
            Exit Sub
        End If

        '納品期間（自）入力後納品日に期間(自)の値をセットするか判断する
        If txtStartYmd.Text.Trim() <> "" And txtStartYmd.Text.Trim() <> txtHaitYmd.Text.Trim() Then
            ' When a non-blank start date differs from the delivery date, the user is asked
            ' whether to copy it. On Yes, the delivery box's Modified is cleared so its own
            ' Validated handler does not repeat ResetKjnDate and EditorUpdateFromCell for the
            ' copied value.
            If MessageBox.Show("納品日に同日をセットしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                '納品日に同じ日をセットする
                txtHaitYmd.Text = txtStartYmd.Text
                txtHaitYmd.Modified = False
            End If
        End If

        '起票日、納品期間内の契約単価の再設定
        ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True)

        '画面の値と明細値をつなぎ直し
        EditorUpdateFromCell()

        '開始日を変更した時は、期間単価の値をクリアする
        kikanTnkMei = ""
        ' The period price name is looked up only when both the start date and txtKikanEndYmd are
        ' filled. For example, a start date with a blank end date skips the lookup and blanks
        ' txtKikan. Only the name is used here; the two indexes are computed but not read.
        If txtStartYmd.Text.Trim() = "" Or txtKikanEndYmd.Text.Trim() = "" Then
            kikanIndex = 0
            kikanTnkIndex = 0
            kikanTnkMei = ""
        Else
            GetMatchIdxFromKikanTnkLst("", txtStartYmd.Text, txtKikanEndYmd.Text, kikanIndex, kikanTnkIndex, kikanTnkMei, RtnMsg, False)
        End If

        ' The name is shown exactly as produced, and it is blank whenever the lookup was skipped.
        txtKikan.Text = kikanTnkMei

        txtStartYmd.Modified = False
    End Sub

    '納品終日フォーカス喪失時
    Private Sub txtHaitYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHaitYmd.Validated
        '----------------------------------------------------------------------------------
        ' 機能      : 納品終日 Validated処理
        '
        ' 返り値    : 
        '
        ' 機能説明  : 
        '
        ' 備考      : 
        '----------------------------------------------------------------------------------

        '起票日、納品期間内の契約単価の再設定
        If txtHaitYmd.Modified = False Then
            Exit Sub
        End If
        ' This follows the same sequence as the start date, minus the prompt: contract prices are
        ' reset against the slip date and delivery range, then the editor is refreshed from the
        ' current cell.
        ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True)

        '画面の値と明細値をつなぐ
        EditorUpdateFromCell()

        txtHaitYmd.Modified = False
    End Sub

    '納品期間（至）フォーカス喪失時
    Private Sub txtEndYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndYmd.Validated
        '----------------------------------------------------------------------------------
        ' 機能      : 納品期間（至） Validated処理
        '
        ' 返り値    : 
        '
        ' 機能説明  : 
        '
        ' 備考      : 
        '----------------------------------------------------------------------------------

        '期間内に複数に亘る（期間が連続している）場合、単価の再設定が必要
        If txtEndYmd.Modified = False Then
            Exit Sub
        End If

        ' EndRow is the last grid row counted as detail data. When rows may be added, the final
        ' DanSuu rows are excluded. For example, with DanSuu 2, 6 rows and RowAdd set, EndRow is 5
        ' - 2 = 3, which is at least 1, so every line gets the new end date.
        Dim EndRow As Integer = spd1_Main.RowCount - 1
        If m_GamenKyoka.RowAdd = True Then
            EndRow -= m_SpdInfo.DanSuu
        End If
        If EndRow >= m_SpdInfo.DanSuu - 1 Then
            ' The editor is refreshed only when SpdResetMeiEndYmd_AllLine reports a count above
            ' zero.
            If SpdResetMeiEndYmd_AllLine(txtEndYmd.Text) > 0 Then
                EditorUpdateFromCell()
            End If
        End If

        txtEndYmd.Modified = False
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 債権照会画面表示
    '
    ' 返り値    : 
    '
    ' 機能説明  : GetSaikenInfo  1 = 1:画面表示、0 = 2:画面非表示
    '
    ' 備考      : 債権案内ボタンを押された場合、全ての項目の検索を行う
    '----------------------------------------------------------------------------------
    Private Function GetSaikenInfo(ByVal PI_ShowUtiwake As Boolean, Optional ByRef PO_usrSaiken As FK20.typFK20Saiken = Nothing) As Integer
        ' The result stays -255 unless the end of the Try block is reached. Any exception or
        ' CalcTokskSaiken failure therefore returns -255 and leaves PO_usrSaiken unassigned.
        Dim FuncRetVal As Integer = -255

        Dim RtnMsg As String = ""
        Dim wfrmFK20_URI As FRM_FK20_URI = Nothing

        Dim wusrFK20Saiken As FK20.typFK20Saiken
        wusrFK20Saiken = New FK20.typFK20Saiken

        Try
            ' The criteria start from the current billing party, with its own code, offset party
            ' and the values below. JogaiUriDataNo is set to m_Target.DATA_NO, while the two other
            ' Jogai numbers are 0.
            wusrFK20Saiken.Initialize_Joken()

            '請求先はまず自分指定（この後、請求先の請求先を見る）
            wusrFK20Saiken.SeqskCd = m_Seqsk.SEQSK_CD
            wusrFK20Saiken.SeqskRm = m_Seqsk.SEQSK_RM

            '総裁連鎖先指定されていれば、先に債権表示
            wusrFK20Saiken.SousaiSirskCd = m_Seqsk.SOUSAI_SIRSK_CD

            wusrFK20Saiken.JogaiJDataNo = 0
            wusrFK20Saiken.JogaiUriDataNo = m_Target.DATA_NO
            wusrFK20Saiken.JogaiNykDataNo = 0


            ' The four YSN values and TAX_HSU_FL are copied from m_Seqsk into the criteria as they
            ' are.
            wusrFK20Saiken.YSN_T_DAY = m_Seqsk.YSN_T_DAY
            wusrFK20Saiken.YSN_T_GAK = m_Seqsk.YSN_T_GAK
            wusrFK20Saiken.YSN_R_DAY = m_Seqsk.YSN_R_DAY
            wusrFK20Saiken.YSN_R_GAK = m_Seqsk.YSN_R_GAK

            wusrFK20Saiken.TAX_HSU_FL = m_Seqsk.TAX_HSU_FL

            ' Balances are calculated as of the slip date text. On failure, GoTo leaves the Try
            ' block for PROC_END, and Finally still shows the prefixed message.
            If FK20.CalcTokskSaiken(txtDenYmd.Text, wusrFK20Saiken, RtnMsg) <> 0 Then
                RtnMsg = "得意先債権情報の失敗しました。" + vbCrLf + vbCrLf + RtnMsg
                GoTo PROC_END
            End If


            ''***********************************************************************************************************
            ''得意先債権集計結果があれば、表示前にスプレッド計上分を加減算（案内ボタン：INSS_SAIKEN）


            '債権：売上債権
            wusrFK20Saiken.UrikkZan = wusrFK20Saiken.UrikkZan_Other
            '純売上債権
            If m_Target.GENKAKE_FL = genmGenKakeFl.Kake AndAlso chkKeijoFl.Checked Then
                ' UrikkZan starts from UrikkZan_Other. When GENKAKE_FL is Kake and posting is
                ' checked, each tax rate row adds ZEI for SeiqSoto (otherwise IKKATUZEI) plus
                ' ZEIOFF. For example, rows with ZEI 80 and 100 and ZEIOFF 0 and 5 under SeiqSoto
                ' add 185.
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    If m_Target.TAX_PROC_FL = genmTaxProcFl.SeiqSoto Then
                        ' 外税の場合
                        wusrFK20Saiken.UrikkZan += g_TotalByZeirit(i).ZEI + g_TotalByZeirit(i).ZEIOFF                       '（消費税、内消費税）
                    Else
                        ' 内税の場合
                        wusrFK20Saiken.UrikkZan += g_TotalByZeirit(i).IKKATUZEI + g_TotalByZeirit(i).ZEIOFF                '（消費税、内消費税）
                    End If
                Next
            End If
            '売上債権
            wusrFK20Saiken.UrikkSaiken = wusrFK20Saiken.UrikkZan + wusrFK20Saiken.MiotiUkete


            '債務：売上債務
            wusrFK20Saiken.MukeZan = wusrFK20Saiken.MukeZan_Other
            ' This makes the same addition onto MukeZan when GENKAKE_FL is Mae. A slip has one
            ' GENKAKE_FL, so at most one of the two blocks runs. JunUrikkSaiken then subtracts
            ' both debts; for example, 1000 - 200 - 50 = 750.
            If m_Target.GENKAKE_FL = genmGenKakeFl.Mae AndAlso chkKeijoFl.Checked Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    If m_Target.TAX_PROC_FL = genmTaxProcFl.SeiqSoto Then
                        ' 外税の場合
                        wusrFK20Saiken.MukeZan += g_TotalByZeirit(i).ZEI + g_TotalByZeirit(i).ZEIOFF                        '（消費税、内消費税）
                    Else
                        ' 内税の場合
                        wusrFK20Saiken.MukeZan += g_TotalByZeirit(i).IKKATUZEI + g_TotalByZeirit(i).ZEIOFF                 '（消費税、内消費税）
                    End If
                Next
            End If

            '純売上債権
            wusrFK20Saiken.JunUrikkSaiken = wusrFK20Saiken.UrikkSaiken - wusrFK20Saiken.KaikkSaimu - wusrFK20Saiken.MukeZan


            '***********************************************************************************************************
            '計上が入っている場合と更新モードで表示されている分の計上欄を計算表示の計上分減算する

            If chkKeijoFl.Checked = True And m_Mode = MyMode.Add_2 Then

                '例： 明細が 2件中 1件目が更新中 通常計上フラグが入っていた場合は減算
                For SpdRC As Integer = 0 To spd1_Main.RowCount - 1 - If(m_GamenKyoka.RowAdd, m_SpdInfo.DanSuu, 0) Step m_SpdInfo.DanSuu
                    ' Steps one detail block of DanSuu rows at a time. When rows may be added it
                    ' stops before the last block, so the trailing entry rows are never read. This
                    ' runs only in Add_2 with posting checked.
                    Dim KeijoFl As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, SpdRC + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu)
                    ' Fld(0), Fld(28), Fld(36) and Fld(37) are entries of m_SpdInfo's field table,
                    ' each giving a row offset within the block (Dan) and a column (Retu). A row
                    ' with Fld(0) unchecked and Fld(28) nonzero has its Fld(36) and Fld(37)
                    ' amounts subtracted from JyuZan. For example, 120 plus 30 lowers it by 150.
                    Dim KeijoNo As Integer = SpdComm.GetCellValue_Integer(spd1_Main, SpdRC + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu)

                    '通常伝票 計上分
                    If KeijoFl = False AndAlso KeijoNo <> 0 Then
                        Dim ZeikomiKin As Decimal = 0
                        ZeikomiKin += SpdComm.GetCellValue_Decimal(spd1_Main, SpdRC + m_SpdInfo.Fld(36).Dan, m_SpdInfo.Fld(36).Retu)
                        ZeikomiKin += SpdComm.GetCellValue_Decimal(spd1_Main, SpdRC + m_SpdInfo.Fld(37).Dan, m_SpdInfo.Fld(37).Retu)
                        wusrFK20Saiken.JyuZan -= ZeikomiKin
                    End If
                Next SpdRC
            End If

            ''目的： 営業債権を求める（案内ボタン： GetSaikenInfoInsside_SAIKEN）

            '営業債権（字数項目）
            wusrFK20Saiken.EigyoSaiken = wusrFK20Saiken.JunUrikkSaiken + wusrFK20Saiken.JyuZan
            '-----------------------------------------------------------------------------------------------

            If PI_ShowUtiwake = True Then
                ' EigyoSaiken is summed after the row loop, so it uses the adjusted JyuZan. The
                ' breakdown dialog is shown modally only when requested and is disposed as soon as
                ' it closes.
                wfrmFK20_URI = New FRM_FK20_URI(wusrFK20Saiken)
                wfrmFK20_URI.ShowDialog(Me)

                wfrmFK20_URI.Dispose()
                wfrmFK20_URI = Nothing
            End If

            ' The caller receives the result of Clone on the finished criteria, whether or not the
            ' dialog was shown.
            PO_usrSaiken = wusrFK20Saiken.Clone()

            FuncRetVal = 0

        Catch ex As Exception
            Dim fstFrame As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message + vbCrLf + vbCrLf + fstFrame.GetMethod().ReflectedType.ToString() + vbCrLf + fstFrame.GetMethod().Name

        Finally
            ' Finally disposes the dialog only while it is still referenced, which happens after
            ' an exception between creation and normal disposal. Errors from that Dispose are
            ' swallowed so the message below still appears.
            If wfrmFK20_URI IsNot Nothing Then
                Try
                    wfrmFK20_URI.Dispose()
                    wfrmFK20_URI = Nothing
                Catch ex As Exception
                End Try
            End If

            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_END:
        ' Both the normal path and the early failure jump end here with the value set above.
        GetSaikenInfo = FuncRetVal
        Exit Function
    End Function
    '----------------------------------------------------------------------------------
    ' 機能      : 担当者コード KeyDown
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown
        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                '担当者コード以外で変動
                If txtTanCd.ReadOnly = True Then GoTo EXIT_SUB
                e.Handled = True

                ' The search is seeded with the typed code and m_sKnskInitJigyouCd. A nonzero
                ' return leaves every field as it was.
                If FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then GoTo EXIT_SUB

                '更新ボタン状態遷移（有効）
                If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then ChangeKosinBtnStateToCanUse()

                m_Tanto = gusrFK02_Tanto

                With m_Tanto
                    ' 担当者情報を反映
                    txtTanCd.Text = .TAN_CD
                    ' Modified is cleared after the chosen code is filled in, so leaving the field
                    ' does not trigger another lookup.
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                    lblBukaCd.Text = .BUKA_CD.Trim()
                    lblJigyouCd.Text = .JIGYOU_CD.Trim()
                End With

                '担当者をバリデート
                txtTanCd_Validating(txtTanCd, Nothing)

            Case Keys.Return
                ' Return always moves focus, in any mode.
                e.Handled = True
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
            Case Else

        End Select

EXIT_SUB:

    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 担当者コード バリデート処理
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '----------------------------------------------------------------------------------
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        ' Only edited text is looked up, and the last line clears Modified for the next edit.
        If txtTanCd.Modified = False Then
            Exit Sub
        End If
        If txtTanCd.Text <> "" Then
            ' An exact lookup is run with no dialog and no initial office code. A hit copies
            ' gusrFK02_Tanto into m_Tanto and fills the labels, with BUKA_CD and JIGYOU_CD
            ' trimmed.
            If FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then

                m_Tanto = gusrFK02_Tanto

                With m_Tanto
                    ' 担当者情報を反映
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                    lblBukaCd.Text = .BUKA_CD.Trim()
                    lblJigyouCd.Text = .JIGYOU_CD.Trim()
                End With
            Else
                '本Validate処理で担当者に対し確実に値を設定したいため、見つからない場合は未存在扱いに置き換える
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
                lblBukaCd.Text = ""
                lblJigyouCd.Text = ""
            End If
        Else
            ' A blank code is cleared the same way as an unknown one, so m_Tanto and the labels
            ' never keep a previous staff member.
            m_Tanto.Initialize()
            txtTanCd.Text = ""
            lblTanRm.Text = ""
            lblJigyouRm.Text = ""
            lblBukaCd.Text = ""
            lblJigyouCd.Text = ""
        End If
        ' Clearing Modified here also covers the branch where the text was replaced with the
        ' stored code.
        txtTanCd.Modified = False

    End Sub
End Class
