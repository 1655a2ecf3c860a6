Imports CASTCommon

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    'フォーム初期処理
    '
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1804")> _
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で、初期化を追加します。
        Dim msg As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""
            Me.m_curEditor = Nothing

            '権限情報取得
            MDL_M42_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            MDL_M42_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M42_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M42_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)
            ' All flags are cleared first so that at most one accounting package is active. An
            ' unmatched setting leaves every package field hidden.
            MDL_M42_Main.m_canUseYayoi = False
            MDL_M42_Main.m_canUseBugyo = False
            MDL_M42_Main.m_canUseBugyo_i = False
            MDL_M42_Main.m_canUseDaijin = False
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                'ユーザー設定、ソフト＝弥生は、弥生補助科目を使う
                MDL_M42_Main.m_canUseYayoi = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo Then
                'ユーザー設定、ソフト＝奉行改（旧）は、部門／取引先を使う
                MDL_M42_Main.m_canUseBugyo = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                '〃　ソフト＝奉行iは、標準管理科目と品目コードを使う
                MDL_M42_Main.m_canUseBugyo_i = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                '〃　ソフト＝大臣は、大臣補助科目を使う
                MDL_M42_Main.m_canUseDaijin = True
            End If

            ' Each SendToBack puts that panel behind all the others, so pnlTitle ends up rearmost.
            ' WinForms lays out docked controls from the rearmost forward, so this order decides
            ' which panel claims its edge first.
            Me.pnlKobetu.SendToBack()
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill

            'スプレッド初期設定
            If SetSpdDefine() <> 0 Then
                ' Returning here leaves msg empty, so the Finally block shows nothing and
                ' DialogResult is not set.
                Return
            End If

            MDL_M42_Main.m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
            MDL_M42_Main.m_clsSirskBnr = New CLS_M41_SirskBnr(FK01.gcnnMain)
            Me.m_sirskData = New List(Of CLS_M42_Sirsk.gtypSirsk)()
            MakeSentakuList()

            '一覧変動グリッド入力コントロールを非表示にする。
            Me.cboItiranCombo.Visible = False
            Me.cboItiranKeisyoNm.Visible = False
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.txtItiranDate.Visible = False
            Me.txtItiranKm.Visible = False
            Me.txtItiranYayoiHjo.Visible = False
            Me.txtItiranBugyoHjo.Visible = False
            Me.txtItiranBugyoTorisk.Visible = False
            Me.txtItiranDaijinHjo.Visible = False

            '入力可能桁数を設定する
            Me.txtNm1.MaxLength = 100
            Me.txtNm2.MaxLength = 100
            Me.txtRm.MaxLength = 20
            Me.txtKm.MaxLength = 100
            Me.txtKeisyoNm.MaxLength = 4
            Me.txtPostNo.MaxLength = 8
            Me.txtAdr1.MaxLength = 100
            Me.txtAdr2.MaxLength = 100
            Me.txtTelno.MaxLength = 15
            Me.txtFaxno.MaxLength = 15
            Me.txtMail.MaxLength = 50
            Me.txtUrl.MaxLength = 50
            Me.txtBikou.MaxLength = 40
            Me.txtBikou2.MaxLength = 40
            Me.txtBikou3.MaxLength = 40
            ' Each list-view editor gets the same limit as its detail-view counterpart.
            Me.txtYayoiHjo.MaxLength = 24
            Me.txtItiranYayoiHjo.MaxLength = 24
            Me.txtDaijinHjo.MaxLength = 4
            Me.txtItiranDaijinHjo.MaxLength = 4
            Me.txtBugyoTorisk.MaxLength = 13
            Me.txtItiranBugyoTorisk.MaxLength = 13
            Me.txtFbBankCd.MaxLength = 4
            Me.txtFbBankNm.MaxLength = 30
            Me.txtFbBankkn.MaxLength = 15
            Me.txtFbSitenCd.MaxLength = 3
            Me.txtFbSitenNm.MaxLength = 30
            Me.txtFbSitenKn.MaxLength = 15
            Me.txtFbKozaNo.MaxLength = 7
            Me.txtFbKozaKn.MaxLength = 30

            Me.txtYayoiHjo.Format = "Ｍ"
            Me.txtItiranYayoiHjo.Format = "Ｍ"

            'コンボボックスセット
            Call FK04.FK04_SetCombo_Jigyou(True, msg, Me.cboItiranJigyou, Me.cboJigyou)
            Call FK04.FK04_SetCombo_Keisyo(True, msg, Me.cboItiranKeisyoNm, Me.cboKeisyoNm)
            Call SetComboItem(MDL_M42_Main.m_listSirskSyubetu, Me.cboSirskSyubetu)
            Call SetComboItem(MDL_M42_Main.m_listTaxProcFl, Me.cboTaxProcFl)
            Call SetComboItem(MDL_M42_Main.m_listGenkakeFl, Me.cboGenkakeFl)
            Call SetComboItem(MDL_M42_Main.m_listTaxHsuFl, Me.cboTaxHsuFl)
            Call SetComboItem(MDL_M42_Main.m_listKngHsuFL, Me.cboKngHsuFl)
            Call SetComboItem(MDL_M42_Main.m_listTkaSyurui, Me.cboTkaSyurui)
            Call SetComboItem(MDL_M42_Main.m_listTkaSyuruiRent, Me.cboTkaSyuruiRent)
            Call SetComboItem(MDL_M42_Main.m_listChuPrnFl, Me.cboChuPrnFl)
            Call SetComboItem(MDL_M42_Main.m_listTesuuryoFl, Me.cboTesuuryoFl)
            Call SetComboItem(MDL_M42_Main.m_listSiyoKbn, Me.cboSiyoKbn)

            Call SetComboItem(MDL_M42_Main.m_listFbTakoFl, Me.cboFbTakoFl)
            Call SetComboItem(MDL_M42_Main.m_listFbKozaSyu, Me.cboFbKozaSyu)
            Call SetComboItem(MDL_M42_Main.m_listFbTesuryoFl, Me.cboFbTesuryoFl)
            Call SetComboItem(MDL_M42_Main.m_listFbFuriHouFl, Me.cboFbFuriHouFl)

            '>> パネル表示処理

            '一覧を最大化
            Me.pnlKobetuBody.Dock = DockStyle.Fill

            '一覧変動グリッド入力コントロール書式設定
            With Me.txtItiranCd
                ' The list code editor copies its length, IME mode and format from txtCd so that
                ' both views accept the same codes. The copy is made only once, at construction.
                .MaxLength = Me.txtCd.MaxLength
                .ImeMode = Me.txtCd.ImeMode
                .Format = Me.txtCd.Format
            End With

            '画面項目状態を設定する
            Me.m_grpSyosaiHeight = Me.grpJokenSyosai.Height
            btnJokenSyosai_Click(Nothing, Nothing)

            Me.chkFindSimeTuki.Checked = True
            Me.chkFindSimeTudo.Checked = True
            Me.chkFindTaxProcIkkatu.Checked = True
            Me.chkFindTaxProcSoto.Checked = True
            Me.chkFindTaxProcUti.Checked = True
            Me.chkFindTaxProcGyoSoto.Checked = True
            Me.chkFindTaxProcNasi.Checked = True
            Me.chkFbFl.Checked = False

            Me.txtFindSihskCd.Text = ""
            Me.txtFindSimebi.Text = ""
            Me.txtFindAdr.Text = ""
            Me.txtFindSirskBnrCd.Text = ""
            Me.txtFindEigTntCd.Text = ""

            '仕入先区分名称を表示
            Me.lblSirskKbn1.Text = FK01.gstrSIRSK_KBN1
            Me.lblSirskKbn2.Text = FK01.gstrSIRSK_KBN2
            Me.lblSirskKbn3.Text = FK01.gstrSIRSK_KBN3
            Me.lblSirskKbn4.Text = FK01.gstrSIRSK_KBN4
            Me.lblSirskKbn5.Text = FK01.gstrSIRSK_KBN5
            ' Trim treats a name of only spaces as unset, and it then shows the placeholder.
            If Trim(Me.lblSirskKbn1.Text) = "" Then Me.lblSirskKbn1.Text = "名称未設定"
            If Trim(Me.lblSirskKbn2.Text) = "" Then Me.lblSirskKbn2.Text = "名称未設定"
            If Trim(Me.lblSirskKbn3.Text) = "" Then Me.lblSirskKbn3.Text = "名称未設定"
            If Trim(Me.lblSirskKbn4.Text) = "" Then Me.lblSirskKbn4.Text = "名称未設定"
            If Trim(Me.lblSirskKbn5.Text) = "" Then Me.lblSirskKbn5.Text = "名称未設定"

            'ログイン事業所を初期選択する
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The combo is preselected only under the LoginJigyou setting. Otherwise it keeps
                ' whatever the combo setup above left.
                Call FK04.FK04_GetComboSelectIndex(Me.cboItiranJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else
                '初期化時、事業所選択コンボを変更しない
            End If


            Me.txtSousaiTokskCd.m_SeqSansyoGamen = True

            '<< パネル表示制御

            '詳細の科目連動を設定する
            Me.lblYayoiHjo.Visible = MDL_M42_Main.m_canUseYayoi
            Me.txtYayoiHjo.Visible = MDL_M42_Main.m_canUseYayoi
            Me.lblBugyoTorisk.Visible = MDL_M42_Main.m_canUseBugyo_i
            Me.txtBugyoTorisk.Visible = MDL_M42_Main.m_canUseBugyo_i
            Me.lblDaijinHjo.Visible = MDL_M42_Main.m_canUseDaijin
            Me.txtDaijinHjo.Visible = MDL_M42_Main.m_canUseDaijin
            '大臣補助科目は弥生補助科目と同じ位置に表示する
            Me.lblDaijinHjo.Location = Me.lblYayoiHjo.Location
            Me.txtDaijinHjo.Location = Me.txtYayoiHjo.Location

            Me.lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True

            '動的タイトルメニュー追加
            Call SetMyTitleMenu()

        Catch ex As Exception
            ' GetFrame(0) is the method that built the StackTrace, not the frame where ex was
            ' thrown.
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that construction failed, and it is set only when msg
                ' holds text.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Call this only once. Every call adds TitleMenuItem_Click again to each item, and the handler
    ''' would then run once per call.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim msg As String = ""
        Try

            FK01.FK01_SetTitleMenu(Me.titleMenu)

            'その他メニュー
            Dim miSonota As New ToolStripMenuItem
            miSonota.Text = "その他(&O)"
            Me.titleMenu.Items.Add(miSonota)

            '初期値設定
            Dim mi As ToolStripMenuItem
            mi = New ToolStripMenuItem
            mi.Text = "初期値設定(&D)"
            miSonota.DropDownItems.Add(mi)

            ' The count is taken after miSonota is added, so the new menu and its child item get
            ' the handler too. Only top-level items and their direct children are wired; deeper
            ' levels are not.
            Dim count As Integer = Me.titleMenu.Items.Count - 1
            For i As Integer = 0 To count
                If TypeOf Me.titleMenu.Items(i) Is ToolStripMenuItem Then
                    '共通のクリックハンドラ追加
                    AddHandler CType(Me.titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim tsmi = CType(Me.titleMenu.Items(i), ToolStripMenuItem)
                    '子要素を探索
                    Dim count2 As Integer = tsmi.DropDownItems.Count - 1
                    For j As Integer = 0 To count2
                        '共通のクリックハンドラ追加
                        AddHandler tsmi.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Dim msg As String = ""
        Try
            '==========================
            '動的に追加したメニュークリックイベントハンドラ
            '見出し用メニュー（タグ無し）

            Dim mi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            ' A Tag holds the program ID to open. Items with no Tag are headings, and a heading
            ' does nothing unless its text is matched below.
            If mi.Tag IsNot Nothing Then
                '見出し以外の場合（タグがある場合は、処理を続行する）
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CType(mi.Tag, String))
                ' The wait cursor stays for one second after the launch call. The UI thread is
                ' blocked during that time.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
                Return
            End If

            '初期値設定
            Select Case mi.Text
                    ' This matches the display text exactly, including the "(&D)" mnemonic, so it
                    ' must stay identical to the text set in SetMyTitleMenu.
                    Case "初期値設定(&D)"
                        Dim fc As New FRM_M42_005()
                        fc.ShowDialog(Me)
                        Return
            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M42_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim buf As String = ""

        Try
            '<< フォーム初期処理

            '稼動中PG更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then
                Exit Sub
            End If

            '■ショートカットキーセット
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {Me.txtItiranBugyoHjo.Name, Me.txtItiranDaijinHjo.Name, Me.txtItiranBugyoTorisk.Name, Me.txtItiranCd.Name, Me.txtItiranDate.Name, Me.txtItiranKm.Name, Me.txtItiranKm.Name, Me.txtItiranMstCd.Name, Me.txtItiranNum.Name, Me.txtItiranStr.Name, Me.txtItiranYayoiHjo.Name, Me.cboItiranCombo.Name, Me.cboItiranKeisyoNm.Name, Me.txtCd.Name, Me.txtEigTntCd.Name, Me.txtSihskCd.Name, Me.txtKaisyuCdTudo.Name, Me.txtKaisyuCd1.Name, Me.txtTikuCd.Name}, True)

            'ウィンドウサイズ取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", buf) = 0 And buf <> "" Then
                If buf = CStr(2) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' A saved minimized state (1) restores neither the minimized state nor the
                    ' saved size and position, so the form opens with its designer bounds. Only 0
                    ' (Normal) reaches the size and position keys.
                    If buf <> CStr(1) Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", buf) = 0 And buf <> "" Then
                            ' CInt throws on a non-numeric value. The Catch below turns that into
                            ' a message, and loading stops before a view is shown.
                            Me.Width = CInt(buf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", buf) = 0 And buf <> "" Then
                            Me.Height = CInt(buf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", buf) = 0 And buf <> "" Then
                            Me.Top = CInt(buf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", buf) = 0 And buf <> "" Then
                            Me.Left = CInt(buf)
                        End If
                    End If
                End If
            End If

            ' A third startup parameter (index 2) opens the detail view for that value and
            ' overrides the saved last view.
            If FK01.gstrAddParam.Length > 2 Then
                If 0 > ShowKobetuPanel(FK01.gstrAddParam(2)) Then
                    Exit Sub
                End If

            ElseIf Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", buf) = 0 And buf <> "" Then
                '一覧画面で終了していたら一覧を表示
                If buf = CStr(FRM_M42_001.enmTaisyo.Itiran) Then
                    If 0 > ShowItiranPanel() Then
                        Exit Sub
                    End If
                Else
                    If 0 > ShowKobetuPanel("") Then
                        Exit Sub
                    End If
                End If
            Else
                If 0 > ShowKobetuPanel("") Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M42_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim msg As String = ""

        ' Confirmation is asked only while btnF5 is enabled. Otherwise the form closes straight
        ' away, logs, and saves its state.
        If Me.btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                Select Case m_curTaisyo
                    Case FRM_M42_001.enmTaisyo.Itiran
                        ' With no current row, the editor is placed at row 0, column 2.
                        If m_curRow < 0 Then
                            ShowEditor(0, 2)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If
                    Case FRM_M42_001.enmTaisyo.Kobetu
                        Me.ActiveControl = txtNm1
                End Select
                Exit Sub
            End If
        End If
        'ログ出力
        FK01.FK01_WriteOpeLog("終了", "")

        ' These values are saved on every close that is not cancelled, and Load reads them back
        ' under the same keys.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    '-------------------------------------------------------------------------------
    'キーショートカット処理
    '
    Private Sub FRM_M42_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '画面項目へのキーイベントを制御 
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtTikuCd"
                        '地区コードの次は名称1へ移動する
                        Me.ActiveControl = txtNm1
                        ' Handled stops the default Enter processing after focus has been moved.
                        e.Handled = True
                End Select

            Case Keys.F1
                ' F1 runs the display action only in the list view.
                If Me.m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Call btnHyoji_Click(Nothing, Nothing)
                End If
        End Select

    End Sub
    '-------------------------------------------------------------------------------

End Class
