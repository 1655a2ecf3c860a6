Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports MiteRio.FK04
Imports System.ComponentModel

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "コントロール"
#End Region

#Region "定数・変数"
    '共通----------------------------------------------------------------------

    '他工程遷移--------------------------------------------------------------------

    '他モジュール参照

    '確定等

    '入力中フォームのヘッダ部高さ(入力制限確認画面=非表示時の縮めたHeight)


#End Region

#Region "フォーム・コントロールのイベント定義(画面操作商品)"

    '画面EnabledがTrue/False切替時
    Private Sub FRM_D11_001_EnabledChanged(sender As Object, e As System.EventArgs) Handles Me.EnabledChanged
        ' While the form is disabled, a wait cursor and the progress animation are shown. Enabling
        ' the form again removes both.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub


    '画面クロ－ジング処理
    Private Sub FRM_D11_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only Edit_2 and Delete_2 ask for confirmation, and only while btnF5 is enabled.
        ' Answering anything but Yes keeps the form open and skips all saving below.
        Select Case Me.m_Mode
            Case MyMode.Edit_2, MyMode.Delete_2
                If btnF5.Enabled Then
                    ' 保存せずに終了前の確認をする
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", _
                                       Me.C_GAMEN_NAME, _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then

                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select
        ' An exception in any step ends the remaining steps without stopping the close. A failure
        ' part-way leaves the later settings unwritten.
        Try
            'KK画面で同時に呼び出される伝票参照を終了する
            'スレッド終了
            FK01.FK01_WriteOpeLog("終了", "")
            ' The slip, order and order-name lookups are ended here so they do not outlive this
            ' screen.
            FK03Uri.EndSansyo() '売上伝票 （終了が早すぎるか）
            FK03Jyu.EndSansyo() '受注検索
            FK03JyuMei.EndSansyo() '受注名称検索（終了が早すぎるか）
            ' The state, position and size are stored per form name (Me.Name) in the program's ini
            ' file.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Left)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Top)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Width)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Height)
            If m_saveSpdWidth Then
                ' The widths are joined with a comma after every column. For example, three
                ' columns of 50, 80 and 120 give "50,80,120,". Code that reads this value must
                ' accept the trailing empty item.
                Dim wColWidth As String = ""
                For lngStsCol As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    wColWidth &= spd1.ActiveSheet.Columns(lngStsCol).Width & ","
                Next
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", wColWidth)
            End If

            ' Zero means no handle was stored. Only a nonzero handle is converted to IntPtr and
            ' passed on.
            If m_Yobidasimoto_Handle <> 0 Then
                Dim wErrMsg As String = ""
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, System.IntPtr), wErrMsg)
            End If

        Catch ex As System.Exception
        End Try
    End Sub

#End Region

#Region " フォーム・コントロールのイベント定義(画面操作受注[ヘッダ部])"

    ''' <summary>
    ''' [データ抽出]の得意先<F8>ダブルクリック処理
    ''' </summary>
    Private Sub txtTokskCd_DoubleClick(sender As System.Object, e As System.EventArgs) Handles txtTokskCd.DoubleClick
        ' M32 is started only when the customer master permission allows use. NoWait means this
        ' screen keeps running while M32 is open.
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
            Me.KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, Me.txtTokskCd.Text.Trim) 'M32
        End If
    End Sub

    ''' <summary>
    ''' コントロールのDorpDownが開く時のイベントで画面種別ごとにF4イベントをコールする
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles _
        txtDenNo.DropDownOpening, txtJyuNo.DropDownOpening, _
        txtTokskCd.DropDownOpening, txtTanCd.DropDownOpening, txtNounyuCd.DropDownOpening, _
        txtTikuCd.DropDownOpening, txtTekiCd.DropDownOpening, txtZeiSum.DropDownOpening
        ' Cancelling stops the control's own drop-down from opening. The drop-down button runs the
        ' same lookup as F4 instead, through the field's KeyDown handler.
        e.Cancel = True

        ' This is a made-up F4 key event. Each KeyDown handler branches on KeyCode, so passing F4
        ' runs its lookup branch, the same as pressing F4.
        Dim wEv As New KeyEventArgs(Keys.F4)
        '確認してからF4イベントをコールする
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name
                Call txtDenNo_KeyDown(sender, wEv)
            Case txtJyuNo.Name
                Call txtJyuNo_KeyDown(sender, wEv)
            Case txtTokskCd.Name
                Call txtTokskCd_KeyDown(sender, wEv)
            Case txtTanCd.Name
                Call txtTanCd_KeyDown(sender, wEv)
            Case txtNounyuCd.Name
                Call txtNounyuCd_KeyDown(sender, wEv)
            Case txtTikuCd.Name
                Call txtTikuCd_KeyDown(sender, wEv)
            Case txtTekiCd.Name
                Call txtTekiCd_KeyDown(sender, wEv)
            Case txtZeiSum.Name
                Call txtZeiSum_KeyDown(sender, wEv)
        End Select
    End Sub

    ''' <summary>
    ''' フォーカス取得時に説明を表示し、日付は月の位置を選択する
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As System.Object, e As System.EventArgs) Handles _
    txtDenNo.GotFocus, txtDenYmd.GotFocus, txtSimeYmd.GotFocus, _
    txtTokskCd.GotFocus, txtNounyuCd.GotFocus, txtNounyuNm1.GotFocus, txtNounyuNm2.GotFocus, txtTanCd.GotFocus, _
    txtAdr1.GotFocus, txtAdr2.GotFocus, txtPostNo.GotFocus, _
    txtTelNo.GotFocus, txtTokskTno.GotFocus, txtTekiCd.GotFocus, txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, btnMemo.GotFocus, _
    txtZeiSum.GotFocus, _
    txtKenmei.GotFocus, chkKeijoFl.GotFocus, txtJyuNo.GotFocus, pnlGenkakeFl.Enter, cboTaxProcFl.GotFocus, cboHenkKbn.GotFocus, cboHaitKbn.GotFocus, _
    txtKikan.GotFocus, txtEndYmd.GotFocus, txtHaitYmd.GotFocus, txtStartYmd.GotFocus, txtTikuCd.GotFocus, txtHenkTime.GotFocus, txtHaitTime.GotFocus, txtSiyoNittei.GotFocus, cboSimeType.GotFocus, txtHaitJoken.GotFocus, txtHenkJoken.GotFocus, txtKaisyuYmd.GotFocus, cboGotantou.GotFocus, _
    txtTokskNm2.GotFocus, txtTokskNm1.GotFocus, txtTorihikiHou.GotFocus, cboMokuteki.GotFocus, cboSiharai.GotFocus, txtKikanEndYmd.GotFocus, chkSokuden_Nouhin.GotFocus, _
    btnF5.GotFocus, btnF6.GotFocus, _
    btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus


        ShowSetumei(CType(sender, Control).Name, -1, -1)

        Select Case TypeName(sender)
            Case "Ctl_GcColorDate"
                Dim tempGcColorDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)

                ' フォーカスを受け取った時には年の後のスラッシュ以降(月のカーソル位置)から
                If Not IsNothing(tempGcColorDate.Value) Then
                    tempGcColorDate.SelectionStart = 4
                    tempGcColorDate.SelectionLength = 2
                End If
                tempGcColorDate = Nothing

        End Select

    End Sub

    ''' <summary>
    ''' ヘッダ部にフォーカスが入った時、縮めた高さを元に戻す
    ''' </summary>
    Private Sub hdCtl_GotFocus(sender As System.Object, e As System.EventArgs) Handles grpHd.Enter
        ' A height of 0 marks a collapsed header. It is restored to the stored height only while
        ' the group is visible.
        If Me.grpHd.Visible AndAlso Me.grpHd.Height = 0 Then
            Me.grpHd.Height = Me.m_grpHdHeight
        End If
    End Sub

    ''' <summary>
    '''  各コントロール(GcColorTbox/GcColorNum/GcColorCombo)の値が変わった場合、【更新】ボタンをEnableにする。
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As System.EventArgs) Handles _
    txtDenNo.ModifiedChanged, txtDenYmd.ModifiedChanged, txtSimeYmd.ModifiedChanged, _
    txtTokskCd.ModifiedChanged, txtNounyuCd.ModifiedChanged, txtNounyuNm1.ModifiedChanged, txtNounyuNm2.ModifiedChanged, txtTanCd.ModifiedChanged, _
    txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtPostNo.ModifiedChanged, _
    txtTelNo.ModifiedChanged, txtTokskTno.ModifiedChanged, txtTekiCd.ModifiedChanged, txtTekiNm1.ModifiedChanged, txtTekiNm2.ModifiedChanged, _
    txtZeiSum.ModifiedChanged, _
    txtKenmei.ModifiedChanged, txtJyuNo.ModifiedChanged, cboTaxProcFl.ModifiedChanged, cboHenkKbn.ModifiedChanged, cboHaitKbn.ModifiedChanged, _
    txtKikan.ModifiedChanged, txtEndYmd.ModifiedChanged, txtHaitYmd.ModifiedChanged, txtStartYmd.ModifiedChanged, txtTikuCd.ModifiedChanged, txtHenkTime.ModifiedChanged, txtHaitTime.ModifiedChanged, txtSiyoNittei.ModifiedChanged, cboSimeType.ModifiedChanged, txtHaitJoken.ModifiedChanged, txtHenkJoken.ModifiedChanged, txtKaisyuYmd.ModifiedChanged, cboGotantou.ModifiedChanged, _
    txtTokskNm2.ModifiedChanged, txtTokskNm1.ModifiedChanged, txtTorihikiHou.ModifiedChanged, cboMokuteki.ModifiedChanged, cboSiharai.ModifiedChanged, txtKikanEndYmd.ModifiedChanged
        ' isModify stays False for any type name not listed. TypeName gives the exact runtime
        ' class name, so a subclass of a listed control will not match.
        Dim isModify As Boolean = False

        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                isModify = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                isModify = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                isModify = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorDate_NoFormat"
                isModify = CType(sender, Ctl_GcColorDate_NoFormat).Modified
            Case "Ctl_GcColorCombo"
                isModify = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                isModify = CType(sender, Ctl_GcCdBox).Modified
        End Select

        ' This handler only ever enables the update button. Nothing here disables it again.
        If isModify Then
            Me.ChangeKosinBtnStateToCanUse()
        End If
    End Sub

    ''' <summary>
    ''' ヘッダー(txtの時点)でのKey制御
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles _
    txtDenYmd.KeyDown, txtSimeYmd.KeyDown, txtNounyuNm1.KeyDown, txtNounyuNm2.KeyDown, txtAdr1.KeyDown, txtAdr2.KeyDown, txtPostNo.KeyDown, _
    txtTelNo.KeyDown, txtTokskTno.KeyDown, txtTekiNm1.KeyDown, txtTekiNm2.KeyDown, btnMemo.KeyDown, _
    txtZeiSum.KeyDown, _
    txtKaisyuYmd.KeyDown, txtKenmei.KeyDown, chkKeijoFl.KeyDown, _
    radGenkakeFl_Cash.KeyDown, radGenkakeFl_Kake.KeyDown, cboHenkKbn.KeyDown, cboHaitKbn.KeyDown, _
   txtKikan.KeyDown, txtEndYmd.KeyDown, txtHaitYmd.KeyDown, txtStartYmd.KeyDown, txtHenkTime.KeyDown, txtHaitTime.KeyDown, txtSiyoNittei.KeyDown, txtHaitJoken.KeyDown, txtHenkJoken.KeyDown, cboGotantou.KeyDown, _
   txtTokskNm2.KeyDown, txtTokskNm1.KeyDown, txtTorihikiHou.KeyDown, cboMokuteki.KeyDown, cboSiharai.KeyDown, txtKikanEndYmd.KeyDown, chkSokuden_Nouhin.KeyDown


        ' While a drop-down is open, Enter must choose the item there rather than move focus.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            '扱えるコントロールかつドロップダウンが開いている時は処理しない
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Not e.Shift makes Shift+Enter move to the previous control and plain Enter to
                ' the next.
                Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select
    End Sub

    ''' <summary>
    ''' 全角スペース入力可否制御 「KeyDown」
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtJyuNo.KeyPress, _
        txtTokskCd.KeyPress, txtTanCd.KeyPress, txtNounyuCd.KeyPress, _
        txtTikuCd.KeyPress, txtTekiCd.KeyPress, txtZeiSum.KeyPress

        ' A full-width space is swallowed before it reaches the text. It is replayed as Space to
        ' the field's KeyDown handler, which opens the lookup just as F4 does.
        If e.KeyChar = "　" Then
            e.Handled = True

            Dim wEv As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtJyuNo.Name
                    Call Me.txtJyuNo_KeyDown(sender, wEv)
                Case txtTokskCd.Name
                    Call Me.txtTokskCd_KeyDown(sender, wEv)
                Case txtTanCd.Name
                    Call Me.txtTanCd_KeyDown(sender, wEv)
                Case txtNounyuCd.Name
                    Call Me.txtNounyuCd_KeyDown(sender, wEv)
                Case txtTikuCd.Name
                    Call Me.txtTikuCd_KeyDown(sender, wEv)
                Case txtTekiCd.Name
                    Call Me.txtTekiCd_KeyDown(sender, wEv)
                Case txtZeiSum.Name
                    Call Me.txtZeiSum_KeyDown(sender, wEv)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' 文字列の空白を削除
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles _
    txtNounyuNm1.Validating, txtNounyuNm2.Validating, txtAdr1.Validating, txtAdr2.Validating, txtPostNo.Validating, _
    txtTelNo.Validating, txtTokskTno.Validating, txtTekiNm1.Validating, txtTekiNm2.Validating, _
    txtKenmei.Validating, txtKikan.Validating, txtTorihikiHou.Validating

        Dim tempTBox As GrapeCity.Win.Editors.GcTextBox
        tempTBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)

        ' Leading and trailing spaces are removed when focus leaves, so they are never kept in
        ' these fields.
        tempTBox.Text = tempTBox.Text.Trim()
    End Sub



    ''' <summary>
    ''' 空白選択された後にBackSpace(Delete)を押されたら、空白を再選択する
    ''' </summary>
    ''' <param name="sender">Ctl_GcColorCombo</param>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_Hinsyu.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            '扱えるコントロールかつドロップダウンが開いている時は処理しない
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' Delete and Backspace never edit the text here. They only move the selection back
                ' to the first item.
                e.Handled = True

                Dim tempCbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                'Backspace、Deleteキーが押された場合に空に設定
                If tempCbo.Enabled AndAlso _
                   Not tempCbo.ReadOnly AndAlso _
                   tempCbo.SelectedIndex <> 0 Then
                    tempCbo.SelectedIndex = 0
                    ' Modified is set by hand because changing SelectedIndex in code does not
                    ' count as a user edit.
                    tempCbo.Modified = True
                End If
                tempCbo = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' 伝票番号
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 2013/06/05 本番404　F411の同時処理する確定以外の処理で確定する問題にてF4後のイベントに追加（もう一方に帳合内に限る処理が追加されるため)
    ''' </remarks>
    Private Sub txtDenNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown
        Dim wUri As New List(Of FK03Uri.gtypFK03Uri)

        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1
                        e.Handled = True
                        ' Validating runs first with Nothing for e. A typed number is checked and
                        ' filled in before the empty check below, so Validating must never use its
                        ' e argument.
                        Me.txtDenNo_Validating(sender, Nothing)

                        '伝票番号が空の場合は参照画面から選択する
                        If Trim(Me.txtDenNo.Text) = "" Then
                            Dim ret = FK03Uri.ShowSansyo(Me, wUri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                            ' This runs whether or not a slip was chosen, so it happens every time
                            ' the lookup closes.
                            Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                            ' ret = 0 means a slip was chosen, and wUri(0) is taken as that slip.
                            ' Any other value leaves the fields as they are.
                            If ret = 0 Then
                                With wUri(0)
                                    Me.txtDenNo.Text = .DEN_NO
                                    ' Modified is reset after each value set in code. This keeps
                                    ' Validating from searching again and keeps ModifiedChanged
                                    ' from enabling the update button for values that came from
                                    ' the database.
                                    Me.txtDenNo.Modified = False
                                    Me.txtJyuNo.Text = .JYU_NO
                                    Me.txtJyuNo.Modified = False
                                    Me.txtTokskCd.Text = .TOKSK_CD
                                    Me.txtTokskCd.Modified = False
                                    Me.txtTokskNm1.Text = .TOKSK_NM1
                                    Me.txtTokskNm2.Text = .TOKSK_NM2
                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                    'cboBunruiのインデックスにデータなければ空にする処理
                                    FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)
                                End With
                                'データを保存無ければ、伝票のデーターチェンジしないための保存処理
                                With Me.m_Target
                                    .DATA_NO = wUri(0).DATA_NO
                                    .JDATA_NO = wUri(0).JDATA_NO
                                    .GENKAKE_FL = wUri(0).GENKAKE_FL
                                    .TAX_PROC_FL = wUri(0).TAX_PROC_FL
                                    .SIME_TYPE = wUri(0).SIME_TYPE
                                    .MEMO = wUri(0).MEMO
                                End With
                                Me.m_bAutoDenpyoBox = True
                            Else
                                Me.m_bAutoDenpyoBox = False
                            End If
                        End If

                        ' The mode moves on only when a slip number is in place. Edit_1 goes to
                        ' Edit_2 and Delete_1 goes to Delete_2.
                        If Trim(Me.txtDenNo.Text) <> "" Then
                            If m_Mode = MyMode.Edit_1 Then
                                SubModeEdit_2(MyMode.Edit_2)
                            Else
                                SubModeEdit_2(MyMode.Delete_2)
                            End If
                        End If

                    ' In any other mode, Enter in this field only moves focus.
                    Case Else
                        e.Handled = True
                        Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End Select

            Case Keys.F4, Keys.Space
                ' ReadOnlyの時は以下処理をしない
                If txtDenNo.ReadOnly Then
                    Exit Sub
                End If

                e.Handled = True
                Dim ret = FK03Uri.ShowSansyo(Me, wUri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                If ret = 0 Then
                    Me.txtDenNo.Text = wUri(0).DEN_NO
                    Me.txtDenNo.Modified = False

                    'F4画面から使用しているコントロールを取得
                    If Me.m_Mode <> MyMode.Add_2 Then
                        With wUri(0)
                            Me.txtJyuNo.Text = .JYU_NO
                            Me.txtJyuNo.Modified = False
                            Me.txtTokskCd.Text = .TOKSK_CD
                            Me.txtTokskCd.Modified = False
                            Me.txtTokskNm1.Text = .TOKSK_NM1
                            Me.txtTokskNm2.Text = .TOKSK_NM2
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            'cboBunruiのインデックスにデータなければ空にする処理
                            FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)
                        End With
                        'データを保存無ければ、伝票のデーターチェンジしないための保存処理
                        With Me.m_Target
                            .DATA_NO = wUri(0).DATA_NO
                            .JDATA_NO = wUri(0).JDATA_NO
                            .GENKAKE_FL = wUri(0).GENKAKE_FL
                            .TAX_PROC_FL = wUri(0).TAX_PROC_FL
                            .SIME_TYPE = wUri(0).SIME_TYPE
                            .MEMO = wUri(0).MEMO
                        End With
                    End If

                    '結果が正常の場合は値を表示
                    Me.m_bAutoDenpyoBox = True
                    ' The mode moves on only from Edit_1 or Delete_1. In other modes the chosen
                    ' slip only fills the fields.
                    If m_Mode = MyMode.Edit_1 Then
                        SubModeEdit_2(MyMode.Edit_2)

                    ElseIf m_Mode = MyMode.Delete_1 Then
                        Call SubModeEdit_2(MyMode.Delete_2)

                    End If

                Else
                    ' This flag stays False when the lookup is cancelled, so it is True only right
                    ' after a slip has been chosen from the lookup list.
                    Me.m_bAutoDenpyoBox = False
                End If

        End Select
    End Sub

    Private Sub txtDenNo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        Dim wRet As Integer
        Dim wMsg As String = ""
        Dim wUri As New List(Of CLS_D11_Uri.gtypUriHd)

        ' The search runs only when the user has changed the number. Values set in code reset
        ' Modified, so they never trigger it.
        If Me.txtDenNo.Modified Then
            Select Case Me.m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If Me.txtDenNo.Text <> "" Then     '本番470 2013/12/04 番号がない場合の処理はデータクリア処理も見直し
                        'ユニーク取得(入力値が、対象伝票No中に存在するか 返値=0 ,Cut後8桁 
                        With Me.m_clsUri.m_Joken
                            .Initialize()
                            ' From and To are the same value, so only slips with exactly this
                            ' number are returned.
                            .DenNo_Fr = Me.txtDenNo.Text     'データの持ち回りは最後にする
                            .DenNo_To = Me.txtDenNo.Text
                            ' Newest slip date first, then the highest DATA_NO. Index 0 is
                            ' therefore the latest slip when the user is not asked to choose.
                            .OrderBy = "D11.DEN_YMD DESC, D11.DATA_NO DESC"
                        End With
                        wRet = Me.m_clsUri.GetDenpyoLst(wUri, wMsg, True)
                        If wRet = 0 Then
                            Dim selectIdx As Integer = 0 '検索結果のインデックス
                            ' Only when more than one slip shares the number does the user pick
                            ' one. Otherwise selectIdx stays 0.
                            If wUri.Count > 1 Then
                                Call ShowSansyoForDenNo(wUri, selectIdx)
                            End If

                            Dim UriHd_Select = wUri(selectIdx)

                            Me.txtDenNo.Text = UriHd_Select.DEN_NO

                            Me.txtJyuNo.Text = UriHd_Select.JYU_NO
                            Me.txtJyuNo.Modified = False
                            Me.txtTokskCd.Text = UriHd_Select.TOKSK_CD
                            Me.txtTokskCd.Modified = False
                            Me.txtTokskNm1.Text = UriHd_Select.TOKSK_NM1
                            Me.txtTokskNm2.Text = UriHd_Select.TOKSK_NM2
                            SetSelectedIndex_CboTaxProcFl(UriHd_Select.TAX_PROC_FL)
                            'cboBunruiのインデックスにデータなければ空にする処理
                            FK04_GetComboSelectIndex(Me.cboSimeType, UriHd_Select.SIME_TYPE, True, 0, 0)


                            'データを保存無ければ、伝票のデーターチェンジしないための保存処理
                            With Me.m_Target
                                .DATA_NO = wUri(selectIdx).DATA_NO
                                .JDATA_NO = wUri(selectIdx).JDATA_NO
                                .GENKAKE_FL = wUri(selectIdx).GENKAKE_FL
                                .TAX_PROC_FL = wUri(selectIdx).TAX_PROC_FL
                                .SIME_TYPE = wUri(selectIdx).SIME_TYPE
                                .MEMO = wUri(selectIdx).MEMO
                            End With
                        Else
                            'データ抽出後に見つからない場合、データ抽出から再検索実行し、条件変更後、見つからなく再検索がない場合データクリア
                            Me.txtDenNo.Text = ""

                            Me.txtJyuNo.Text = ""
                            Me.txtJyuNo.Modified = False
                            Me.txtTokskCd.Text = ""
                            Me.txtTokskCd.Modified = False
                            Me.txtTokskNm1.Text = ""
                            Me.txtTokskNm2.Text = ""  'GetUriInfoMessageでコードから名を取得するのでクリア
                            ' A cleared header falls back to SeiqSoto tax handling and the first
                            ' closing type, the same defaults as when the field is left empty.
                            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto) '本番531 2013/12/11 2段から内外へ訂正
                            Me.cboSimeType.SelectedIndex = 0

                            Me.m_Target.Initialize()

                            ' A return value of 15 clears the fields without showing a message.
                            ' Every other failure shows wMsg.
                            If wRet <> 15 Then
                                MessageBox.Show(wMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    Else
                        'データ抽出後に見つからない場合、データ抽出から再検索実行し、条件変更後、見つからなく再検索がない場合データクリア
                        Me.txtDenNo.Text = ""

                        Me.txtJyuNo.Text = ""
                        Me.txtJyuNo.Modified = False
                        Me.txtTokskCd.Text = ""
                        Me.txtTokskCd.Modified = False
                        Me.txtTokskNm1.Text = ""
                        Me.txtTokskNm2.Text = ""  'GetUriInfoMessageでコードから名を取得するのでクリア
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto) '本番531 2013/12/11 2段から内外へ訂正
                        Me.cboSimeType.SelectedIndex = 0


                        Me.m_Target.Initialize()

                    End If

                Case Else
                    With Me.txtDenNo
                        .Text = .Text.Trim()
                    End With
            End Select
            ' Modified is reset so the same entry is not searched again on the next Validating.
            Me.txtDenNo.Modified = False
        End If
    End Sub


    ''' <summary>
    ''' <para>受注書番号取得処理</para>
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtJyuNo.KeyDown

        Dim wJyu As New List(Of FK03Jyu.gtypFK03Jyu)
        Select Case e.KeyCode
            Case Keys.Enter
                '首コードがない場合の考慮を行う---------------------------------------------------------------------------------------
                If Me.m_Mode = MyMode.Add_1 Then
                    Me.txtJyuNo_Validating(sender, Nothing)

                    '本番602 2014/01/15 首コードなしで全体を空白にしたい cf.調達(F411)
                    '必須対応（必ず入力は必須・Spaceで オートを使わない）　
                    '　文字列を入力　UPDATEで登録　2行目入力→１行目クリアの問題　日付は任意　2行目txt0値　入力値取得
                    '本番625 2014/02/10 得意先コード必須対応・一覧でEnter時の制御範囲
                    If FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari And Trim(Me.txtJyuNo.Text) = "" Then
                        e.Handled = True
                        'ここで動作し、入力があれば再度通常処理経由
                        Dim ret = FK03Jyu.ShowSansyo(Me, wJyu, _
                                                     FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, _
                                                     False, _
                                                     (FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp)), _
                                                     FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                        ' This runs whether the order lookup returned a selection or was
                        ' cancelled.
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                        If ret = 0 Then
                            'cf.M,Ism データ取得確認**
                            '戻り値を画面に設定
                            With wJyu(0)
                                Me.txtJyuNo.Text = .JYU_NO
                                Me.txtJyuNo.Modified = False
                                Me.txtTokskCd.Text = .TOKSK_CD
                                Me.txtTokskCd.Modified = False
                                Me.txtTokskNm1.Text = .TOKSK_NM1
                                Me.txtTokskNm2.Text = .TOKSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                'cboBunruiのインデックスにデータなければ空にする処理
                                FK04_GetComboSelectIndex(Me.cboSimeType, .SIME_TYPE, True, 0, 0)
                            End With
                            With Me.m_Target
                                .JDATA_NO = wJyu(0).JDATA_NO
                                .GENKAKE_FL = wJyu(0).GENKAKE_FL
                                .TAX_PROC_FL = wJyu(0).TAX_PROC_FL
                                .SIME_TYPE = wJyu(0).SIME_TYPE
                            End With
                        End If
                    End If
                    ' Any non-empty number, typed or chosen, moves the screen to Add_2.
                    If Trim(Me.txtJyuNo.Text) <> "" Then
                        e.Handled = True
                        Call Me.SubModeAdd_2()
                    End If
                End If
                ' Enter moves focus only when nothing above handled it: outside Add_1, or in Add_1
                ' with the field still empty and no number required.
                If e.Handled = False Then
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If
            Case Keys.F4, Keys.Space
                ' ReadOnlyの時は以下処理をしない
                If txtJyuNo.ReadOnly Then
                    Exit Sub
                End If

                e.Handled = True
                Dim ret = FK03Jyu.ShowSansyo(Me, wJyu, _
                                             FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, _
                                             False, _
                                             (FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp)), _
                                             FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                If ret = 0 Then
                    'cf.M,Ism データ取得確認**
                    '戻り値を画面に設定
                    With wJyu(0)
                        Me.txtJyuNo.Text = .JYU_NO
                        Me.txtJyuNo.Modified = False
                        Me.txtTokskCd.Text = .TOKSK_CD
                        Me.txtTokskCd.Modified = False
                        Me.txtTokskNm1.Text = .TOKSK_NM1
                        Me.txtTokskNm2.Text = .TOKSK_NM2
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        'cboBunruiのインデックスにデータなければ空にする処理
                        FK04_GetComboSelectIndex(Me.cboSimeType, .SIME_TYPE, True, 0, 0)
                    End With
                    With Me.m_Target
                        .JDATA_NO = wJyu(0).JDATA_NO
                        .GENKAKE_FL = wJyu(0).GENKAKE_FL
                        .TAX_PROC_FL = wJyu(0).TAX_PROC_FL
                        .SIME_TYPE = wJyu(0).SIME_TYPE
                    End With

                    ' An order chosen through F4 fixes the customer, so the customer code is
                    ' locked against editing.
                    Me.txtTokskCd.ReadOnly = True

                    Call Me.SubModeAdd_2()
                End If

        End Select

    End Sub


    ''' <summary>
    ''' 受注書ナンバー検証処理       '本番509 1030-7 ダブルクリック時前に検索データを表示　本番625 2014/02/10
    ''' </summary>
    ''' <remarks>CCD_東京以外のステムは制御をマスタ管理に変更</remarks>
    Private Sub txtJyuNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtJyuNo.TextChanged

        '本番602 2014/01/15 首コードなしで全体を空白にしたい cf.調達(F411)
        '必須対応（必ず入力は必須・Spaceで オートを使わない）　
        '　文字列を入力　UPDATEで登録　2行目入力→１行目クリアの問題　日付は任意　2行目txt0値　入力値取得
        '本番625 2014/02/10 得意先コード必須対応・DBを見て制御
        If Me.m_Mode = MyMode.Add_1 Then
            ' When an order number is not required, the customer code is locked while an order
            ' number is present and unlocked when it is empty. When it is required, this handler
            ' leaves ReadOnly unchanged.
            If FK01.gunyURI_HISSU_JYUNO <> FKDef.genmKyokaKbn.Ari Then
                If Trim(Me.txtJyuNo.Text) = "" Then
                    '.ReadOnly=Falseで入力制限を解除する
                    Me.txtTokskCd.ReadOnly = False
                Else
                    '.ReadOnly=Trueが,入力制限を意味する(on Validated)
                    Me.txtTokskCd.ReadOnly = True
                End If
            End If
        End If

    End Sub

#End Region

End Class
