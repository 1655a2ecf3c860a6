''' <summary>
''' A dialog that picks the target customer and its tax, cash/credit and closing settings for
''' copying a sales slip. Load shows the source values from g_CopySetting as labels and preloads the
''' target controls from it. The customer code box fills the name labels and the three combos from a
''' master lookup. Validating does this for typed codes; Enter, Space, full-width space, F4 and the
''' dropdown button all route to KeyDown, which opens the FK02 search. The customer accessor passed
''' to the constructor holds each lookup result in myData. OK checks the inputs, writes them back to
''' g_CopySetting and closes with DialogResult.OK; Cancel leaves g_CopySetting untouched by this
''' form.
''' </summary>
Public Class FRM_D11_004
    '---------------------------------------------------------------------------
    ' クラス変数宣言
    '---------------------------------------------------------------------------
    Private Const C_GAMEN_NAME As String = "売上入力－伝票複写設定"

    ''' <summary>
    ''' The values are positions in cboTaxProcFl_New and must follow the AddList order in
    ''' SetStaticCombo. For example, 伝票毎内税 is the third item added, so DenUti is 2.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer   '税処理区分セレクトリストのアイテム順(連番)
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3
    End Enum
    ''' <summary>
    ''' The values are positions in cboGenkakeFl_New and follow the AddList order in SetStaticCombo,
    ''' which adds Kake first (0) and Cash second (1).
    ''' </summary>
    Private Enum enmCboGenkakeFlLstIdx As Integer   '現掛売上区分セレクトリストのアイテム順(連番)
        Kake = 0
        Cash = 1
        Kari = 2
    End Enum

    ''' <summary>
    ''' Customer master accessor received from the caller. Each GetOneToksk call leaves the found
    ''' record in its myData, which the handlers read right after a 0 return.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' Business-location code passed to every FK02 search. It stays empty unless the global
    ''' initial-location setting is LoginJigyou.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""


    '---------------------------------------------------------------------------
    ' Publicプロシージャ領域
    '---------------------------------------------------------------------------
    Public Sub New(ByRef PI_clsToksk As CLS_M32_Toksk)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        SetNrmCtlProperty()

        ' Stored here because the key and validation handlers use it after the form is built.
        m_clsToksk = PI_clsToksk
    End Sub

    '---------------------------------------------------------------------------
    ' Privateプロシージャ領域
    '---------------------------------------------------------------------------
    Private Sub FRM_D11_004_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filled either by a helper that returns nonzero or by the Catch block. The Finally block
        ' shows any non-empty value.
        Dim strErrMsg As String = ""
        ' Becomes True only when every step up to the end of the Try block succeeds. Otherwise the
        ' Finally block disables the target panel and the OK button.
        Dim bolEnableCtl As Boolean = False

        ' Exit Try skips the remaining setup, but Finally still runs with the helper's message.
        Try

            'ショートカットキー設定
            If SetShortcutsAll(strErrMsg) <> 0 Then Exit Try

            'コンボボックス初期化
            If SetStaticCombo(strErrMsg) <> 0 Then Exit Try

            '指示初期事業コード取得
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' The code is taken from the login location. Under any other setting the search
                ' gets an empty location code.
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '参照するグローバル変数に得意先と税処理・現掛区分のデータが前画面(伝票一覧)でセットされているので、画面に表示する
            'Label制御
            'Old
            lblTokskCd_Old.Text = g_CopySetting.Old_TOKSK_CD.Trim
            lblTokskNm1_Old.Text = g_CopySetting.Old_TOKSK_NM1.Trim
            ' The source label also names DenMeisaiSoto (伝票明細毎外税). The target combo has no such
            ' item, so the target side shows that value as 税計算なし.
            Select Case g_CopySetting.Old_TAX_PROC_FL
                Case genmTaxProcFl.SeiqSoto
                    lblTaxProcFl_Old.Text = "請求時外税"
                Case genmTaxProcFl.DenSoto
                    lblTaxProcFl_Old.Text = "伝票毎外税"
                Case genmTaxProcFl.DenMeisaiSoto
                    lblTaxProcFl_Old.Text = "伝票明細毎外税"
                Case genmTaxProcFl.DenUti
                    lblTaxProcFl_Old.Text = "伝票毎内税"
                Case Else
                    lblTaxProcFl_Old.Text = "税計算なし"
            End Select

            ' The source side shows Mae as 前受売上. On the target side, SetSelectedIndex_CboGenkakeFl
            ' turns Mae into 掛売上.
            Select Case g_CopySetting.Old_GENKAKE_FL
                Case genmGenKakeFl.Cash
                    lblGenkakeFl_Old.Text = "現金売上"
                Case genmGenKakeFl.Mae
                    lblGenkakeFl_Old.Text = "前受売上"
                Case Else
                    lblGenkakeFl_Old.Text = "掛売上"
            End Select

            ' Any value other than Tuki, including unexpected ones, is shown as 都度.
            Select Case CInt(g_CopySetting.Old_SIME_TYPE)
                Case genmSimeType.Tuki
                    lblSimeType_Old.Text = "月締"
                Case Else
                    lblSimeType_Old.Text = "都度"
            End Select

            'New
            txtTokskCd_New.Text = g_CopySetting.New_TOKSK_CD.Trim
            ' Modified is cleared so that leaving the box does not make Validating look up the
            ' preloaded code again.
            txtTokskCd_New.Modified = False
            lblTokskNm1_New.Text = g_CopySetting.New_TOKSK_NM1.Trim
            lblTokskNm2_New.Text = g_CopySetting.New_TOKSK_NM2.Trim
            ' This works only because SetStaticCombo has already filled the combo. Setting the tax
            ' combo also runs its SelectedIndexChanged handler, which can hide the cash item.
            SetSelectedIndex_CboTaxProcFl(g_CopySetting.New_TAX_PROC_FL)
            SetSelectedIndex_CboGenkakeFl(g_CopySetting.New_GENKAKE_FL)
            FK04.FK04_GetComboSelectIndex(cboSimeType_New, CInt(g_CopySetting.New_SIME_TYPE), True, 0, 0)

            bolEnableCtl = True

        Catch ex As Exception
            ' GetFrame(0) of a trace taken here is this method, so the message ends with this
            ' form's type and the Load method name.
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        objStackFrame.GetMethod.Name
        Finally
            ' The dialog stays open but only Cancel remains usable, so bad data cannot reach OK.
            If bolEnableCtl = False Then
                pnlNew.Enabled = False
                btnOk.Enabled = False
            End If
            If strErrMsg <> "" Then
                ' The form is shown first so the message box appears over it while Load is still
                ' running.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '<Summary>
    '項目名　　：　得意先Grapecityコントロール
    '項目説明　：　ドロップダウンボタンポップアップ表示処理
    '　　　　　：　
    'Parameters:　source - Event Source .
    '　　　　　：　e - Event Arguments.
    '</Summary>
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtTokskCd_New.DropDownOpening

        ' The built-in dropdown is cancelled, and the customer search runs instead through KeyDown
        ' as if F4 were pressed.
        e.Cancel = True

        Dim keyArgs As New KeyEventArgs(Keys.F4)
        '選択サイドボタンのやり先にKeyDownイベントに飛ぶ
        If CType(sender, Control).Name = txtTokskCd_New.Name Then
            Me.txtTokskCd_New_KeyDown(sender, keyArgs)
        End If
    End Sub

    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTokskCd_New.KeyPress
        ' A full-width space, which IME input can produce, is swallowed and handled like the Space
        ' key, opening the search.
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim keyArgs As New KeyEventArgs(Keys.Space)
            '選択サイドボタンのやり先にKeyDownイベントに飛ぶ
            If CType(sender, Control).Name = txtTokskCd_New.Name Then
                Me.txtTokskCd_New_KeyDown(sender, keyArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' テキスト ボックスでいずれかのキーが押されたときに発生します。
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト。</param>
    ''' <param name="e">キー イベント データを格納するオブジェクト。</param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_New_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd_New.KeyDown
        ' Holds the box's text from before this keystroke. It becomes the search dialog's starting
        ' code even if Validating clears the box.
        Dim strMstSearchWk As String                    '検索得意先コード記憶用
        Dim lngRtn As Integer                           'リターンコード
        Dim strErrMsg As String = ""                    'エラーメッセージ
        Dim TokskData As CLS_M32_Toksk.gtypToksk        'ハッシュテーブルキー値取得用構造体

        strMstSearchWk = txtTokskCd_New.Text    '検索得意先コード記憶

        Select Case e.KeyCode
            ' Enter first resolves a typed code. If the code is found, focus moves on. If the box
            ' is blank, or Validating cleared it because the lookup failed, the search dialog
            ' opens.
            Case Keys.Enter
                e.Handled = True
                ' Nothing is passed as the event args; Validating does not read its e parameter.
                Call txtTokskCd_New_Validating(sender, Nothing)
                If Trim(txtTokskCd_New.Text) = "" Then

                    gusrFK02_TokskCdTop = strMstSearchWk
                    ' Only a 0 return goes on to re-read the chosen code. Any other return leaves
                    ' the box as it is.
                    lngRtn = FK02_Search_Toksk(txtTokskCd_New.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                    If lngRtn = 0 Then
                        ' The picked record is re-read with the SiyoOn filter so that myData holds
                        ' its tax, cash/credit and closing values.
                        lngRtn = m_clsToksk.GetOneToksk(gusrFK02_Toksk.TOKSK_CD, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn)
                        If lngRtn = 0 Then
                            TokskData = m_clsToksk.myData
                            txtTokskCd_New.Text = TokskData.CD.Trim
                            txtTokskCd_New.Modified = False
                            lblTokskNm1_New.Text = TokskData.NM1.Trim
                            lblTokskNm2_New.Text = TokskData.NM2.Trim
                            SetSelectedIndex_CboTaxProcFl(TokskData.TAX_PROC_FL)
                            SetSelectedIndex_CboGenkakeFl(TokskData.GENKAKE_FL)
                            FK04.FK04_GetComboSelectIndex(cboSimeType_New, CInt(TokskData.SIME_TYPE), True, 0, 0)
                        ElseIf lngRtn < 0 Then
                            ' A negative return is an error and is shown. A positive return is
                            ' ignored silently.
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
                ' When the search was cancelled and the box is still blank, focus stays here.
                If Trim(txtTokskCd_New.Text) <> "" Then
                    ' Moves forward to the next control, counting only tab stops if this box is
                    ' one, looking into nested containers and wrapping around.
                    Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, DirectCast(sender, System.Windows.Forms.Control).TabStop, True, True)
                End If
            ' Space and F4 always open the search, whatever is typed. Any nonzero return exits
            ' with nothing changed.
            Case Keys.Space, Keys.F4
                e.Handled = True
                gusrFK02_TokskCdTop = strMstSearchWk
                lngRtn = FK02_Search_Toksk(txtTokskCd_New.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                If lngRtn <> 0 Then Exit Sub
                lngRtn = m_clsToksk.GetOneToksk(gusrFK02_Toksk.TOKSK_CD, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn)
                If lngRtn = 0 Then
                    TokskData = m_clsToksk.myData
                    txtTokskCd_New.Text = TokskData.CD.Trim
                    txtTokskCd_New.Modified = False
                    lblTokskNm1_New.Text = TokskData.NM1.Trim
                    lblTokskNm2_New.Text = TokskData.NM2.Trim
                    SetSelectedIndex_CboTaxProcFl(TokskData.TAX_PROC_FL)
                    SetSelectedIndex_CboGenkakeFl(TokskData.GENKAKE_FL)
                    FK04.FK04_GetComboSelectIndex(cboSimeType_New, CInt(TokskData.SIME_TYPE), True, 0, 0)
                ElseIf lngRtn < 0 Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
        End Select
    End Sub

    '<Summary>
    '項目名　　：　得意先Grapecityコントロール
    '項目説明　：　コントロールの検証処理に対応する　　
    '　　　　　：　
    'Parameters:　source - Event Source .
    '　　　　　：　e - Event Arguments.
    '</Summary>
    Private Sub txtTokskCd_New_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd_New.Validating
        Dim strErrMsg As String = ""                    'エラーメッセージ
        Dim lngRtn As Integer                           'リターンコード
        Dim TokskData As CLS_M32_Toksk.gtypToksk        'ハッシュテーブルキー値取得用構造体

        TokskData = Nothing

        ' The lookup is gated on Modified. Every programmatic fill resets it, so only user edits
        ' trigger a query.
        If txtTokskCd_New.Modified Then
            If txtTokskCd_New.Text.Trim() <> "" Then
                ' A typed code must exist with the SiyoOn filter. The filled combos follow the
                ' customer's master values.
                lngRtn = m_clsToksk.GetOneToksk(txtTokskCd_New.Text, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn)
                If lngRtn = 0 Then
                    TokskData = m_clsToksk.myData
                    txtTokskCd_New.Text = TokskData.CD.Trim
                    txtTokskCd_New.Modified = False
                    lblTokskNm1_New.Text = TokskData.NM1.Trim
                    lblTokskNm2_New.Text = TokskData.NM2.Trim
                    SetSelectedIndex_CboTaxProcFl(TokskData.TAX_PROC_FL)
                    SetSelectedIndex_CboGenkakeFl(TokskData.GENKAKE_FL)
                    FK04.FK04_GetComboSelectIndex(cboSimeType_New, CInt(TokskData.SIME_TYPE), True, 0, 0)
                Else
                    ' On any failure the code and name labels are cleared, but the combos keep
                    ' their previous selections. Only a negative return shows a message.
                    txtTokskCd_New.Text = ""
                    lblTokskNm1_New.Text = ""
                    lblTokskNm2_New.Text = ""
                    If lngRtn < 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                txtTokskCd_New.Text = ""
                lblTokskNm1_New.Text = ""
                lblTokskNm2_New.Text = ""
            End If
            ' Reset even after clearing, so the next focus change does not query again.
            txtTokskCd_New.Modified = False
        End If
    End Sub

    'cboTaxProcFl_New.SelectedIndexChangedイベント
    Private Sub cboTaxProcFl_New_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTaxProcFl_New.SelectedIndexChanged
        With cboGenkakeFl_New
            ' 請求時外税 (position 0) allows only 掛売上. The cash item is hidden and disabled, and a
            ' current cash selection is moved to 掛売上.
            If cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.SeiqSoto Then
                '請求時外税が選ばれた時は請求時以外の現掛区分はグレーアウトして選択を外す
                With .Items(enmCboGenkakeFlLstIdx.Cash)
                    .Enabled = False
                    .Visible = False
                End With
                If .SelectedIndex = enmCboGenkakeFlLstIdx.Cash Then .SelectedIndex = enmCboGenkakeFlLstIdx.Kake
            Else
                ' Any other tax choice brings the cash item back.
                With .Items(enmCboGenkakeFlLstIdx.Cash)
                    .Enabled = True
                    .Visible = True
                End With
            End If
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Dim lngRtn As Integer
        Dim ctlFocus As Control = Nothing

        Try
            '得意先：必須チェック
            If txtTokskCd_New.Text.Trim = "" Then
                ctlFocus = txtTokskCd_New
                strErrMsg = "得意先を入力して下さい。"
                Exit Try
            End If

            '得意先コードチェック 使用区分に関わらず入力されたコードが存在するかチェック
            lngRtn = m_clsToksk.GetOneToksk(txtTokskCd_New.Text, strErrMsg, MstDef.defFindSiyoKbn.All)
            If lngRtn = 0 Then  '該当データあり
                '使用区分チェック
                If m_clsToksk.myData.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                    ' 使用する以外はエラー
                    ctlFocus = txtTokskCd_New
                    strErrMsg = "入力された得意先コードは使用区分が「使用する」に設定されていないため、指定できません。"
                    Exit Try
                End If
            Else
                ctlFocus = txtTokskCd_New
                ' Return 15 is treated as not found. For other nonzero returns the text
                ' GetOneToksk put in strErrMsg is shown. If that text is empty, only focus moves.
                If lngRtn = 15 Then    'Not Find
                    strErrMsg = "入力された得意先コードは存在しません。"
                End If
                Exit Try
            End If

            ' Closing 都度 combined with 請求時外税 is rejected. A missing selection makes SelectedItem
            ' Nothing, and the Catch block reports it.
            If CInt(cboSimeType_New.SelectedItem.Tag) = genmSimeType.Tudo _
             AndAlso CInt(cboTaxProcFl_New.SelectedItem.Tag) = genmTaxProcFl.SeiqSoto Then
                ctlFocus = cboTaxProcFl_New
                strErrMsg = "締切＝都度で税処理区分＝請求時外税の伝票は作成できません。"
                Exit Try
            End If
            ' g_CopySetting is written only after every check has passed.
            With g_CopySetting
                .New_TOKSK_CD = txtTokskCd_New.Text.Trim
                .New_TOKSK_NM1 = lblTokskNm1_New.Text.Trim
                .New_TOKSK_NM2 = lblTokskNm2_New.Text.Trim
                .New_TAX_PROC_FL = CInt(cboTaxProcFl_New.SelectedItem.Tag)
                .New_GENKAKE_FL = CInt(cboGenkakeFl_New.SelectedItem.Tag)
                .New_SIME_TYPE = CInt(cboSimeType_New.SelectedItem.Tag)
            End With

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        objStackFrame.GetMethod.Name
        Finally
            ' Focus goes to the offending control before the message, and only if that control is
            ' enabled.
            If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then ctlFocus.Focus()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without touching g_CopySetting.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SetNrmCtlProperty()
        With txtTokskCd_New
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            ' The customer code is limited to 14 characters. Format and IME mode come from the
            ' shared master-code editor settings.
            .MaxLength = 14
        End With

        ' Searches grpNew, including the panels and group boxes nested inside it.
        InitChildCtrlAllowDrop(grpNew)

    End Sub

    '   Controlに内包されるNrmControlのAllowDrop属性をTrueに設定
    '　　　GrapeCity.Win.Editorsのプロパティ設定に未対応のため
    '　　　①対応されればこの処理は不要
    '　　　②ショートカットキー設定機能はこの操作に非対応(＝この操作を行った場合ショートカットキーの設定が優先される)
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Recurses into Panel and GroupBox children. Among Ctl_GcColorText boxes, only those whose
        ' first side button is shown get AllowDrop on their dropdown.
        For intloopcnt As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(intloopcnt).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso _
                            CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then InitChildCtrlAllowDrop(ctl)
                End Select
            Next ctl
        Next
    End Sub

    ''' <summary>
    ''' ショートカットキーの設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー発生時、エラーメッセージが返る</param>
    ''' <returns>0:成功,負:失敗</returns>
    ''' <remarks>ショートカットキーを設定しない場合でも、入力項目の設定は必要</remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 when an exception skips the success assignment.
        Dim intRtn As Integer = -255

        '入力項目のリストを作成
        Dim arrInputItem As New List(Of String)

        Try
            PO_ErrMsg = ""

            arrInputItem.Clear()
            ' The customer code box is the only input item passed to the form-wide shortcut setup.
            arrInputItem.Add(txtTokskCd_New.Name)

            'ショートカットキーの設定
            CtlDef.SetShortcuts_Control(txtTokskCd_New, GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, GcShortcut1, arrInputItem.ToArray, True)

            intRtn = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        objStackFrame.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' コンボボックスの初期化処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー発生時、エラーメッセージが返る</param>
    ''' <returns>0:成功,負:失敗</returns>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 if filling either combo throws.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '税処理区分
            With Me.cboTaxProcFl_New
                ' Clearing first prevents duplicate items. The add order fixes the positions in
                ' enmCboTaxProcFlLstIdx.
                .Items.Clear()
                .AddList("請求時外税", genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", genmTaxProcFl.DenUti)
                .AddList("税計算なし", genmTaxProcFl.Nasi)
            End With

            '現掛区分
            With Me.cboGenkakeFl_New
                .Items.Clear()
                ' Only two items are added, so the target side offers only 掛売上 and 現金売上.
                .AddList("掛売上", genmGenKakeFl.Kake)
                .AddList("現金売上", genmGenKakeFl.Cash)
            End With

            intRtn = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        objStackFrame.GetMethod.Name
        End Try

        Return intRtn
    End Function

    '得意先マスタの税処理区分を税処理区分コンボのIndex(連番)に変換してセットする
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As genmTaxProcFl)
        '税処理区分セレクトリストのIndex(連番)
        Select Case PI_TaxProcFl
            Case genmTaxProcFl.SeiqSoto
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.SeiqSoto
            Case genmTaxProcFl.DenSoto
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.DenSoto
            Case genmTaxProcFl.DenUti
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.DenUti
            ' DenMeisaiSoto, Nasi and any unlisted value all select position 3, 税計算なし.
            Case Else
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.Nasi
        End Select
    End Sub
    '得意先マスタの現掛区分を現掛売上区分コンボのIndex(連番)に変換してセットする
    Private Sub SetSelectedIndex_CboGenkakeFl(ByVal PI_GenkakeFl As genmGenKakeFl)
        '現掛売上区分セレクトリストのIndex(連番)
        Select Case PI_GenkakeFl
            Case genmGenKakeFl.Cash
                cboGenkakeFl_New.SelectedIndex = enmCboGenkakeFlLstIdx.Cash
            ' The combo has no 前受売上 item, so Mae selects 掛売上 at position 0.
            Case genmGenKakeFl.Mae
                cboGenkakeFl_New.SelectedIndex = enmCboGenkakeFlLstIdx.Kake
            Case Else   'Kake
                cboGenkakeFl_New.SelectedIndex = enmCboGenkakeFlLstIdx.Kake
        End Select
    End Sub
End Class
