Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Presentations.Layout

Partial Public Class CustomerMasterForm
    Inherits BaseForm

    Private m_SpdMouseDownFlg As Boolean = False

    Public Sub New()

        InitializeComponent()

        Dim strErrInfo As String = ""
        Dim intKengen As Integer

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False
            pnlKobetu.Visible = False

            MDL_M32_Main.m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            MDL_M32_Main.m_kengenAdd = FK01_Kengen_CanAdd(-1)
            MDL_M32_Main.m_kengenEdt = FK01_Kengen_CanEdit(-1)
            MDL_M32_Main.m_kengenDel = FK01_Kengen_CanDelete(-1)

            MDL_M32_Main.m_canUseYayoi = False
            MDL_M32_Main.m_canUseBugyo_i = False
            MDL_M32_Main.m_canUseDaijin = False
            ' All three flags are cleared above and only one branch sets one, so at most one
            ' accounting package is active. The shared position given below relies on this.
            If gunyKAIKEI_SOFT = AppDefinitions.genmKaikeiSoft.Yayoi Then
                MDL_M32_Main.m_canUseYayoi = True
            ElseIf gunyKAIKEI_SOFT = AppDefinitions.genmKaikeiSoft.Bugyo_i Then
                MDL_M32_Main.m_canUseBugyo_i = True
            ElseIf gunyKAIKEI_SOFT = AppDefinitions.genmKaikeiSoft.Daijin Then
                MDL_M32_Main.m_canUseDaijin = True
            End If

            ' Each SendToBack moves a panel to the back of the z-order, so pnlTitle ends up
            ' rearmost. Docking lays out rearmost controls first, so this order decides which
            ' panel claims each edge before the filled areas.
            pnlKobetu.SendToBack()
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' Returning here skips all later setup. The Finally block still runs, but it shows a
            ' message only if strErrInfo was filled.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            MDL_M32_Main.m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            MDL_M32_Main.m_clsTokskBnr = New CLS_M31_TokskBnr(gcnnMain)
            MDL_M32_Main.m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)

            m_tokskData = New List(Of CLS_M32_Toksk.gtypToksk)

            Call MakeSentakuList()

            cboItiranCombo.Visible = False
            cboItiranKeisyoNm.Visible = False
            cboItiranNyukinGrpKbn.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            txtNm1.MaxLength = 100
            txtNm2.MaxLength = 100
            txtRm.MaxLength = 20
            KanaNameBox.MaxLength = 100
            txtKeisyoNm.MaxLength = 4
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 100
            txtAdr2.MaxLength = 100
            txtTelno.MaxLength = 27
            FaxNumberBox.MaxLength = 27
            txtMail.MaxLength = 50
            txtUrl.MaxLength = 50
            txtBikou.MaxLength = 40
            txtBikou2.MaxLength = 40
            txtBikou3.MaxLength = 40
            txtGotantou1.MaxLength = 20
            txtGotantou2.MaxLength = 20
            txtGotantou3.MaxLength = 20
            txtGotantou4.MaxLength = 20
            txtGotantou5.MaxLength = 20
            cboNyukinGrpKbn.MaxLength = 10
            txtIraininNm.MaxLength = 48
            txtJidoBankCd.MaxLength = 4
            txtJidoBankNm.MaxLength = 15
            txtJidoSitenCd.MaxLength = 3
            txtJidoSitenNm.MaxLength = 15
            txtJidoKozaNo.MaxLength = 7
            txtJidoMeigi.MaxLength = 30
            ' The detail box and its grid editor counterpart must keep equal limits (24, 13 and 4
            ' for the three packages). Otherwise a value entered in one view may not fit the
            ' other.
            AccountingCodeBox.MaxLength = 24
            txtItiranYayoiHjo.MaxLength = 24
            txtBugyoTorisk.MaxLength = 13
            txtItiranBugyoTorisk.MaxLength = 13
            txtDaijinHjo.MaxLength = 4
            txtItiranDaijinHjo.MaxLength = 4

            ' Both Yayoi boxes share one format so the grid and the detail panel accept the same
            ' characters.
            AccountingCodeBox.Format = "Ｍ"
            txtItiranYayoiHjo.Format = "Ｍ"

            ' A failure in these fills leaves text in strErrInfo. The Finally block then shows it
            ' and aborts the form.
            Call FK04_SetCombo_Jigyou(True, strErrInfo, New Object() {cboItiranJigyou})
            Call FK04_SetCombo_Jigyou(True, strErrInfo, New Object() {cboJigyou})
            Call FK04_SetCombo_Keisyo(True, strErrInfo, New Object() {cboItiranKeisyoNm, cboKeisyoNm})

            Call SetComboItem(MDL_M32_Main.m_listTokskSyubetu, cboTokskSyubetu)
            Call SetComboItem(MDL_M32_Main.m_listTaxProcFl, cboTaxProcFl)
            Call SetComboItem(MDL_M32_Main.m_listGenkakeFl, cboGenkakeFl)
            Call SetComboItem(MDL_M32_Main.m_listTaxHsuFl, cboTaxHsuFl)
            Call SetComboItem(MDL_M32_Main.m_listKngHsuFl, cboKngHsuFl)
            Call SetComboItem(MDL_M32_Main.m_listTkaSyurui, cboTkaSyurui)
            Call SetComboItem(MDL_M32_Main.m_listTkaSyuruiRent, cboTkaSyuruiRent)
            Call SetComboItem(MDL_M32_Main.m_listNhnPrnFl, cboNhnPrnFl)
            Call SetComboItem(MDL_M32_Main.m_listSekPrnFl, cboSekPrnFl)
            Call SetComboItem(MDL_M32_Main.m_listTesuuryoFl, cboTesuuryoFl)
            Call SetComboItem(MDL_M32_Main.m_listSiyoKbn, cboSiyoKbn)

            ' The list always holds 28 entries: days 1 to 27, then "99" at index 27.
            cboSimeYmd1.Items.Clear()
            For intDay As Integer = 1 To 27
                cboSimeYmd1.Items.Add(CStr(intDay))
            Next
            cboSimeYmd1.Items.Add("99")

            pnlKobetuBody.Dock = DockStyle.Fill

            ' The in-grid code editor copies its length, IME mode and format from txtCd, so both
            ' accept codes of the same shape.
            With txtItiranCd
                .MaxLength = txtCd.MaxLength
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            ' The height is saved before calling the toggle handler, because that handler may
            ' change it.
            m_grpSyosaiHeight = grpJokenSyosai.Height
            Call btnJokenSyosai_Click(Nothing, Nothing)

            radSearchNm.Checked = True
            txtJoken.Text = ""
            chkFindSimeTuki.Checked = True
            chkFindSimeTudo.Checked = True
            chkFindTaxProcIkkatu.Checked = True
            chkFindTaxProcSoto.Checked = True
            chkFindTaxProcUti.Checked = True
            chkFindTaxProcIkkatu.Checked = True
            chkFindTaxProcNasi.Checked = True
            txtFindSeqskCd.Text = ""
            txtFindSimebi.Text = ""
            txtFindAdr.Text = ""
            txtFindTokskBnrCd.Text = ""
            txtFindEigTntCd.Text = ""

            lblTokskKbn1.Text = gstrTOKSK_KBN1
            lblTokskKbn2.Text = gstrTOKSK_KBN2
            lblTokskKbn3.Text = gstrTOKSK_KBN3
            lblTokskKbn4.Text = gstrTOKSK_KBN4
            lblTokskKbn5.Text = gstrTOKSK_KBN5
            ' Blank category names get a placeholder label so no label is left empty.
            If Trim(lblTokskKbn1.Text) = "" Then
                lblTokskKbn1.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn2.Text) = "" Then
                lblTokskKbn2.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn3.Text) = "" Then
                lblTokskKbn3.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn4.Text) = "" Then
                lblTokskKbn4.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn5.Text) = "" Then
                lblTokskKbn5.Text = "名称未設定"
            End If

            MDL_M32_Main.m_canUseUnsou = False
            Call FK01_GetKengen("M35", "9999", intKengen, strErrInfo)
            ' Only a positive right enables the field. Zero or below hides its label, code box and
            ' name label.
            If intKengen > 0 Then
                MDL_M32_Main.m_canUseUnsou = True
            Else
                lblUnsou.Visible = False
                txtUnsouCd.Visible = False
                lblUnsouRm.Visible = False
            End If

            MDL_M32_Main.m_canUseSoufu = False
            Call FK01_GetKengen("M36", "9999", intKengen, strErrInfo)
            If intKengen > 0 Then
                MDL_M32_Main.m_canUseSoufu = True
            Else
                lblSoufu.Visible = False
                txtSoufuCd.Visible = False
                lblSoufuRm.Visible = False
            End If

            ' The list filter starts on the login business unit only when the startup setting asks
            ' for it.
            If gunyKNSK_INIT_JIGYOU = AppDefinitions.genmKnskInitJigyou.LoginJigyou Then
                Call FK04_GetComboSelectIndex(CObj(cboItiranJigyou), gstrInpJigyou, True, 0, 0)
            End If

            txtSousaiSirskCd.m_SeqSansyoGamen = True

            lblYayoiHjo.Visible = MDL_M32_Main.m_canUseYayoi
            AccountingCodeBox.Visible = MDL_M32_Main.m_canUseYayoi
            lblBugyoTorisk.Visible = MDL_M32_Main.m_canUseBugyo_i
            txtBugyoTorisk.Visible = MDL_M32_Main.m_canUseBugyo_i
            lblDaijinHjo.Visible = MDL_M32_Main.m_canUseDaijin
            txtDaijinHjo.Visible = MDL_M32_Main.m_canUseDaijin

            ' The Daijin controls take the Yayoi controls' place. Only one package flag can be
            ' true, so they never show on top of each other.
            lblDaijinHjo.Location = lblYayoiHjo.Location
            txtDaijinHjo.Location = AccountingCodeBox.Location

            lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True
            Call SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the method that
            ' caught the error, not the one that threw it.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort marks the form as failed to build for whoever opens it.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    '------------------------------------------------------------
    'タイトルメニューの設定
    '------------------------------------------------------------
    Private Sub SetMyTitleMenu()

        Dim strErrInfo As String = ""

        Try

            Call FK01_SetTitleMenu(Me.titleMenu)

            Dim soData As New ToolStripMenuItem
            soData.Text = "その他(&O)"
            Me.titleMenu.Items.Add(soData)

            Dim soSyokiti As New ToolStripMenuItem
            soSyokiti.Text = "初期値設定(&D)"
            soData.DropDownItems.Add(soSyokiti)

            ' Handlers are attached after "その他" is added, so the new items are covered too.
            ' Top-level items also get the handler, but without a Tag or a matching text they do
            ' nothing.
            For li_count = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf Me.titleMenu.Items(li_count) Is ToolStripMenuItem Then
                    AddHandler DirectCast(Me.titleMenu.Items(li_count), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim titleItem As ToolStripMenuItem = DirectCast(Me.titleMenu.Items(li_count), ToolStripMenuItem)
                    For li_count2 = 0 To titleItem.DropDownItems.Count - 1
                        AddHandler titleItem.DropDownItems(li_count2).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    'メニューのクリック
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim strErrInfo As String = ""

        Try
            Dim sptTitleMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ' A Tag means the item names another program to open. Items without a Tag are matched
            ' by their display text, so renaming the text requires changing the Case below.
            If Not sptTitleMenuItem.Tag Is Nothing Then

                Me.Cursor = Cursors.WaitCursor
                Call FK01_OpenPg(CStr(sptTitleMenuItem.Tag))
                ' This keeps the wait cursor for one second while the other program starts, and it
                ' blocks this form for that time.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case sptTitleMenuItem.Text
                    Case "初期値設定(&D)"
                        Dim frm As New DefaultSettingsForm
                        frm.ShowDialog(Me)
                End Select
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    Private Sub FRM_M32_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrInfo As String = ""
        Dim strBuf As String = ""

        Try
            ' A negative result ends Load before the window settings and the start view are
            ' applied.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrInfo) < 0 Then
                GoTo Exit_Sub
            End If

            Call SetShortcuts(Me, GcShortcut1, New String() {
                      txtItiranBugyoTorisk.Name, txtItiranCd.Name, txtItiranDate.Name, txtItiranKm.Name, txtItiranMstCd.Name, txtItiranNum.Name, txtItiranStr.Name _
                    , txtItiranYayoiHjo.Name, txtItiranDaijinHjo.Name _
                    , cboItiranCombo.Name, cboItiranNyukinGrpKbn.Name, cboItiranKeisyoNm.Name _
                    , txtCd.Name, txtEigTntCd.Name, txtSeqskCd.Name, txtKaisyuCdTudo.Name _
                    , txtKaisyuCd1.Name, txtChuketKaisyuCd.Name, txtHonketKaisyuCd.Name, txtTokskKbn5.Name}, True)

            ' A form saved as minimized reopens with its default size and position. Only a normal
            ' state restores the saved size and position. CInt throws on non-numeric text, and the
            ' Catch block reports it.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            ' Index 2 exists only when there are more than two startup parameters. The third one
            ' is passed to ShowKobetuPanel and overrides the saved start view.
            If gstrAddParam.Length > 2 Then
                If ShowKobetuPanel(gstrAddParam(2)) < 0 Then
                    GoTo Exit_Sub
                End If
            Else
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strBuf) = 0 And strBuf <> "" Then
                    ' "0" opens the list view. Any other saved value, or no value, opens an empty
                    ' detail panel.
                    If strBuf = CStr(0) Then
                        If ShowItiranPanel(True) < 0 Then
                            GoTo Exit_Sub
                        End If
                    Else
                        Call ShowKobetuPanel("")
                    End If
                Else
                    Call ShowKobetuPanel("")
                End If
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
Exit_Sub:
    End Sub

    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '//**************************
        '//処理概要：画面が閉じる時の処理
        '//引数　　：対象イベント
        '//戻り値　：対象イベント
        '//**************************

        If btnF5.Enabled Then

            If MessageBox.Show("終了してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then

                ' After the close is cancelled, the editor is reopened, at row 0 column 2 when no
                ' row is current.
                e.Cancel = True
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        If m_curRow < 0 Then
                            Call ShowEditor(0, 2)
                        Else
                            Call ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.Kobetu
                        Me.ActiveControl = txtNm1
                End Select

                Exit Sub
            End If

        End If

        Call FK01_WriteOpeLog("終了", "")

        ' Load reads "0" as the list view, so enmTaisyo values must stay in line with that check.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    Private Sub FRM_M32_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored while a dropdown is open so Return and F1 go to the list.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Return
                Select Case Me.ActiveControl.Name
                    ' Return on the last field wraps focus back to the first name field.
                    Case "txtTokskKbn5"
                        Me.ActiveControl = txtNm1
                        e.Handled = True

                End Select

            Case Keys.F1
                ' F1 runs the list display only in the list view.
                If m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Call btnHyoji_Click(Nothing, Nothing) 'btnHyoji_Click
                End If

        End Select
    End Sub

End Class
