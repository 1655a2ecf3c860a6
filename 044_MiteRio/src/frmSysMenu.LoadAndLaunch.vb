' Sets up and runs the main menu form. On load it reads the operation settings and hides buttons,
' menu items and tool strips according to the installed options and the program permission table.
' It then sizes the window with both side panels collapsed and adds notice links read from
' Info.txt. Each menu button, link label or menu item carries a program ID in its Tag, and
' SetSyoriBtn_Saiki may rewrite that Tag during load. btnSyori_Click later looks the ID up in
' MDL_Menu_001.m_dsPg, then either brings a running copy forward or registers the ID and starts
' the matching FkHb_ executable. Closing is refused while another program window is reported as
' shown.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.InputMan

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region "定数定義"

    'パネル幅

#End Region

    ''' <summary>
    ''' Fills the program ID lists that SetSyoriBtn_Saiki checks, then records the designer widths
    ''' of the document and notice panels. The widths are read after InitializeComponent and before
    ''' the Load handler collapses both panels to zero, because btnDoc_Click and TsutiKousin restore
    ''' the panels from these saved values.
    ''' </summary>
    Public Sub New()

        ' IDs in this list are hidden when gunyMIHARAI_OPTION is Nasi; it mixes two named
        ' constants with one literal ID.
        m_mihaPgID = New List(Of String) From {C_PGID_MIHARAI_ZAN, C_PGID_MIHARAI_MOTO, "F51"}
        ' IDs in this list are hidden when gunyFB_HIKI_NYUKIN_OPTION is Nasi.
        m_fbHikiNyuOpPgID = New List(Of String) From {"D73", "C21", "F52"}
        m_fbWebReportOpPgID = New List(Of String) From {"F92", "F93"}

        InitializeComponent()

        ' Saved once here and reused on every toggle; if they were read after Load, they would be
        ' 0.
        C_npnlDocWidth = pnlDoc.Width
        C_npnlInfoWidth = pnlInfoMain.Width

    End Sub

    ''' <summary>
    ''' Runs the start-up steps in a fixed order. The settings come first, because the visibility
    ''' rules read gunyKAIKEI_SOFT and the other option values. Permission filtering follows, then
    ''' layout, and the notices last, after pnlInfo has been collapsed, so TsutiKousin widens the
    ''' form from the collapsed size. Any step returning a negative value ends the handler, and
    ''' Finally still shows strErrMsg, so the failing helper's message reaches the user.
    ''' </summary>
    Private Sub frmSysMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strErrMsg As String = ""              'エラーメッセージ

        Try

            '*** 運用情報を取得 ***

            If FK01_GetUnyoInfoComm(strErrMsg) < 0 Then Exit Sub

            If gunyKAIKEI_SOFT = genmKaikeiSoft.Nasi Then btnMenuKai.Visible = False        '連携会計ソフト なし(会計ソフト連携しない)
            If gunyHANDY_OPTION = genmHandyOption.Nasi Then btnMenuHandy.Visible = False    'ハンディオプション「なし」の時、ハンディボタン非表示

            '制限接続区分の制御
            If SetSyoriBtn(strErrMsg) < 0 Then Exit Sub
            ' The report, other and manual menus go through the tool-strip filters only after
            ' SetSyoriBtn has loaded the program table they depend on.
            If SetSyoriToolStrip(帳票ToolStripMenuItem) < 0 Then Exit Sub
            If SetSyoriToolStrip_other(その他SToolStripMenuItem) < 0 Then Exit Sub
            If SetSyoriToolStrip_other(マニュアルToolStripMenuItem) < 0 Then Exit Sub

            'オプションToolStripMenuItemの操作権限取得
            If Login_InitButton(strErrMsg) < 0 Then Exit Sub

            '*** メイン画面 初期表示処理 ***
            'メニュータブと管理帳票・ツール情報パネルの上部を合わせる
            Me.Height = Me.Height - (tabMenu.Size.Height - tabMenu.TabPages.Item(0).Size.Height)
            ' Both side panels start collapsed at zero width, and the form width becomes Panel1's
            ' width plus 15; for example, a 600-pixel Panel1 gives a 615-pixel form.
            pnlDoc.Width = 0 : pnlDoc.Visible = False
            pnlInfo.Width = 0 : pnlInfo.Visible = False
            Dim MainWidth As Integer = Panel1.Width
            Me.Width = MainWidth + 15

            'アイコンセット
            Dim strIcon As String = ""
            ' The icon path is built from the image folder; when the existence check does not
            ' return 0, the form keeps its default icon.
            Call Com05.Com05_PathBuild(gstrImgDirNm, "local_MenuLogo.ico", strIcon)
            If Com05_CheckFileExist(strIcon, False) = 0 Then
                Icon = New Icon(strIcon)
                Refresh()
            End If

            Me.Text = "メインメニュー    " & FK01.gstrFormCaption

            'ボタンの選択色を戻す
            pnlInfoMain.Controls.Clear() : btnMenuRen.BackColor = Color.FromArgb(40, 74, 102)
            Call SetTitleColor_FromIni(Label2)


            '*** 画面項目作成 ***
            If FK01.gcnnMain.m_DBServerFl = genmDBServerFl.Cloud Then
                ' The status strip text is chosen by the connection kind in m_DBServerFl, and the
                ' next statement appends the login code, login name and the version check file
                ' name without its .txt suffix.
                stlblTanmatu.Text = ("ﾛｰｶﾙﾏｼｰﾝ名 : " & FK01.gstrTanmatuName & "  /Connection : SQL Azure")
            ElseIf FK01.gcnnMain.m_DBServerFl = genmDBServerFl.Self Then
                stlblTanmatu.Text = ("ﾛｰｶﾙﾏｼｰﾝ名 : " & FK01.gstrTanmatuName & "  /Connection : SQL Azure(Self)")
            Else
                stlblTanmatu.Text = ("ﾛｰｶﾙﾏｼｰﾝ名 : " & FK01.gstrTanmatuName & "  /Connection : LAN")
            End If
            stlblTanmatu.Text = stlblTanmatu.Text & "  /ﾛｸﾞｲﾝ ： " & FK01.gstrInpMan & " " & m_InpManNm & "  / " & m_VerChkFileNm.Replace(".txt", "")

            ' IndexOf(...) = 0 means the database name starts with Demo or demo, so DemoShop on a
            ' cloud connection shows lblCloudMsg while MyDemo does not.
            If FK01.gcnnMain.m_DBServerFl = genmDBServerFl.Cloud And (FK01.gcnnMain.DatabaseNm.IndexOf("Demo") = 0 Or FK01.gcnnMain.DatabaseNm.IndexOf("demo") = 0) Then
                lblCloudMsg.Visible = True
            Else
                lblCloudMsg.Visible = False
            End If

            ' The self user ID label appears only for the Self connection kind.
            If FK01.gcnnMain.m_DBServerFl = genmDBServerFl.Self Then
                lblSelfUserID.Text = "ユーザID: " & m_selfUserId
                lblSelfUserID.Visible = True
            Else
                lblSelfUserID.Visible = False
            End If

            'INSART会社設定の実行ファイルパスを設定
            Call Com05.Com05_PathBuild(gstrExeDirNm, "FkHb_C01.exe", m_exePath__InsKaisya)

            ' Runs last so the notice panel opens on top of the already collapsed layout.
            Call TsutiKousin()

        Catch ex As Exception

            ' GetFrame(0) is this method's own frame, so the message ends with the class and
            ' method name; every handler in the class builds its error text the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            'エラーが発生している場合、アラートを表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    ''' <summary>
    ''' オプションToolStripMenuItemの操作権限表示
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns> 0:正常終了,-255:異常終了</returns>
    Private Function Login_InitButton(ByRef PO_ErrMsg As String) As Integer

        'RETURN用変数初期化
        Login_InitButton = -255

        ' Returns -255 unless every step finishes, and PO_ErrMsg carries the exception text when
        ' one is caught.
        Try

            '初期処理
            PO_ErrMsg = ""

            'Web帳票ツール
            ToolStripMenuItem_OP_WebReport.Visible = (gunyWEB_REPORT_OPTION = genmWebReportOption.Ari)

            ' The Options menu is visible only with the web report option; its items are then
            ' filtered by SetSyoriToolStrip, and a negative result leaves the return value at
            ' -255.
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                オプションToolStripMenuItem.Visible = True
            Else
                オプションToolStripMenuItem.Visible = False
            End If
            If SetSyoriToolStrip(オプションToolStripMenuItem) < 0 Then Exit Function


            'メソッド終了
            Login_InitButton = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Loads the program permission table, then passes every page of tabMenu and TabTyouhyou
    ''' through SetSyoriBtn_Saiki. It applies the same rules to the nested report menu items and
    ''' finally sets the operation log menu item from row C16. Returns 0 on success, or -255 if the
    ''' table read fails or an exception is caught.
    ''' </summary>
    Private Function SetSyoriBtn(ByRef PO_ErrMsg As String) As Integer

        Dim ctl As TabPage = Nothing

        SetSyoriBtn = -255

        Try

            PO_ErrMsg = ""

            '権限テーブル読込
            If MDL_Main.ReadC12_PROGRAM(PO_ErrMsg) < 0 Then Exit Function

            ' Each page is handed to the recursive walk, which descends through nested Panel and
            ' GroupBox children.
            For i As Integer = 0 To tabMenu.TabPages.Count - 1
                ctl = tabMenu.TabPages(i)
                SetSyoriBtn_Saiki(ctl, PO_ErrMsg)
            Next

            For i As Integer = 0 To TabTyouhyou.TabPages.Count - 1
                ctl = TabTyouhyou.TabPages(i)
                SetSyoriBtn_Saiki(ctl, PO_ErrMsg)
            Next

            ' Menu items are not Controls, so each second-level item is copied into a temporary
            ' Control inside a scratch Panel and run through the same recursive check. Its
            ' possibly rewritten Tag and its resulting Visible are then copied back. The panel is
            ' cleared per item, so only one item is checked at a time.
            For i As Integer = 0 To 帳票ToolStripMenuItem.DropDownItems.Count - 1
                Dim sub_item As ToolStripMenuItem = CType(帳票ToolStripMenuItem.DropDownItems(i), ToolStripMenuItem)
                Dim con As New Panel
                For c As Integer = 0 To sub_item.DropDownItems.Count - 1
                    con.Controls.Clear()
                    Dim conTool As New Control
                    conTool.Tag = sub_item.DropDownItems(c).Tag
                    conTool.Text = sub_item.DropDownItems(c).Text
                    con.Controls.Add(conTool)
                    SetSyoriBtn_Saiki(con, PO_ErrMsg)
                    sub_item.DropDownItems(c).Tag = conTool.Tag
                    sub_item.DropDownItems(c).Visible = conTool.Visible
                Next
            Next

            ' Row C16 decides MenuItemOpelog. Unlike the buttons, the item stays visible whenever
            ' the row exists, and the permission decides only Enabled.
            Dim drPg As DataRow = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find("C16")
            If drPg Is Nothing = False Then
                MenuItemOpelog.Visible = True
                ' Login code "9999" skips the permission check. Otherwise a KYOKA_KBN_Login of -1
                ' means the general KYOKA_KBN column is used, and any other value is passed on
                ' itself.
                If gstrInpMan = "9999" Then
                    MenuItemOpelog.Enabled = True
                ElseIf CInt(drPg("KYOKA_KBN_Login")) = -1 Then
                    MenuItemOpelog.Enabled = FK01_Kengen_CanUse(drPg("KYOKA_KBN"))
                Else
                    MenuItemOpelog.Enabled = FK01_Kengen_CanUse(drPg("KYOKA_KBN_Login"))
                End If
            Else
                MenuItemOpelog.Visible = False
            End If

            SetSyoriBtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Visits the children of a container. Panel and GroupBox children are descended into, and
    ''' every other child is treated as a launch control whose Tag holds a program ID. The ID may be
    ''' rewritten by the accounting software and option rules, then looked up in m_dsPg. A missing
    ''' row hides the control; a found row shows it subject to permission.
    ''' </summary>
    Private Function SetSyoriBtn_Saiki(ByRef PI_conteiner As Control, ByRef PO_ErrMsg As String) As Integer
        '再帰


        SetSyoriBtn_Saiki = -255

        Dim drPg As DataRow

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To PI_conteiner.Controls.Count - 1

                ' Only Panel and GroupBox are descended into; any other container, such as a
                ' nested TabControl, is handled as one control by its own Tag.
                If TypeOf (PI_conteiner.Controls(i)) Is Panel OrElse TypeOf (PI_conteiner.Controls(i)) Is GroupBox Then
                    SetSyoriBtn_Saiki(PI_conteiner.Controls(i), PO_ErrMsg)
                Else

                    Dim ctl As Control = PI_conteiner.Controls(i)
                    Dim pgid As String

                    ' A control with no Tag yields Nothing here.
                    pgid = ctl.Tag

                    ' The three setting IDs stand for one button. Whichever one a control carries
                    ' is mapped to the ID of the configured accounting software, and the Tag is
                    ' rewritten so btnSyori_Click launches that program. With no matching
                    ' software, only the local pgid is replaced and the Tag is left unchanged, so
                    ' the lookup fails and the control is hidden.
                    If pgid = C_PGID_YAYOI_SETTEI Or pgid = C_PGID_DAIJIN_SETTEI Or pgid = C_PGID_BUGYO_I_SETTEI Then
                        '解消：弥生。大臣。奉行iを個別に管理する為
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            pgid = C_PGID_YAYOI_SETTEI
                            ctl.Tag = pgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i Then
                            pgid = C_PGID_BUGYO_I_SETTEI
                            ctl.Tag = pgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin Then
                            pgid = C_PGID_DAIJIN_SETTEI
                            ctl.Tag = pgid
                        Else
                            pgid = "99999999"
                        End If

                    End If

                    ' The same mapping is applied to the three creation IDs, with the same hiding
                    ' when no software matches.
                    If pgid = C_PGID_YAYOI_SAKUSEI Or pgid = C_PGID_DAIJIN_SAKUSEI Or pgid = C_PGID_BUGYO_I_SAKUSEI Then
                        '解消：弥生。大臣。奉行iを個別に管理する為
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            pgid = C_PGID_YAYOI_SAKUSEI
                            ctl.Tag = pgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i Then
                            pgid = C_PGID_BUGYO_I_SAKUSEI
                            ctl.Tag = pgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin Then
                            pgid = C_PGID_DAIJIN_SAKUSEI
                            ctl.Tag = pgid
                        Else
                            pgid = "99999999"
                        End If
                    End If

                    ' This check runs after the accounting mapping, so a rewritten ID is also
                    ' checked. A switched-off option replaces its IDs with the missing value,
                    ' which hides the control at the lookup below.
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Nasi AndAlso m_mihaPgID.Contains(pgid) Then
                        pgid = "99999999"
                    End If

                    If gunyFB_HIKI_NYUKIN_OPTION = genmFbHikiNyukinOption.Nasi AndAlso m_fbHikiNyuOpPgID.Contains(pgid) Then
                        pgid = "99999999"
                    End If

                    ' The database backup program is hidden for both remote connection kinds and
                    ' stays available only on the LAN kind.
                    If pgid = C_PGID_DB_BACKUP Then
                        If FK01.gcnnMain.m_DBServerFl = genmDBServerFl.Cloud OrElse FK01.gcnnMain.m_DBServerFl = genmDBServerFl.Self Then
                            '99999999でTagを存在しない値にする
                            '「DBサーバ」を全てボタン表示範囲から除外
                            pgid = "99999999"
                        End If
                    End If

                    ' Rows.Find searches by the table's primary key, so the Tag must hold exactly
                    ' that key value.
                    drPg = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find(pgid)
                    If drPg Is Nothing = False Then

                        ctl.Visible = True
                        ' For login "9999", only Enabled is set and Visible stays True from the
                        ' line above. For other logins, the permission result decides Visible, and
                        ' Enabled is left as it was.
                        If gstrInpMan = "9999" Then
                            ctl.Enabled = True
                        ElseIf CInt(drPg("KYOKA_KBN_Login")) = -1 Then
                            ctl.Visible = FK01_Kengen_CanUse(drPg("KYOKA_KBN"))
                        Else
                            ctl.Visible = FK01_Kengen_CanUse(drPg("KYOKA_KBN_Login"))
                        End If

                    Else
                        ctl.Visible = False
                    End If
                End If
            Next

            ' The five document toggle buttons are shown again after every visit, so this pass
            ' never leaves them hidden, even when one sits inside a walked panel.
            btnRenDoc.Visible = True : btnHandyDoc.Visible = True : btnSeqDoc.Visible = True : btnSirDoc.Visible = True : btnZaiDoc.Visible = True

            SetSyoriBtn_Saiki = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

    End Function


    ''' <summary>
    ''' Shared launch handler for every listed button, link label and tool strip item. It first
    ''' finds the program row for the sender's Tag. It then brings a shown window forward when the
    ''' display check reports one, or activates a running process with the same executable path.
    ''' Otherwise it registers the ID, unless the terminal is AS01, and starts the executable.
    ''' Finally reports any message, releases a registration if nothing started, and re-enables the
    ''' form only in that case.
    ''' </summary>
    Private Sub btnSyori_Click(sender As Object, e As EventArgs) Handles Button4.Click, Button3.Click, Button2.Click, btnD01.Click, Button9.Click, Button8.Click, Button7.Click,
                                                                         Button31.Click, Button32.Click, Button33.Click, Button47.Click, btnD21.Click, Button57.Click, Button63.Click, Button62.Click, Button69.Click,
                                                                         Button59.Click, Button76.Click, Button77.Click, Button78.Click, Button79.Click, Button80.Click, Button84.Click, Button85.Click, Button86.Click,
                                                                         Button87.Click, Button96.Click, Button97.Click, Button98.Click, Button99.Click, Button100.Click, Button101.Click, Button102.Click, Button103.Click,
                                                                         Button104.Click, Button105.Click, Button106.Click, Button108.Click, Button1.Click, Button24.Click, Button23.Click, Button19.Click, Button18.Click,
                                                                         Button17.Click, Button16.Click, Button35.Click, Button25.Click, Button49.Click, Button48.Click, Button45.Click, Button38.Click, Button58.Click,
                                                                         Button71.Click, Button70.Click, Button89.Click, Button82.Click, Button81.Click, Button109.Click, Button112.Click, Button111.Click, Button113.Click,
                                                                         Button114.Click, Button115.Click, Button130.Click, Button129.Click, Button128.Click, Button126.Click, Button138.Click, Button140.Click, Button141.Click,
                                                                         Button142.Click,
                                                                         lblUriDoc_21.Click, lblUriDoc_9.Click, lblUriDoc_20.Click, lblUriDoc_19.Click, lblUriDoc_18.Click, lblUriDoc_17.Click, lblUriDoc_16.Click,
                                                                         lblUriDoc_14.Click, lblUriDoc_13.Click, lblUriDoc_12.Click, lblUriDoc_11.Click, lblUriDoc_10.Click, lblUriDoc_8.Click, lblUriDoc_7.Click,
                                                                         lblUriDoc_6.Click, lblUriDoc_5.Click, lblUriDoc_4.Click, lblUriDoc_3.Click, lblUriDoc_2.Click, lblUriDoc_1.Click,
                                                                         lblSirDoc_7.Click, lblSirDoc_8.Click, lblSirDoc_6.Click, lblSirDoc_5.Click, lblSirDoc_4.Click, lblSirDoc_3.Click, lblSirDoc_2.Click, lblSirDoc_1.Click,
                                                                         lblZaiDoc_3.Click, lblZaiDoc_1.Click,
                                                                         LinkLabel9.Click, LinkLabel8.Click, LinkLabel7.Click, LinkLabel6.Click, LinkLabel5.Click, LinkLabel3.Click, LinkLabel2.Click, LinkLabel1.Click,
                                                                         LinkLabel13.Click, LinkLabel12.Click, LinkLabel11.Click, LinkLabel10.Click, LinkLabel15.Click, LinkLabel17.Click, LinkLabel16.Click, LinkLabel18.Click,
                                                                         LinkLabel19.Click,
                                                                         ToolStrip_LU03.Click, ToolStrip_LU06.Click, ToolStrip_LU01.Click, ToolStrip_LG01.Click, ToolStrip_LG02.Click, ToolStrip_LG03.Click, ToolStrip_LG04.Click,
                                                                         ToolStrip_LU05.Click, ToolStrip_DL15.Click, ToolStrip_LU81.Click, ToolStrip_LU82.Click, ToolStrip_LZ15.Click, ToolStrip_LG82.Click, ToolStrip_LG81.Click,
                                                                         ToolStrip_LG83.Click, ToolStrip_LG84.Click, ToolStrip_LU83.Click, ToolStrip_LU02.Click, ToolStrip_LU11.Click, ToolStrip_LU14.Click, ToolStrip_LU20.Click,
                                                                         ToolStrip_LU21.Click, ToolStrip_LU19.Click, ToolStrip_LU30.Click, ToolStrip_LU31.Click, ToolStrip_LU52.Click, ToolStrip_LU22.Click, ToolStrip_LU08.Click,
                                                                         ToolStrip_LU07.Click, ToolStrip_LU61.Click, ToolStrip_LU43.Click, ToolStrip_LU41.Click, ToolStrip_LU51.Click, ToolStrip_LU42.Click, ToolStrip_LZ01.Click,
                                                                         ToolStrip_LZ11.Click, ToolStrip_LZ13.Click, ToolStrip_LZ12.Click, ToolStrip_LS01.Click, ToolStrip_LS03.Click, ToolStrip_LS04.Click, ToolStrip_LS11.Click,
                                                                         ToolStrip_LS30.Click, ToolStrip_LS31.Click, ToolStrip_LS33.Click, ToolStrip_LS34.Click, ToolStrip_LS05.Click, ToolStrip_DL16.Click,
                                                                         LinkLabel4.Click, LinkLabel14.Click, ToolStripMenuItem1.Click, Button5.Click, LinkLabel20.Click, Button6.Click, LinkLabel22.Click, LinkLabel21.Click,
                                                                         ToolStrip_LS20.Click, ToolStrip_LS21.Click, Button10.Click, Button11.Click, Button12.Click, ToolStrip_F92.Click, ToolStrip_F93.Click,
                                                                         ToolStrip_LU54.Click, LinkLabel23.Click


        Dim strPgNm As String = ""              '起動PG名
        Dim strTanmatuNm As String = ""           '起動を妨げている端末名
        Dim strExeFileNm As String                  '起動するEXEファイル名
        Dim blnStartFl As Boolean                   '起動可否フラグ
        Dim strKeyNm As String = ""               '起動時コマンドライン引数
        Dim strDspKeyNm As String = ""            '既起動表示用KEY名
        Dim blnDoubleFl As Boolean = False          '二重起動可否フラグ
        Dim drPg As DataRow                         'プログラム情報DataRow
        Dim strExeFullPath As String                'EXEフルパス
        Dim strPgid As String                       '押下ボタンのプログラムID
        Dim lngHWnd As IntPtr                       'ハンドル最前面表示のPG
        Dim strErrMsg As String = ""                'エラーメッセージ

        Try

            strErrMsg = ""
            blnStartFl = False
            ' mstrPgid is cleared first, so Finally releases only a registration made during this
            ' click.
            strTanmatuNm = "" : strDspKeyNm = "" : mstrPgid = ""

            'ANIME追加
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor : Ani_ProgressRev1.StartDsp()


            'ＰＧＩＤ取得
            If sender.GetType().Name = "ToolStripMenuItem" Then
                ' A ToolStripMenuItem does not inherit Control, so its Tag is read through its own
                ' type.
                strPgid = CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag
            Else
                strPgid = CType(sender, Control).Tag
            End If

            drPg = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find(strPgid)
            ' With no row for the Tag, the click stops here, and Finally shows the message and
            ' re-enables the form.
            If drPg Is Nothing Then
                strErrMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If

            'プログラム名取得
            strPgNm = Trim(drPg("PG_NM"))

            '押下プログラムの実行ファイル名取得
            strExeFileNm = "FkHb_" & CStr(drPg("PG_ID")) & ".exe"

            '既起動チェック
            Select Case FK01_FncCheckHyojiPG(strPgid, lngHWnd, strErrMsg)
                ' When the display check returns 15, the window handle it filled is brought to the
                ' top and nothing is started. If bringing it forward fails, the message is dropped
                ' and Finally re-enables the form.
                Case 15
                    If FK01_FncToTopGamen(lngHWnd, strErrMsg) < 0 Then strErrMsg = "" : Exit Sub
                    Me.Enabled = True : Me.Cursor = Cursors.Default
                    Ani_ProgressRev1.EndDsp() : strErrMsg = ""
                    Exit Sub
            End Select

            'EXEフルパス
            strExeFullPath = ""
            ' The full path is needed both for the running-process comparison below and for
            ' Process.Start.
            Call Com05.Com05_PathBuild(gstrExeDirNm, strExeFileNm, strExeFullPath)

            'ProssesStart事前処理 既に起動しているプロセスと同じ場合は、重複不可のプロセスと認識する
            Try
                ' Processes are matched first by executable name without .exe and then by full
                ' path, so a same-named program from another folder does not block the launch. Any
                ' other failure during this scan is ignored, and the launch continues.
                Dim p() As Process = System.Diagnostics.Process.GetProcessesByName(strExeFileNm.Replace(".exe", ""))
                For Each pp As System.Diagnostics.Process In p
                    Dim strExePath As String
                    Try
                        ' Reading MainModule throws Win32Exception for processes whose modules
                        ' cannot be read; such a process gets an empty path and never matches.
                        strExePath = pp.MainModule.FileName
                    Catch ex As System.ComponentModel.Win32Exception
                        strExePath = ""     'Windowsのアプリには使用できない
                    End Try
                    If strExePath = strExeFullPath Then
                        Call FK01_WriteJikkoLog("プロセスからアクティブにしました " & strExeFullPath)
                        ' AppActivate by process ID brings the existing copy forward instead of
                        ' starting a second one.
                        AppActivate(pp.Id) : Me.Enabled = True : Me.Cursor = Cursors.Default
                        Ani_ProgressRev1.EndDsp() : strErrMsg = ""
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
            End Try

            ' The arguments are company code, login code, terminal code and terminal name,
            ' separated by single spaces, for example "01 0001 T01 PC1"; a terminal name that
            ' contains spaces reaches the child as more than one argument.
            strKeyNm = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName


            ' Terminal "AS01" skips registration entirely, so it never blocks on other terminals
            ' and leaves mstrPgid empty.
            If gstrTanmatu <> "AS01" Then
                Select Case FK01_FncEntry_PGID(strPgid, strTanmatuNm, strDspKeyNm, strErrMsg, blnDoubleFl)
                    ' A result of 0 registers the ID, which is kept in mstrPgid so Finally can
                    ' release it if the start then fails.
                    Case 0
                        mstrPgid = strPgid
                    ' A positive result blocks the launch. blnDoubleFl selects the "already shown"
                    ' wording; otherwise the "started on another terminal" wording is used, both
                    ' naming strDspKeyNm.
                    Case Is > 0
                        If blnDoubleFl Then
                            strErrMsg = "" & "『" & strDspKeyNm & "』 が表示中のため、" & vbCrLf & "" & "" &
                                    "『" & strPgNm & "』 を起動することはできません。"
                        Else
                            strErrMsg = "" & "他の端末で 『" & strDspKeyNm & "』 が起動されているため、" & vbCrLf & "" & "" &
                                    "この端末で 『" & strPgNm & "』 を起動することはできません。"

                        End If
                        Exit Sub
                    ' Negative results exit with whatever text the entry call left in strErrMsg.
                    Case Else
                        Exit Sub
                End Select
            End If

            'ProssesStart実行
            If Process.Start(strExeFullPath, strKeyNm) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started, and this message
                ' is put in front of any text already present.
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If
            ' After a successful start, blnStartFl stops Finally from re-enabling the form, so it
            ' stays disabled with the animation running while bgWorker runs.
            blnStartFl = True : bgWorker.RunWorkerAsync()


        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            'エラーメッセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Releases the registration made in this click whenever no process was started,
            ' including after an exception.
            If blnStartFl = False And Trim(mstrPgid) <> "" Then
                'プログラムが既に起動している
                Call FK01_FncClear_PGID(mstrPgid, strErrMsg)
            End If

            ' In a single-line If, all three colon-separated statements belong to Then, so the
            ' cursor and animation are restored together with Enabled.
            If blnStartFl = False Then Me.Enabled = True : Me.Cursor = Cursors.Default : Ani_ProgressRev1.EndDsp()

        End Try

    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which may cancel; this Catch covers only exceptions thrown out of
    ''' Close itself.
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd0.Click

        Dim strErrMsg As String = ""              'エラーメッセージ

        Try

            '終了処理
            Me.Close()

        Catch ex As Exception

            Me.Enabled = True : Me.Cursor = Cursors.Default
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            'エラーが発生している場合、アラートを表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    ''' <summary>
    ''' Refuses to close while a program window is shown, checked by calling the display check with
    ''' an empty program ID. A result of 15 shows a warning, brings that window forward and is
    ''' turned into 7, which takes the cancel path. Otherwise the end is written to the operation
    ''' log and the operation log table is deleted.
    ''' </summary>
    Private Sub frmSysMenu_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim strErrMsg As String = "" : Dim lngRtn As Integer : Dim lngHWnd As IntPtr

        Try

            'マウスカーソル砂時計 + 操作無効
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            'メニュー起動前にあらゆるプログラムが起動している可能性があり
            'メニュー起動後にも起動されている可能性があるのでここで終了できないものとする
            '起動中のプログラムSTART-------------------------------------------------------------------
            '画面表示チェック
            lngRtn = FK01_FncCheckHyojiPG("", lngHWnd, strErrMsg)
            ' A negative result is only shown as an error, and closing continues.
            If lngRtn < 0 Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If lngRtn = 15 Then
                MessageBox.Show("表示中の画面があります。" & vbCrLf & "メインメニュー終了の前に終了してください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' If bringing the window forward fails, the handler exits without setting
                ' e.Cancel, so the close goes ahead without the end log entry.
                If FK01_FncToTopGamen(lngHWnd, strErrMsg) < 0 Then : Exit Sub : End If
                lngRtn = 7
            End If
            '起動中のプログラムEND-------------------------------------------------------------------

            If lngRtn = 7 Then
                'マウスカーソル砂時計解除 + 操作解除
                Me.Enabled = True : Me.Cursor = Cursors.Default
                ' Cancelling keeps the menu open and usable, because the form was re-enabled just
                ' before.
                e.Cancel = True : Exit Sub
            End If

            '終了操作ログ書き込み
            Call FK01_WriteOpeLog("終了", "")

            '操作ログテーブル削除
            MDL_Menu_001.OpeLog_Delete()

        Catch ex As Exception

            ' Closing still proceeds after an exception, because e.Cancel is not set here.
            Me.Enabled = True : Me.Cursor = Cursors.Default
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally

            'エラーが発生している場合、アラートを表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the document panel from any of the five document buttons. At width 0 it restores the
    ''' width saved in New and widens the form by the same amount; otherwise it collapses the panel
    ''' and shrinks the form. For example, with a saved width of 200, a 615-pixel form becomes 815
    ''' and then 615 again. All five captions are set together, so the arrow agrees whichever tab is
    ''' shown.
    ''' </summary>
    Private Sub btnDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenDoc.Click, btnSeqDoc.Click, btnHandyDoc.Click, btnSirDoc.Click, btnZaiDoc.Click

        ' Double buffering is requested to reduce flicker while the form resizes, and it is set
        ' again on every click.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        If pnlDoc.Width = 0 Then
            btnRenDoc.Text = "管理帳票　《" : btnSeqDoc.Text = "管理帳票　《" : btnSirDoc.Text = "管理帳票　《" : btnZaiDoc.Text = "管理帳票　《" : btnHandyDoc.Text = "管理帳票　《" : pnlDoc.Width = C_npnlDocWidth
            Me.Width = Me.Width + C_npnlDocWidth : pnlDoc.Visible = True
        Else
            btnRenDoc.Text = "管理帳票　》" : btnSeqDoc.Text = "管理帳票　》" : btnSirDoc.Text = "管理帳票　》" : btnZaiDoc.Text = "管理帳票　》" : btnHandyDoc.Text = "管理帳票　》" : pnlDoc.Width = 0
            Me.Width = Me.Width - C_npnlDocWidth : pnlDoc.Visible = False
        End If

    End Sub

    'LinkLabelEvent サンプルコードURL "1-1　LinkLabelの使い方－基本編"
    Private Sub LinkLabelMouseHover(sender As Object, e As EventArgs) _
    Handles lblUriDoc_21.MouseHover, lblUriDoc_9.MouseHover,
            lblUriDoc_20.MouseHover, lblUriDoc_19.MouseHover, lblUriDoc_18.MouseHover,
            lblUriDoc_17.MouseHover, lblUriDoc_16.MouseHover, lblUriDoc_14.MouseHover,
            lblUriDoc_13.MouseHover, lblUriDoc_12.MouseHover, lblUriDoc_11.MouseHover,
            lblUriDoc_10.MouseHover, lblUriDoc_8.MouseHover, lblUriDoc_7.MouseHover,
            lblUriDoc_6.MouseHover, lblUriDoc_5.MouseHover, lblUriDoc_4.MouseHover,
            lblUriDoc_3.MouseHover, lblUriDoc_2.MouseHover, lblUriDoc_1.MouseHover,
            lblSirDoc_7.MouseHover, lblSirDoc_8.MouseHover, lblSirDoc_6.MouseHover,
            lblSirDoc_5.MouseHover, lblSirDoc_4.MouseHover, lblSirDoc_3.MouseHover,
            lblSirDoc_2.MouseHover, lblSirDoc_1.MouseHover,
            lblZaiDoc_3.MouseHover, lblZaiDoc_1.MouseHover,
            LinkLabel9.MouseHover, LinkLabel8.MouseHover, LinkLabel7.MouseHover,
            LinkLabel6.MouseHover, LinkLabel5.MouseHover, LinkLabel3.MouseHover,
            LinkLabel2.MouseHover, LinkLabel1.MouseHover, LinkLabel13.MouseHover,
            LinkLabel12.MouseHover, LinkLabel11.MouseHover, LinkLabel10.MouseHover,
            LinkLabel15.MouseHover, LinkLabel17.MouseHover, LinkLabel16.MouseHover,
            LinkLabel18.MouseHover, LinkLabel19.MouseHover, LinkLabel4.MouseHover,
            LinkLabel14.MouseHover, LinkLabel20.MouseHover, LinkLabel22.MouseHover,
            LinkLabel21.MouseHover


        ' The handler list covers only the fixed link labels, not those created in TsutiKousin;
        ' the cast requires every listed sender to be a LinkLabel.
        Dim lable As LinkLabel
        lable = CType(sender, System.Windows.Forms.LinkLabel)
        lable.LinkColor = Color.FromArgb(&HD1, &H16, &H70) ' 色はマウスオーバーしたときのものです。

    End Sub

    Private Sub LabelMouseLeave(sender As Object, e As EventArgs) _
    Handles lblUriDoc_21.MouseLeave, lblUriDoc_9.MouseLeave,
            lblUriDoc_20.MouseLeave, lblUriDoc_19.MouseLeave, lblUriDoc_18.MouseLeave,
            lblUriDoc_17.MouseLeave, lblUriDoc_16.MouseLeave, lblUriDoc_14.MouseLeave,
            lblUriDoc_13.MouseLeave, lblUriDoc_12.MouseLeave, lblUriDoc_11.MouseLeave,
            lblUriDoc_10.MouseLeave, lblUriDoc_8.MouseLeave, lblUriDoc_7.MouseLeave,
            lblUriDoc_6.MouseLeave, lblUriDoc_5.MouseLeave, lblUriDoc_4.MouseLeave,
            lblUriDoc_3.MouseLeave, lblUriDoc_2.MouseLeave, lblUriDoc_1.MouseLeave,
            lblSirDoc_7.MouseLeave, lblSirDoc_8.MouseLeave, lblSirDoc_6.MouseLeave,
            lblSirDoc_5.MouseLeave, lblSirDoc_4.MouseLeave, lblSirDoc_3.MouseLeave,
            lblSirDoc_2.MouseLeave, lblSirDoc_1.MouseLeave,
            lblZaiDoc_3.MouseLeave, lblZaiDoc_1.MouseLeave,
            LinkLabel9.MouseLeave, LinkLabel8.MouseLeave, LinkLabel7.MouseLeave,
            LinkLabel6.MouseLeave, LinkLabel5.MouseLeave, LinkLabel3.MouseLeave,
            LinkLabel2.MouseLeave, LinkLabel1.MouseLeave, LinkLabel13.MouseLeave,
            LinkLabel12.MouseLeave, LinkLabel11.MouseLeave, LinkLabel10.MouseLeave,
            LinkLabel15.MouseLeave, LinkLabel17.MouseLeave, LinkLabel16.MouseLeave,
            LinkLabel18.MouseLeave, LinkLabel19.MouseLeave, LinkLabel4.MouseLeave,
            LinkLabel14.MouseLeave, LinkLabel20.MouseLeave, LinkLabel22.MouseLeave,
            LinkLabel21.MouseLeave

        Dim lable As LinkLabel
        lable = CType(sender, System.Windows.Forms.LinkLabel)
        ' Restores the normal link colour that the hover handler replaced.
        lable.LinkColor = Color.MidnightBlue

    End Sub


    ''' <summary>
    ''' Counts bytes in Shift_JIS, where half-width characters take one byte and full-width
    ''' characters two, so 10 full-width characters give 20. TsutiKousin uses the count to estimate
    ''' how many lines a notice wraps to.
    ''' </summary>
    Private Function SearchByte(ByVal s As String) As Integer
        'バイトを調べる

        Dim myEncoding As System.Text.Encoding =
        System.Text.Encoding.GetEncoding("Shift_JIS")

        Return myEncoding.GetByteCount(s)


    End Function

    ''' <summary>
    ''' Reads tab-separated notice lines from Info.txt in the data folder and adds a LinkLabel to
    ''' pnlInfoMain for each line whose date column is still in the future. The labels are stacked
    ''' downward, and if any were added, pnlInfo opens and the form widens. Column 1 is the title,
    ''' column 2 the date, columns 3 and 4 the text lines, and the optional column 5 a URL kept in
    ''' Tag. A missing or unreadable file returns at once and leaves the panel closed.
    ''' </summary>
    Public Function TsutiKousin() As String

        Dim strErrMsg As String = ""              'エラーメッセージ
        Dim intRtn As Integer = -255                'メソッド戻り値
        Dim blnFind As Boolean = False              'ファイルサーチーフラグ

        Try
            Dim sPoint As System.Drawing.Point
            ' The first label goes at (4, 8), and each later one is placed below its predecessor.
            sPoint = New Point(4, 8)
            Dim readText() As String

            Try
                ' Code page 932 is Shift_JIS, the same encoding SearchByte counts in.
                readText = IO.File.ReadAllLines(gstrDirNm & "\" & "Info.txt", System.Text.Encoding.GetEncoding(932))
            Catch ex As Exception
                Return intRtn
            End Try

            '行毎に一行ずつ読み込む
            Dim sp() As String = Nothing
            For i As Integer = 0 To readText.Length - 1
                ' A line with fewer than five columns makes an index access throw; the outer Catch
                ' reports it, and the remaining lines are not read.
                sp = readText(i).Split(vbTab)

                ' A notice is shown only while its date is later than the current time, so the
                ' date works as an end date.
                If Com06_ToDate(sp(2), DATESTR_TYPE.SLASH_YMD) > Now Then

                    ' The InfoLinkLabel field is overwritten on each match, so after the loop it
                    ' refers only to the last label; the earlier ones remain in
                    ' pnlInfoMain.Controls.
                    InfoLinkLabel = New System.Windows.Forms.LinkLabel()
                    InfoLinkLabel.Name = "LinkLabel" & i
                    InfoLinkLabel.Text = "■" & sp(1) & vbNewLine & sp(3) & vbNewLine & sp(4)

                    InfoLinkLabel.AutoSize = False

                    ' With a URL the label keeps its link and underlines on hover; without one,
                    ' LinkArea(0, 0) leaves no clickable text and it is drawn in plain black.
                    If sp.Length >= 6 AndAlso sp(5).Trim <> "" Then
                        InfoLinkLabel.Tag = sp(5)   'Url
                        InfoLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline   '下線ホバー表示
                    Else
                        InfoLinkLabel.LinkArea = New LinkArea(0, 0)                                     'リンクを無効化
                        InfoLinkLabel.ForeColor = Color.Black
                        InfoLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
                    End If

                    '--------------------文字数でラベルの高さを設定して改行に備える------------------------
                    Dim h As Integer = CInt(Math.Ceiling(SearchByte(sp(4)) / 30) + 2) * 12

                    ' Height h gives one 12-pixel line for each started 30 bytes of the fourth
                    ' column plus two more lines. For example, 45 bytes gives Ceiling(1.5) = 2,
                    ' plus 2 is 4, and 4 times 12 is 48 pixels.
                    InfoLinkLabel.Size = New System.Drawing.Size(185, h)

                    InfoLinkLabel.Location = sPoint
                    'フォームのControlsコレクションに追加.
                    Me.pnlInfoMain.Controls.Add(InfoLinkLabel)

                    blnFind = True

                    Dim siz As System.Drawing.Size
                    siz = InfoLinkLabel.Size
                    Dim pnt As System.Drawing.Point
                    pnt = InfoLinkLabel.Location
                    ' Leaves a 10-pixel gap, so a first label at y = 8 with height 48 puts the
                    ' next at y = 66.
                    sPoint = New Point(4, pnt.Y + siz.Height + 10)

                    'LinkLabelをクリックしたときのイベントハンドラを追加
                    AddHandler InfoLinkLabel.Click, New System.EventHandler(AddressOf InfoLinkLabel_Click)

                End If
            Next

            'インフォラベルがある場合パネルを開く
            If blnFind Then
                ' Uses the width saved in New, because Load collapsed the panel to 0 before this
                ' method runs.
                pnlInfo.Width = C_npnlInfoWidth
                Me.Width = Me.Width + C_npnlInfoWidth
                pnlInfo.Visible = True
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            ' Exit Try goes straight to Finally, which shows the built message.
            Exit Try
        Finally
            'エラーメッセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return intRtn

    End Function
End Class
