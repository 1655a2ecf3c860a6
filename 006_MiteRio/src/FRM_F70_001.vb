' A code-change screen that replaces an old master code with a new one for one of 16 targets,
' entered by hand or read from a tab-delimited file. The user picks a target in cboTaisyo, whose
' item Tag drives every branch in the form. F5 validates input, fills MDL_F70_Main's change list,
' checks it with ChangeErrCheck, then runs that target's change routine inside one transaction on
' FK01.gcnnMain. SubChangeMode sets which panels and function buttons are usable. The constructor
' restores window geometry and the last target from the program's ini file, and FormClosing writes
' them back. F10 opens the change history form.
Imports GrapeCity.Win.Editors
Public Class FRM_F70_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' The states SubChangeMode handles: InitErr locks the form, Init enables it with only F5 and
    ''' F10, and Hyoji lays out the code panels for the selected target.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Panel positions: each _W constant is used as the X coordinate and each _H constant as the Y
    ''' coordinate. PnlCd sits at (14,336) below the hierarchy panel, or moves up to (14,295) into
    ''' the hierarchy panel's slot when that panel is hidden.
    ''' </summary>
    Private Const C_PnlHinBnr_H As Integer = 295
    Private Const C_PnlHinBnr_W As Integer = 14
    Private Const C_PnlCd_H As Integer = 336
    Private Const C_PnlCd_W As Integer = 14

    ''' <summary>
    ''' The last mode passed to SubChangeMode. It is assigned whenever that method's Select finishes
    ''' without an exception, including for an unknown value.
    ''' </summary>
    Dim m_mode As MyMode
    Public m_TaisyoNm As String

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' A non-empty stMsg marks failure. Finally then shows it and sets DialogResult to Abort.
        Dim stMsg As String = ""
        Dim wkStr As String = ""

        Try
            'フォームの初期設定
            Me.Text = lblFrmTitle.Text
            'フォームの表示位置（Top,Left)とサイズ（Width,Height)

            pnl1.Visible = False
            ' pnl1 stays hidden until Load switches the form to Init mode.
            pnl1.Dock = DockStyle.Fill
            '最終位置とサイズが記録されているならば設定する 
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then
                If wkStr = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr <> CType(FormWindowState.Minimized, String) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then
                        Me.Width = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then
                        Me.Height = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then
                        Me.Top = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then
                        Me.Left = CInt(wkStr)
                    End If
                End If
            End If
            ' Pushing pnl1, then pnlFoot, then pnlTitle to the back leaves pnlTitle lowest in
            ' z-order. Docking is laid out from the back, so the fill panel takes what remains
            ' after the others.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'コントロールの初期処理
            InitControl()

            ' The saved value is the selected item's Tag integer written by FormClosing, not a
            ' list index.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Taisyo", wkStr) = 0 And wkStr <> "" Then
                FK04.FK04_GetComboSelectIndex(cboTaisyo, wkStr, True, 0, 0)
            End If

            ' Cleared first so the name stays empty when the lookup of the input operator fails
            ' (non-zero return).
            MDL_F70_001.m_inpmanNm = ""
            If FK02.FK02_Search_Tanto(FK01.gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll, "", "") = 0 Then
                MDL_F70_001.m_inpmanNm = FK02.gusrFK02_Tanto.TAN_NM
            End If

        Catch ex As Exception
            ' The message adds the type and name of the current method taken from stack frame 0.
            ' Every handler in this form builds its error text this way.
            stMsg = ex.Message & vbCrLf & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Tells the caller that opened this form that initialisation failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' If FK01_UpdateActivePG returns below zero, Exit Try keeps whatever message it put in stMsg.
    ''' A non-empty message is shown and the form goes to InitErr mode. With an empty message
    ''' neither Init nor InitErr runs.
    ''' </summary>
    Private Sub FRM_F70_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim stMsg As String = ""

        Try
            'アクティブ画面の設定
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, stMsg) < 0 Then
                '異常終了
                Exit Try
            End If

            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtHinBnrCd1", "txtHinBnrCd2"}, True)

            'フォームの初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            stMsg = ex.Message & vbCrLf & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.Name

            'エラー処理
        Finally
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'フォームの編集不許可
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Position and size are saved even when maximized, but the constructor reads them back only
    ''' for a state other than Maximized or Minimized.
    ''' </summary>
    Private Sub FRM_F70_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '終了時の処理
        FK01.FK01_WriteOpeLog("終了", "")
        '最終位置とサイズを記録
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))
        ' Stores the target's Tag, which the constructor feeds back to FK04_GetComboSelectIndex.
        ' InitControl selects index 0, so an item is normally selected here.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Taisyo", CType(CType(cboTaisyo.SelectedItem.Tag, Integer), String))
    End Sub

    Private Sub FRM_F70_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Open dropdowns and a disabled form are checked first so keys go to the dropdown. The key
        ' cases below take no action.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            '何もしない（キーによるドロップダウンの操作を優先する）
        ElseIf Me.Enabled = False Then
            '何もしない
        Else
            Select Case e.KeyCode
                Case Keys.Up
                Case Keys.Down
                Case Else

            End Select
        End If
    End Sub

    ''' <summary>モードの変更
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""
        Try
            ' InitErr disables F5–F11. Init enables only F5 (execute) and F10 (history). Hyoji
            ' leaves the buttons as they are and only arranges the code panels.
            Select Case PI_Mode
                Case MyMode.InitErr
                    'フォームの編集不許可
                    pnl1.Visible = False
                    '処理ボタンをすべて使用不可にする
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    'フォームの利用可能
                    pnl1.Visible = True
                    '処理ボタンの使用可否を設定する
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Hyoji
                    ' Level-2 target: only the level-1 parent box is shown and required. The boxes
                    ' are cross-linked by reference through their org* properties, so the old-code
                    ' box knows its parent box.
                    If CType(cboTaisyo.SelectedItem.Tag, Integer) = MDL_F70_001.enmTaisyo.HinBnrCd2 Then
                        txtHinBnrCd1.orgHinBnrCd2Text = txtOldCd
                        txtHinBnrCd1.orgHinBnrCd3Text = Nothing
                        '
                        txtOldCd.orgHinBnrCd1Text = txtHinBnrCd1
                        txtOldCd.orgHinBnrCd2Text = Nothing
                        txtOldCd.orgInvalidCdClear = True
                        '
                        PnlHinBnr.Visible = True
                        PnlCd.Visible = True
                        txtHinBnrCd1.Visible = True
                        txtHinBnrCd1.Enabled = True
                        lblHinBnrNm1.Visible = True
                        lblHinBnr1Title.Visible = True
                        txtHinBnrCd2.Visible = False
                        txtHinBnrCd2.Enabled = False
                        lblHinBnrNm2.Visible = False
                        lblHinBnr2Title.Visible = False
                        PnlHinBnr.Location = New System.Drawing.Point(C_PnlHinBnr_W, C_PnlHinBnr_H)
                        PnlCd.Location = New System.Drawing.Point(C_PnlCd_W, C_PnlCd_H)
                    ElseIf CType(cboTaisyo.SelectedItem.Tag, Integer) = MDL_F70_001.enmTaisyo.HinBnrCd3 Then
                        txtHinBnrCd1.orgHinBnrCd2Text = txtHinBnrCd2
                        txtHinBnrCd1.orgHinBnrCd3Text = txtOldCd
                        '
                        txtHinBnrCd2.orgHinBnrCd1Text = txtHinBnrCd1
                        txtHinBnrCd2.orgHinBnrCd3Text = txtOldCd
                        '
                        txtOldCd.orgHinBnrCd1Text = txtHinBnrCd1
                        txtOldCd.orgHinBnrCd2Text = txtHinBnrCd2
                        txtOldCd.orgInvalidCdClear = True
                        '
                        PnlHinBnr.Visible = True
                        PnlCd.Visible = True
                        txtHinBnrCd1.Visible = True
                        txtHinBnrCd1.Enabled = True
                        lblHinBnrNm1.Visible = True
                        lblHinBnr1Title.Visible = True
                        txtHinBnrCd2.Visible = True
                        txtHinBnrCd2.Enabled = True
                        lblHinBnrNm2.Visible = True
                        lblHinBnr2Title.Visible = True
                        PnlHinBnr.Location = New System.Drawing.Point(C_PnlHinBnr_W, C_PnlHinBnr_H)
                        PnlCd.Location = New System.Drawing.Point(C_PnlCd_W, C_PnlCd_H)
                    Else
                        '
                        txtOldCd.orgHinBnrCd1Text = Nothing
                        txtOldCd.orgHinBnrCd2Text = Nothing
                        txtOldCd.orgInvalidCdClear = True
                        '
                        PnlHinBnr.Visible = False
                        PnlCd.Visible = True
                        txtHinBnrCd1.Visible = False
                        txtHinBnrCd1.Enabled = False
                        lblHinBnrNm1.Visible = False
                        lblHinBnr1Title.Visible = False
                        txtHinBnrCd2.Visible = False
                        txtHinBnrCd2.Enabled = False
                        lblHinBnrNm2.Visible = False
                        lblHinBnr2Title.Visible = False
                        PnlCd.Location = New System.Drawing.Point(C_PnlCd_W, C_PnlHinBnr_H)
                    End If

                Case Else
                    ' Reached only for a MyMode value outside the three members. m_mode is still
                    ' updated below.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>コントロールの初期状態をセット
    ''' </summary>
    Private Sub InitControl()
        ' Registers all 16 targets with their enmTaisyo value as Tag. The three hierarchy labels
        ' come from FK01.gstrHIN_BNR1–3, so their display text depends on configuration.
        With cboTaisyo
            .AddList("得意先コード", MDL_F70_001.enmTaisyo.TokskCd)
            .AddList("仕入先コード", MDL_F70_001.enmTaisyo.SirskCd)
            .AddList("商品コード", MDL_F70_001.enmTaisyo.HinCd)
            .AddList("倉庫コード", MDL_F70_001.enmTaisyo.SoukoCd)
            .AddList("納入先コード", MDL_F70_001.enmTaisyo.NounyuCd)
            .AddList("直送先コード", MDL_F70_001.enmTaisyo.ChokusoCd)
            .AddList("事業所コード", MDL_F70_001.enmTaisyo.JigyouCd)
            .AddList("部課コード", MDL_F70_001.enmTaisyo.BukaCd)
            .AddList("担当者コード", MDL_F70_001.enmTaisyo.TanCd)
            .AddList("口座コード", MDL_F70_001.enmTaisyo.KozaCd)
            .AddList("得意先分類コード", MDL_F70_001.enmTaisyo.TokskBnrCd)
            .AddList("仕入先分類コード", MDL_F70_001.enmTaisyo.SirskBnrCd)
            .AddList(FK01.gstrHIN_BNR1 & "コード", MDL_F70_001.enmTaisyo.HinBnrCd1)
            .AddList(FK01.gstrHIN_BNR2 & "コード", MDL_F70_001.enmTaisyo.HinBnrCd2)
            .AddList(FK01.gstrHIN_BNR3 & "コード", MDL_F70_001.enmTaisyo.HinBnrCd3)
            .AddList("地区コード", MDL_F70_001.enmTaisyo.TikuCd)

            ' Selecting the first target, if it raises SelectedIndexChanged, configures txtOldCd
            ' for that target and runs Hyoji layout.
            .SelectedIndex = 0
        End With

        txtOldCd.Text = ""
        lblNm1.Text = ""
        lblNm2.Text = ""

        txtNewCd.Text = ""

        ' These labels describe the column order the level-2 and level-3 file imports expect: old
        ' code, new code, then the parent level codes. This matches the argument order of
        ' ChgInfo_HinBnr.Initialize in F5.
        Label5.Text = "※" & FK01.gstrHIN_BNR2 & "を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Label6.Text = "旧" & FK01.gstrHIN_BNR2 & "コード (tab)　新" & FK01.gstrHIN_BNR2 & "コード (tab) " & FK01.gstrHIN_BNR1 & "コード 　"
        Label7.Text = "※" & FK01.gstrHIN_BNR3 & "を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Label8.Text = "旧" & FK01.gstrHIN_BNR3 & "コード (tab)　新" & FK01.gstrHIN_BNR3 & "コード (tab) " & FK01.gstrHIN_BNR1 & "コード (tab)　" & FK01.gstrHIN_BNR2 & "コード   "

        lblHinBnr1Title.Text = FK01.gstrHIN_BNR1
        lblHinBnr2Title.Text = FK01.gstrHIN_BNR2
        txtHinBnrCd1.Text = ""
        lblHinBnrNm1.Text = ""
        txtHinBnrCd2.Text = ""
        lblHinBnrNm2.Text = ""

        ' Runs after the selection at 270, so the initial layout is always hierarchy hidden with
        ' PnlCd in the upper slot.
        PnlHinBnr.Visible = False
        PnlCd.Visible = True
        PnlCd.Location = New System.Drawing.Point(C_PnlCd_W, C_PnlHinBnr_H)
    End Sub

    Protected Overrides Sub SubF5Syori()
        Dim stMsg As String = ""
        Dim iRit As Integer
        ' True only between a successful BeginTrans and Commit. Finally rolls back when this is
        ' set and stMsg is non-empty.
        Dim inTrnCnt As Boolean = False


        Try
            '入力チェック
            If radConvHandInput.Checked Then
                '
                If CType(cboTaisyo.SelectedItem.Tag, Integer) = MDL_F70_001.enmTaisyo.HinBnrCd2 Then
                    If Trim(txtHinBnrCd1.Text) = "" Then
                        stMsg = FK01.gstrHIN_BNR1 & "を入力して下さい"
                        Me.ActiveControl = txtHinBnrCd1
                        Exit Try
                    End If
                ElseIf CType(cboTaisyo.SelectedItem.Tag, Integer) = MDL_F70_001.enmTaisyo.HinBnrCd3 Then
                    If Trim(txtHinBnrCd1.Text) = "" Then
                        stMsg = FK01.gstrHIN_BNR1 & "を入力して下さい"
                        Me.ActiveControl = txtHinBnrCd1
                        Exit Try
                    End If
                    If Trim(txtHinBnrCd2.Text) = "" Then
                        stMsg = FK01.gstrHIN_BNR2 & "を入力して下さい"
                        Me.ActiveControl = txtHinBnrCd2
                        Exit Try
                    End If
                End If
                If txtOldCd.Text = "" Then
                    stMsg = "旧コードを入力してください"
                    Me.ActiveControl = txtOldCd
                    Exit Try
                End If
                If txtNewCd.Text = "" Then
                    stMsg = "新コードを入力してください"
                    Me.ActiveControl = txtNewCd
                    Exit Try
                End If
                ' Case-sensitive, so "ABC" to "abc" passes this check and is treated as a real
                ' change.
                If txtOldCd.Text = txtNewCd.Text Then
                    stMsg = "旧コードと新コードが同じです"
                    Me.ActiveControl = txtOldCd
                    Exit Try
                End If
                '新コードの使用状況をチェック
                '(旧コードのチェック条件と様々条件を合わせてチェックする(-1には出来ない))
                '貸出商品に関しては新コードでチェックしないので下記を通らない。
                txtForChkNewCd.Text = txtNewCd.Text
                txtForChkNewCd.orgTargetMaster = txtOldCd.orgTargetMaster
                txtForChkNewCd.orgHinBnrCd1Text = txtOldCd.orgHinBnrCd1Text
                txtForChkNewCd.orgHinBnrCd2Text = txtOldCd.orgHinBnrCd2Text
                txtForChkNewCd.CdCheck()
                If txtForChkNewCd.Text <> "" Then
                    stMsg = "指定された新コードは既に使用されています。別のコードを指定してください"
                    Me.ActiveControl = txtNewCd
                    Exit Try
                End If

                ' Customer, supplier and product codes get an extra CheckCd_Lower on the new code.
                ' It is skipped when old and new differ only by case, e.g. "A01" to "a01". A
                ' result of -100 means the code is already taken. A result of -255 leaves the sub
                ' at once, though Finally still runs and shows any stMsg the check set.
                Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                    Case MDL_F70_001.enmTaisyo.TokskCd, MDL_F70_001.enmTaisyo.SirskCd, MDL_F70_001.enmTaisyo.HinCd
                        If txtNewCd.Text.ToLower() <> txtOldCd.Text.ToLower() Then
                            '先頭部分を除く
                            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                                Case MDL_F70_001.enmTaisyo.TokskCd
                                    Dim clsT32 As New CLS_M32_Toksk(FK01.gcnnMain)
                                    iRit = clsT32.CheckCd_Lower(txtNewCd.Text, stMsg)
                                Case MDL_F70_001.enmTaisyo.SirskCd
                                    Dim clsS42 As New CLS_M42_Sirsk(FK01.gcnnMain)
                                    iRit = clsS42.CheckCd_Lower(txtNewCd.Text, stMsg)
                                Case MDL_F70_001.enmTaisyo.HinCd
                                    Dim clsH52 As New CLS_M52_Hin(FK01.gcnnMain)
                                    iRit = clsH52.CheckCd_Lower(txtNewCd.Text, stMsg)
                            End Select
                            If iRit = -100 Then
                                stMsg = "指定されたコードは既に使用されています。別のコードを指定してください"
                                Me.ActiveControl = txtNewCd
                                Exit Try
                            ElseIf iRit = -255 Then
                                Exit Sub
                            End If
                        End If
                End Select

            End If

            ' The default button is No, so pressing Enter cancels. Cancelling exits with an empty
            ' stMsg, so no message appears.
            If MessageBox.Show("実行してもよろしいですか？", "コード変更", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                'キャンセルした場合何もしないで終了
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("実行", "対象: " & cboTaisyo.Text)

            ' Finally re-enables the form and restores the cursor on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '変更データをクリア
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                Case MDL_F70_001.enmTaisyo.HinBnrCd1, MDL_F70_001.enmTaisyo.HinBnrCd2, MDL_F70_001.enmTaisyo.HinBnrCd3
                    MDL_F70_Main.m_ChgList_HinBnr.Clear()
                Case Else
                    MDL_F70_Main.m_ChgList.Clear()
            End Select

            '変更日時を取得
            MDL_F70_Main.m_chgTime = FK01.gcnnMain.GetSvrTime(False)
            If MDL_F70_Main.m_chgTime = "" Then
                stMsg = "サーバの日時取得に失敗しました。"
                Exit Try
            End If

            ' Hand input produces a one-entry list. Level 1 passes no parents, level 2 passes one,
            ' and level 3 passes two; other targets use the plain ChgInfo list.
            If radConvHandInput.Checked Then
                Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                    Case MDL_F70_001.enmTaisyo.HinBnrCd1
                        Dim chgTmp As MDL_F70_001.ChgInfo_HinBnr
                        chgTmp.Initialize(txtOldCd.Text, txtNewCd.Text, "", "")
                        MDL_F70_Main.m_ChgList_HinBnr.Add(chgTmp)
                    Case MDL_F70_001.enmTaisyo.HinBnrCd2
                        Dim chgTmp As MDL_F70_001.ChgInfo_HinBnr
                        chgTmp.Initialize(txtOldCd.Text, txtNewCd.Text, Trim(txtHinBnrCd1.Text), "")
                        MDL_F70_Main.m_ChgList_HinBnr.Add(chgTmp)
                    Case MDL_F70_001.enmTaisyo.HinBnrCd3
                        Dim chgTmp As MDL_F70_001.ChgInfo_HinBnr
                        chgTmp.Initialize(txtOldCd.Text, txtNewCd.Text, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text))
                        MDL_F70_Main.m_ChgList_HinBnr.Add(chgTmp)
                    Case Else
                        Dim chgTmp As MDL_F70_001.ChgInfo
                        chgTmp.Initialize(txtOldCd.Text, txtNewCd.Text)
                        MDL_F70_Main.m_ChgList.Add(chgTmp)
                End Select
            Else
                '変更元データを読み込む
                Dim frmFile As New OpenFileDialog
                frmFile.Title = "ファイルを指定してください"
                '最後に開いたフォルダでなく、デスクトップをInitialDirectoryにする
                frmFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
                frmFile.Filter = "Tab区切りファイル(*.txt;*.csv)|*.txt;*.csv"

                If frmFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Try
                End If

                ' The progress form is held in MDL_F70_Main so Finally can close it from any exit,
                ' including a failed read.
                MDL_F70_Main.m_frmSyori = New FRM_COM09_001(Me,
                                                    True, New String() {"ファイル読み込み中"})
                MDL_F70_Main.m_frmSyori.ShowProgress(0, 0, 1) '最大値は仮
                Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                    Case MDL_F70_001.enmTaisyo.HinBnrCd1
                        ' Each hierarchy level has its own reader matching the column layouts
                        ' shown in Label5–Label8. chkSkipFirst tells the reader whether to skip
                        ' the first line. A negative result leaves the reader's message in stMsg.
                        iRit = MDL_F70_001.ReadFile_HinBnr(frmFile.FileName, chkSkipFirst.Checked, stMsg)
                        If iRit < 0 Then
                            Exit Try
                        End If
                    Case MDL_F70_001.enmTaisyo.HinBnrCd2
                        iRit = MDL_F70_001.ReadFile_HinBnr2(frmFile.FileName, chkSkipFirst.Checked, stMsg)
                        If iRit < 0 Then
                            Exit Try
                        End If
                    Case MDL_F70_001.enmTaisyo.HinBnrCd3
                        iRit = MDL_F70_001.ReadFile_HinBnr3(frmFile.FileName, chkSkipFirst.Checked, stMsg)
                        If iRit < 0 Then
                            Exit Try
                        End If
                    Case Else
                        iRit = MDL_F70_001.ReadFile(frmFile.FileName, chkSkipFirst.Checked, stMsg)
                        If iRit < 0 Then
                            Exit Try
                        End If
                End Select
                MDL_F70_Main.m_frmSyori.CountUp(0) 'ここの数字は無意味。最後に完了させるためのもの
                ' DoEvents lets a Cancel pressed during reading be processed before CancelClicked
                ' is checked.
                System.Windows.Forms.Application.DoEvents()
                If MDL_F70_Main.m_frmSyori.CancelClicked Then
                    stMsg = "処理を中止しました。"
                    Exit Try
                End If
                FK01.FK01_FncToTopGamen(Me.Handle, stMsg)
                MDL_F70_Main.m_frmSyori.Close()
                MDL_F70_Main.m_frmSyori = Nothing
            End If

            'エラーになった行が無いかチェック
            iRit = MDL_F70_001.ChangeErrCheck(CType(cboTaisyo.SelectedItem.Tag, Integer), stMsg)
            If iRit < 0 Then
                Exit Try
            End If

            '値の変更
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                stMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            inTrnCnt = True
            MDL_F70_Main.m_frmSyori = New FRM_COM09_001(Me,
                                                True, New String() {"更新中"})

            '処理対象を更新
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                Case MDL_F70_001.enmTaisyo.HinBnrCd1, MDL_F70_001.enmTaisyo.HinBnrCd2, MDL_F70_001.enmTaisyo.HinBnrCd3
                    ' The progress maximum is the entry count of whichever change list this target
                    ' filled.
                    MDL_F70_Main.m_frmSyori.ShowProgress(0, 0, MDL_F70_Main.m_ChgList_HinBnr.Count)
                Case Else
                    MDL_F70_Main.m_frmSyori.ShowProgress(0, 0, MDL_F70_Main.m_ChgList.Count)
            End Select
            ' Each of the 16 tags added in InitControl has a routine here. The three hierarchy
            ' levels share ChangeHinBnrCd and are told the level as "1", "2" or "3".
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                Case MDL_F70_001.enmTaisyo.TokskCd
                    iRit = MDL_F70_001.ChangeTokskCd(stMsg)
                Case MDL_F70_001.enmTaisyo.SirskCd
                    iRit = MDL_F70_001.ChangeSirskCd(stMsg)
                Case MDL_F70_001.enmTaisyo.HinCd
                    iRit = MDL_F70_001.ChangeHinCd(stMsg)
                Case MDL_F70_001.enmTaisyo.NounyuCd
                    iRit = MDL_F70_001.ChangeNounyuCd(stMsg)
                Case MDL_F70_001.enmTaisyo.ChokusoCd
                    iRit = MDL_F70_001.ChangeChokusoCd(stMsg)
                Case MDL_F70_001.enmTaisyo.SoukoCd
                    iRit = MDL_F70_001.ChangeSoukoCd(stMsg)
                Case MDL_F70_001.enmTaisyo.JigyouCd
                    iRit = MDL_F70_001.ChangeJigyouCd(stMsg)
                Case MDL_F70_001.enmTaisyo.BukaCd
                    iRit = MDL_F70_001.ChangeBukaCd(stMsg)
                Case MDL_F70_001.enmTaisyo.TanCd
                    iRit = MDL_F70_001.ChangeTanCd(stMsg)
                Case MDL_F70_001.enmTaisyo.KozaCd
                    iRit = MDL_F70_001.ChangeKozaCd(stMsg)

                Case MDL_F70_001.enmTaisyo.TokskBnrCd
                    iRit = MDL_F70_001.ChangeTokskBnrCd(stMsg)
                Case MDL_F70_001.enmTaisyo.SirskBnrCd
                    iRit = MDL_F70_001.ChangeSirskBnrCd(stMsg)
                Case MDL_F70_001.enmTaisyo.HinBnrCd1
                    iRit = MDL_F70_001.ChangeHinBnrCd("1", stMsg)
                Case MDL_F70_001.enmTaisyo.HinBnrCd2
                    iRit = MDL_F70_001.ChangeHinBnrCd("2", stMsg)
                Case MDL_F70_001.enmTaisyo.HinBnrCd3
                    iRit = MDL_F70_001.ChangeHinBnrCd("3", stMsg)
                Case MDL_F70_001.enmTaisyo.TikuCd
                    iRit = MDL_F70_001.ChangeTikuCd(stMsg)

            End Select
            If iRit < 0 Then
                Exit Try
            End If

            '更新確定
            FK01.gcnnMain.Commit()
            inTrnCnt = False
            FK01.FK01_FncToTopGamen(Me.Handle, stMsg)
            MDL_F70_Main.m_frmSyori.Close()
            MDL_F70_Main.m_frmSyori = Nothing

            MessageBox.Show("変更しました", "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            stMsg = ex.Message & vbCrLf & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If stMsg <> "" And inTrnCnt Then
                FK01.gcnnMain.RollBack()
                inTrnCnt = False
            End If

            ' Errors while closing the progress form are swallowed so the form below is always
            ' re-enabled and any message still shown.
            Try
                If MDL_F70_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_F70_Main.m_frmSyori.Close()
                    MDL_F70_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F6–F9 do nothing here, and SubChangeMode never enables those buttons.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()
        ' Opens the change history form modally.
        Dim frmSinki As FRM_F70_002 = Nothing
        Dim stMsg As String = ""

        Try
            FK01.FK01_WriteOpeLog("履歴", "コード変更履歴の表示")

            'New
            frmSinki = New FRM_F70_002

            '対象
            frmSinki.cboTaisyo.Items.Clear()
            ' The history combo gets a blank first entry, then the same target texts in the same
            ' order but without Tags. Index i here therefore corresponds to index i+1 there.
            frmSinki.cboTaisyo.Items.Add("")
            For i As Integer = 0 To cboTaisyo.Items.Count - 1
                frmSinki.cboTaisyo.Items.Add(cboTaisyo.Items.Item(i).Text)
            Next
            frmSinki.cboTaisyo.SelectedIndex = 0

            'ShowDialog
            frmSinki.ShowDialog()

            'Dispose
            frmSinki.Dispose()
            ' Cleared after a normal Dispose so Finally does not dispose again. On an exception
            ' Finally disposes it and ignores any error.
            frmSinki = Nothing

        Catch ex As Exception
            stMsg = ex.Message & vbCrLf & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If frmSinki IsNot Nothing Then
                Try
                    frmSinki.Dispose()
                Catch ex As Exception

                End Try
                frmSinki = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11 stays out of use in every mode set by SubChangeMode.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Switching to file import hides both code panels and clears the entered codes and names.
    ''' txtNewCd is left as is. Skipping the first row only matters for files, so chkSkipFirst is
    ''' enabled only here.
    ''' </summary>
    Private Sub rdoConvImport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radConvImport.CheckedChanged
        Dim stMsg As String = ""

        Try
            '項目のクリア
            PnlCd.Visible = False
            PnlHinBnr.Visible = False
            txtOldCd.Text = ""
            lblNm1.Text = ""
            lblNm2.Text = ""
            txtHinBnrCd1.Text = ""
            txtHinBnrCd2.Text = ""
            lblHinBnrNm1.Text = ""
            lblHinBnrNm2.Text = ""
            chkSkipFirst.Enabled = True

        Catch ex As Exception
            stMsg = ex.Message & vbCrLf & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows both panels whatever the target is. Hyoji, run on a target change, is what hides the
    ''' hierarchy panel for non-hierarchy targets.
    ''' </summary>
    Private Sub rdoConvHandInput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radConvHandInput.CheckedChanged
        Dim stMsg As String = ""

        Try

            PnlCd.Visible = True
            PnlHinBnr.Visible = True
            chkSkipFirst.Enabled = False
        Catch ex As Exception
            stMsg = ex.Message & vbCrLf & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub cboTaisyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaisyo.SelectedIndexChanged
        ' A target change clears the old and new codes and names, but not the hierarchy parent
        ' boxes.
        txtOldCd.Text = ""
        lblNm1.Text = ""
        lblNm2.Text = ""
        txtNewCd.Text = ""
        ' Points the old-code box at the master table for the selected target.
        Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
            Case MDL_F70_001.enmTaisyo.TokskCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            Case MDL_F70_001.enmTaisyo.SirskCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
            Case MDL_F70_001.enmTaisyo.HinCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            Case MDL_F70_001.enmTaisyo.NounyuCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
            Case MDL_F70_001.enmTaisyo.ChokusoCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Chokuso
            Case MDL_F70_001.enmTaisyo.SoukoCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
            Case MDL_F70_001.enmTaisyo.JigyouCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Jigyou
            Case MDL_F70_001.enmTaisyo.BukaCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
            Case MDL_F70_001.enmTaisyo.TanCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            Case MDL_F70_001.enmTaisyo.KozaCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza

            Case MDL_F70_001.enmTaisyo.TokskBnrCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
            Case MDL_F70_001.enmTaisyo.SirskBnrCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr
            Case MDL_F70_001.enmTaisyo.HinBnrCd1
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            Case MDL_F70_001.enmTaisyo.HinBnrCd2
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
            Case MDL_F70_001.enmTaisyo.HinBnrCd3
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3

            Case MDL_F70_001.enmTaisyo.TikuCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        End Select
        ' Copies the old-code box's length, IME mode and format after its master changes, so the
        ' new code is entered in the same shape.
        txtNewCd.MaxLength = txtOldCd.MaxLength
        txtNewCd.ImeMode = txtOldCd.ImeMode
        txtNewCd.Format = txtOldCd.Format
        ' Re-lays out and re-links the panels for the new target.
        SubChangeMode(MyMode.Hyoji)
    End Sub

    Private Sub txtHinBnrCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinBnrCd1.KeyDown
        ' Enter moves focus forward when a code is entered. On an empty box it opens the lookup by
        ' passing a synthetic F4 key to ShowSansyo.
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd1.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd1, True, True, True, True)
            Else
                Dim arg As KeyEventArgs = New KeyEventArgs(Keys.F4)
                txtHinBnrCd1.ShowSansyo(arg)
            End If
        End If
    End Sub
    ''' <summary>
    ''' After a code is picked from the lookup, focus moves to the next control, as it does after
    ''' Enter.
    ''' </summary>
    Private Sub txtHinBnrCd1_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinBnrCd1.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub
    Private Sub txtHinBnrCd2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinBnrCd2.KeyDown
        ' Same Enter behaviour as the level-1 box: move on with a code, or open the lookup when
        ' empty.
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd2.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd2, True, True, True, True)
            Else
                Dim arg As KeyEventArgs = New KeyEventArgs(Keys.F4)
                txtHinBnrCd2.ShowSansyo(arg)
            End If
        End If
    End Sub
    Private Sub txtHinBnrCd2_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinBnrCd2.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

End Class
