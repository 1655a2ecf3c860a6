' Sets up, opens and closes the product master form. The constructor prepares panels, permission
' flags, data objects that share gcnnMain, combo lists, field lengths, labels and the title menu.
' Load restores window size and position from the program's ini file and then opens either the
' list panel or the individual panel. FormClosing asks for confirmation while btnF5 is enabled,
' then writes the current panel and geometry back under the same ini keys that Load reads. The
' constructor, SetMyTitleMenu, TitleMenuItem_Click and Load catch exceptions and show one message
' box built from the error text plus the class and method name.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''一覧の選択行・列をおぼえておく

    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim intRtn As Integer
        ' strErrMsg works as the error flag for the whole constructor: Finally shows a message and
        ' sets DialogResult only when it is not empty.
        Dim strErrMsg As String = ""
        Try

            '   Titleタイトル設定
            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""
            ' No cell editor is active until one is shown, so the current-editor field starts as
            ' Nothing.
            m_curEditor = Nothing

            pnl1.Visible = False
            pnlKobetu.Visible = False


            'アクセス権限取得
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01_Kengen_CanDelete(-1)

            ''ヘッダを前面に持ってくる
            pnlKobetu.SendToBack()
            ' SendToBack moves each panel to the bottom of the z-order, and WinForms lays out
            ' docked controls starting from the back of the z-order. pnlTitle is sent back last,
            ' so if these panels are docked it claims its edge before pnlFoot, pnlSetumei, pnl1
            ' and pnlKobetu. Reordering these calls changes which panel gets the space.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ''画面デザインできないのでパネル内のサイズはココで設定
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' Exit Sub still runs Finally, but strErrMsg is empty here, so no message is shown and
            ' DialogResult is left as it was.
            intRtn = SetSpdDefine()
            If intRtn <> 0 Then
                Exit Sub
            End If

            ' All three data objects are built on the same gcnnMain connection.
            _productData = New CLS_M52_Hin(gcnnMain)
            _taxData = New CLS_M01_Kazei(gcnnMain)
            _productImageData = New CLS_M51_HinBnr(gcnnMain)
            m_hinData = New List(Of CLS_M52_Hin.gtypHin)

            '各選択リストにデータをセット
            MakeSentakuList()
            lblKikakuTitle.Text = gstrKIKAKU_TITLE
            ' Cell (0, 5) of the list's column header gets the same title as lblKikakuTitle, so
            ' the list and the detail panel name the column the same way.
            spdMaster.ActiveSheet.ColumnHeader.Cells(0, 5).Text = gstrKIKAKU_TITLE

            lblHinBnr1Title.Text = gstrHIN_BNR1
            lblHinBnr2Title.Text = gstrHIN_BNR2
            lblHinBnr3Title.Text = gstrHIN_BNR3

            ' All list-side input controls start hidden.
            cboItiranCombo.Visible = False
            cboItiranTaniNm.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False

            '一覧・コンボ
            txtItiranBugyoKmk.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranDaijinKmk.Visible = False
            txtItiranDaijinHjo.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranHinBnr1.Visible = False
            txtItiranHinBnr2.Visible = False
            txtItiranHinBnr3.Visible = False
            ' These MaxLength values cap what a user can type into each detail field.
            txtNm1.MaxLength = 40
            txtNm2.MaxLength = 40
            txtRm.MaxLength = 20
            Account.MaxLength = 40
            txtTaniNm.MaxLength = 4

            YayoiDebitAccount.MaxLength = 24
            YayoiDebitSubsidiary.MaxLength = 24
            DeptDebitAccount.MaxLength = 4
            DeptDebitSubsidiary.MaxLength = 4
            txtDaijinKariKmk.MaxLength = 4
            ExecDebitSubsidiary.MaxLength = 4
            txtBikou.MaxLength = 40
            txtBikou2.MaxLength = 40
            txtBikou3.MaxLength = 40

            YayoiDebitAccount.Format = "Ｍ"
            YayoiDebitSubsidiary.Format = "Ｍ"


            'コンボをセット リストにデータはあるが、コンポに表示できるのはintのみなので、データセットのコードを使う
            FK04_SetCombo_Jigyou(True, strErrMsg, cboItiranJigyou, BusinessCombo)
            ' Each call fills a list-side combo and its matching detail-side combo from the same
            ' master, so both offer the same choices.
            FK04_SetCombo_Tani(True, strErrMsg, cboItiranTaniNm, cboTaniNm)

            ' Each option list is copied into the detail combo it belongs to. These calls run
            ' after MakeSentakuList.
            SetComboItem(m_listKngHsuFl, cboKngHsuFl)
            SetComboItem(m_listKakerituYouhi, cboKakerituYouhi)
            SetComboItem(m_listZaikoYouhi, cboZaikoYouhi)
            SetComboItem(m_listGenkaHou, cboGenkaHou)
            SetComboItem(m_listTanaHou, cboTanaHou)
            SetComboItem(m_listKazeiUri, cboKazeiUricd)
            SetComboItem(m_listKazeiSir, cboKazeiSircd)
            SetComboItem(m_listHinSyu, cboHinSyuCd)
            SetComboItem(m_listHanBnrFl, cboHanBnrFl)
            SetComboItem(m_listTuisekiFl, cboTuisekiFl)

            pnlKobetuBody.Dock = DockStyle.Fill

            ' The list's code box copies its length limit, IME mode and format from txtCd, so a
            ' code typed in the list follows the same input rules as the detail code box.
            txtItiranCd.MaxLength = txtCd.MaxLength
            txtItiranCd.ImeMode = txtCd.ImeMode
            txtItiranCd.Format = txtCd.Format

            ' The full height of the detailed-condition group is stored before
            ' btnJokenSyosai_Click runs on the next steps.
            m_grpSyosaiHeight = grpJokenSyosai.Height

            '検索条件　品番１～３
            lblItiranHinBnr1.Text = gstrHIN_BNR1
            lblItiranHinBnr2.Text = gstrHIN_BNR2
            lblItiranHinBnr3.Text = gstrHIN_BNR3

            ' The click handler is called directly with Nothing for both sender and args, so it
            ' must not depend on either argument.
            btnJokenSyosai_Click(Nothing, Nothing)
            txtFindHinBnrCd1.Text = ""
            txtFindHinBnrCd2.Text = ""
            txtFindHinBnrCd3.Text = ""
            ' Both states of each yes/no search filter start checked.
            chkFindZaikoYou.Checked = True
            chkFindZaikoHi.Checked = True
            chkFindSiyoOn.Checked = True
            chkFindSiyoOff.Checked = True
            chkFindTuisekiFlOn.Checked = True
            chkFindTuisekiFlOff.Checked = True

            ' Without the handy option, the tracking filter's label and panel are hidden; its
            ' check boxes stay checked while hidden.
            If gunyHANDY_OPTION = genmHandyOption.Nasi Then
                '未検品はとりあえずなにもしない
                lblFind_TuisekiFl.Visible = False
                pnlFind_TuisekiFl.Visible = False
            End If

            'コメントは一覧でも複数行で表示
            txtComment.ContentAlignment = System.Drawing.ContentAlignment.TopLeft

            lblHinKbn1.Text = gstrHIN_KBN1
            lblHinKbn2.Text = gstrHIN_KBN2
            lblHinKbn3.Text = gstrHIN_KBN3
            lblHinKbn4.Text = gstrHIN_KBN4
            lblHinKbn5.Text = gstrHIN_KBN5

            ' A blank or whitespace-only setting falls back to the fixed placeholder text, so no
            ' classification label is ever shown empty.
            If Trim(lblHinKbn1.Text) = "" Then lblHinKbn1.Text = "名称未設定"
            If Trim(lblHinKbn2.Text) = "" Then lblHinKbn2.Text = "名称未設定"
            If Trim(lblHinKbn3.Text) = "" Then lblHinKbn3.Text = "名称未設定"
            If Trim(lblHinKbn4.Text) = "" Then lblHinKbn4.Text = "名称未設定"
            If Trim(lblHinKbn5.Text) = "" Then lblHinKbn5.Text = "名称未設定"

            '在庫単価の最大値、最小値の計算
            SetMaxMinValueKeta()

            '   初期表示
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' The list's business combo is preset to the login business only when the setting
                ' says so.
                FK04_GetComboSelectIndex(cboItiranJigyou, gstrInpJigyou, True, 0, 0)
            End If


            Dim lstHinBnr As New List(Of gtypBnr)
            m_DefaultHinBnrCd1 = ""
            ' A return of 0 takes the code of the first row as the default, which assumes the list
            ' has at least one entry. A positive return leaves the default empty. A negative
            ' return ends the constructor without filling the remaining items or building the
            ' title menu.
            intRtn = _productImageData.GetHinBnr("1", lstHinBnr, "", "", strErrMsg)
            If intRtn = 0 Then
                m_DefaultHinBnrCd1 = lstHinBnr(0).CD
            ElseIf intRtn < 0 Then
                Exit Sub
            End If


            ' lblSetumei is set to fill its panel.
            lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True
            SetMyTitleMenu()


        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            ' StackTrace(0) is created inside this method, so frame 0 is the constructor itself.
            ' The message therefore ends with this form's type name and the constructor's method
            ' name.
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + objStackTrace.GetFrame(0).GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets a caller of ShowDialog detect that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    Private Sub SetMyTitleMenu()
        Dim strErrMsg As String = ""
        Try
            '共通項目
            FK01_SetTitleMenu(Me.titleMenu)

            '個別項目
            Dim menuSonota As New ToolStripMenuItem
            menuSonota.Text = "その他(&O)"
            ' The "その他" menu is added after the common items placed by FK01_SetTitleMenu.
            titleMenu.Items.Add(menuSonota)

            Dim menuSyoki As New ToolStripMenuItem
            menuSyoki.Text = "初期値設定(&D)"
            menuSonota.DropDownItems.Add(menuSyoki)

            Dim menuSetumeiIti As New ToolStripMenuItem
            menuSetumeiIti.Text = "一覧表示項目設定(&I)"
            menuSonota.DropDownItems.Add(menuSetumeiIti)

            'titleMenuにイベント追加
            For i As Integer = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler DirectCast(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    Dim midasiMenu = DirectCast(titleMenu.Items(i), ToolStripMenuItem)
                    For c As Integer = 0 To midasiMenu.DropDownItems.Count - 1
                        AddHandler midasiMenu.DropDownItems(c).Click, AddressOf TitleMenuItem_Click
                    Next

                End If
            Next

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + objStackTrace.GetFrame(0).GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub TitleMenuItem_Click(sender As Object, e As System.EventArgs)
        Dim strErrMsg As String = ""
        Try
            Dim menu = DirectCast(sender, ToolStripMenuItem)

            ' A non-null Tag marks a common item, and the Tag is passed as-is to FK01_OpenPg. The
            ' one-second sleep runs on the UI thread, so the wait cursor stays visible during that
            ' time.
            If menu.Tag IsNot Nothing Then
                '共通項目

                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(menu.Tag)
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

            Else
                '個別項目

                Select Case menu.Text
                    ' Individual items are matched by their displayed text, including the "&"
                    ' accelerator, so these strings must exactly match the text set in
                    ' SetMyTitleMenu. The top-level "その他" item has no Tag and no matching case, so
                    ' clicking it does nothing.
                    Case "初期値設定(&D)"

                        Dim optSyoki As New FRM_M52_006
                        Dim rtn As DialogResult
                        rtn = optSyoki.ShowDialog(Me)
                        optSyoki.Dispose()
                        ' OK and any other result both end this case with no further action here.
                        If rtn = Windows.Forms.DialogResult.OK Then
                        Else
                            Exit Sub
                        End If

                    Case "一覧表示項目設定(&I)"
                        Dim optItiran As New FRM_M52_ItiranCol

                        ' The column-selection settings are read from file only when they have not
                        ' been loaded yet.
                        If m_itiranColSelect Is Nothing Then
                            ReadSetteiFile()
                        End If

                        Dim rtn As DialogResult
                        rtn = optItiran.ShowDialog(Me)
                        optItiran.Dispose()
                        If rtn = Windows.Forms.DialogResult.OK Then
                            ' After OK, the selection is saved first and then applied to the
                            ' list's columns.
                            WriteSetteiFile()
                            SetColumnHyoji_Itiran()
                        End If
                End Select

            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + objStackTrace.GetFrame(0).GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub ProductMasterForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strWk As String = ""
        Try

            'アクティブPG更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' If updating the active program fails, Load stops before shortcuts, window state
                ' or the starting panel are set.
                Exit Sub
            End If

            ''↓このショートカットは一覧・個別の入力項目を対象外にする
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranCd", "txtItiranDate", "txtItiranKm", "txtItiranMstCd", "txtItiranNum", "txtItiranStr", "cboItiranCombo", "cboItiranTaniNm", "txtItiranMultiLine", "txtCd", "txtZaikoTnkNuki", "txtItiranBugyoKmk", "txtItiranBugyoHjo", "txtItiranDaijinKmk", "txtItiranDaijinHjo", "txtItiranYayoiHjo", "txtItiranHinBnr1", "txtItiranHinBnr2", "txtItiranHinBnr3"}, True)

            ''画面項目：画面表示条件復元
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 _
                And strWk <> "" Then
                ' The ini value is stored by FormClosing as the enum's integer value. CStr on an
                ' enum gives its number as text, so Maximized is compared as "2".
                If strWk = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    'ウィンドウ状態を復元する
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                ElseIf strWk = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    '最小化は無視（最小化のままにしといてもなんなので）

                Else
                    '↑Maximum以外なので通常の大きさに戻っている状態

                    ''ウィンドウの大きさを復元する
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 _
                        And strWk <> "" Then
                        ' Size and position are restored only when the saved state is neither
                        ' Maximized nor Minimized. Each key is read on its own, and text that is
                        ' not a number makes CInt throw, which is caught and reported.
                        Me.Width = CInt(strWk)
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If


            ''Param指定があればそっちを優先
            If gstrAddParam.Length > 2 Then

                ' A length greater than 2 means at least three parameters were passed, and the
                ' third one is used as the code to open. This takes priority over the saved start
                ' panel.
                If ShowKobetuPanel(gstrAddParam(2)) < 0 Then
                    Exit Sub
                End If
            ElseIf Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strWk) = 0 _
               And strWk <> "" AndAlso strWk = CStr(enmTaisyo.Itiran) Then
                ' The list panel opens only if the saved SyokiGamen value equals the list enum's
                ' number. A missing key, a read failure or any other value falls through to the
                ' individual panel with an empty code, and that call's return value is ignored.
                If ShowItiranPanel() < 0 Then
                    Exit Sub
                End If
            Else
                '初期値が設定されていない場合は個別
                ShowKobetuPanel("")
            End If


        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + objStackTrace.GetFrame(0).GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Private Sub ProductMasterForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim rtn As DialogResult

        'データを変更していたらきく
        'データを変更していない場合は聞かない
        If btnF5.Enabled Then
            '終了しますか？
            rtn = MessageBox.Show("終了してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' btnF5.Enabled is used as the "data changed" signal. The default button is No, so
            ' pressing Enter keeps the form open.
            If rtn = Windows.Forms.DialogResult.No Then
                '終了しない
                e.Cancel = True

                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        ' After a cancel, focus goes back to where the user was. In the list, the
                        ' editor reopens at the remembered cell, or at row 0, column 3 when no row
                        ' is selected. In the detail panel, focus goes to txtNm1.
                        If m_curRow < 0 Then
                            '選択されていなかったら１行目
                            ShowEditor(0, 3)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If

                    Case enmTaisyo.Detail
                        ActiveControl = txtNm1

                End Select

                ' Returning here skips the log entry and all ini writes, so a cancelled close
                ' saves nothing.
                Exit Sub
            End If
        End If

        ' An operation-log entry is written once the close is confirmed or no changes are pending.
        FK01_WriteOpeLog("終了", "")

        '終了するときは初期表示を記録
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CInt(m_curTaisyo))

        'また、終了する場合は最後の状況を書き込んでおく
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        ' Size and position are saved even when the window is maximized, but Load reads them back
        ' only when the saved state is Normal.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' The column-selection settings are also saved on every close that is not cancelled.
        WriteSetteiFile()

    End Sub

    Private Sub ProductMasterForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a custom control's drop-down is open, every key is left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If
        ' No shortcut handling runs while the form is disabled.
        If Me.Enabled = True Then
            'キーイベント
            Select Case e.KeyCode
                Case Keys.F1
                    ' F1 triggers the display button only in list mode. In the detail panel, the
                    ' key is not marked as handled here.
                    If m_curTaisyo = enmTaisyo.Itiran Then
                        'F1:一覧選択時
                        e.Handled = True
                        btnHyoji_Click(Nothing, Nothing)
                    End If

                Case Keys.Enter
                    'Enterはラジオのときだけ次のコントロールに移動
                    Select Case Me.ActiveControl.Name
                        ' For these radio buttons, Enter moves forward to the next tab-stop
                        ' control, searching nested containers and wrapping at the end.
                        Case "radSearchCd", "radSearchNm", "radSearchKm", "InUseOnRadio", "radSiyoOff"
                            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                            e.Handled = True
                        ' Enter on the last detail field wraps focus back to the first name field,
                        ' txtNm1.
                        Case "txtZaikoTnkNuki"
                            '最後の項目から先頭の項目に戻る
                            e.Handled = True

                            Me.ActiveControl = txtNm1
                    End Select

            End Select
        End If
    End Sub
End Class
