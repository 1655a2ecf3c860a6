' Handles the main menu form's clicks. It opens link targets, highlights the chosen side-menu
' button and selects the tab pages whose Tag matches it, and filters drop-down menu items by the
' program table, permissions, option flags and database server mode. It also opens modal dialogs
' or starts external executables. Each launcher checks whether the target program is already
' shown, starts it, then polls ReadPgHandle every 100 ms until the result is not 15 or a retry
' limit is passed. menuItemopelog_Click also starts bgWorker: DoWork repeats that poll for
' mstrPgid and RunWorkerCompleted restores the form. Most methods collect errors in strMessage and
' show them once in Finally.
Imports FKHB_dbHense_Sollaza.CommonModule

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region " 定数定義 "
#End Region
#Region " 変数定義 "
#End Region
#Region " コントロール "
#End Region
#Region "会社情報画面"
    ''' <summary>
    ''' Opens whatever the clicked LinkLabel holds in its Tag, using the shell through
    ''' single-argument Process.Start. A Tag of Nothing compares equal to "" in VB, so it returns
    ''' quietly just like an empty Tag. The implicit casts of sender and Tag throw if either has
    ''' another type, which ends in the message box.
    ''' </summary>
    Private Sub InfoLinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strMessage As String = ""
        Try
            Dim lLink As LinkLabel = sender
            Dim strhref As String = lLink.Tag
            If strhref = "" Then Exit Sub
            ' The link is marked visited before the launch, so it stays marked even if
            ' Process.Start then throws.
            lLink.LinkVisited = True
            System.Diagnostics.Process.Start(strhref)

        Catch ex As Exception
            ' The StackTrace is created inside the Catch, so frame 0 is this handler, not where
            ' the exception arose. The message therefore names this method's declaring type and
            ' name, followed by the fixed line asking the user to contact the administrator.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & _
                "管理者に連絡してください" & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            ' Shown in Finally so that one dialog covers any failure; nothing appears when
            ' strMessage was never filled.
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region
#Region " 関数名 : btnMenu_Click "
    ''' <summary>
    ''' 機能      : メニューボタンがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成      : 2011.04.07
    ''' </hisotry>
    Private Sub btnMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenuRen.Click,
                                                    btnMenuSir.Click,
                                                    btnMenuZai.Click,
                                                    btnMenuKai.Click,
                                                    btnMenuMst.Click,
                                                    btnMenuRireki.Click,
                                                    btnMenuSys.Click,
                                                    btnMenuHandy.Click _
                                                    , btnMenuSeq.Click

        Dim strMessage As String = ""
        ' -1 stands for no matching tab page; the selection steps below skip a control whose index
        ' stays -1.
        Dim iSelectIndex As Integer = -1
        Dim iSelectTyouhyouIndex As Integer = -1

        Try
            Dim sBtn As Button = sender

            'ボタンカラーの制御
            '-------------------------------------------------------
            Dim cBtn As Control
            ' The button matched by Name gets the dark colour (40, 74, 102). Every other control
            ' in pnlflowMenu is reset to SteelBlue, so only one button looks selected at a time.
            For Each cBtn In pnlflowMenu.Controls
                If sBtn.Name = cBtn.Name Then
                    cBtn.BackColor = System.Drawing.Color.FromArgb(40, 74, 102)
                Else
                    cBtn.BackColor = System.Drawing.Color.SteelBlue
                End If
            Next
            '-------------------------------------------------------

            'タブの選択

            '業務メニュー
            For i As Integer = 0 To tabMenu.TabCount - 1
                ' Tags are compared as strings and the loop does not stop at a match, so if
                ' several pages share a Tag the last one wins. A button and a page that both lack
                ' a Tag also compare equal.
                If CStr(sBtn.Tag) = CStr(tabMenu.TabPages(i).Tag) Then
                    iSelectIndex = i
                End If
            Next

            '帳票メニュー
            For i As Integer = 0 To TabTyouhyou.TabCount - 1
                ' Searched independently of tabMenu, so one button can switch a page in both tab
                ' controls at once.
                If CStr(sBtn.Tag) = CStr(TabTyouhyou.TabPages(i).Tag) Then
                    iSelectTyouhyouIndex = i
                End If
            Next

            '選択されているタブの切り替え

            If iSelectIndex <> -1 Then tabMenu.SelectedTab = tabMenu.TabPages(iSelectIndex)

            ' With no matching report page, the report tab keeps its current selection.
            If iSelectTyouhyouIndex <> -1 Then TabTyouhyou.SelectedTab = TabTyouhyou.TabPages(iSelectTyouhyouIndex)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
#Region " EventHandling bgWorker_DoWork "
    ''' <summary>
    ''' Runs on the BackgroundWorker thread started by menuItemopelog_Click and waits for the
    ''' program id held in mstrPgid. The message box in Finally is raised from that thread.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Dim strMessage As String = ""
        Try
            e.Result = -255

            Dim iRtn As Integer = -255

            'パラメータのチェック
            If gstrTanmatu = "AS01" Then
                ' On terminal AS01 the launcher skips the entry check and leaves mstrPgid empty,
                ' so there is nothing to wait for. Exit Try still passes through Finally.
                System.Threading.Thread.Sleep(50)
                Exit Try
            End If


            Dim cnt As Integer = 0

            ' Each poll sleeps 100 ms first. A result of 15 counts as still pending, and after 101
            ' pending results (roughly 10 s plus call time) the loop stops without a message.
            Do While (True)
                System.Threading.Thread.Sleep(100)
                iRtn = ReadPgHandle(mstrPgid, strMessage)
                If iRtn = 15 Then
                    cnt = cnt + 1
                    If cnt > 100 Then
                        Exit Do
                    End If
                ElseIf iRtn <> 0 Then
                    ' Any other non-zero result leaves at once. Exit Sub inside Try still runs
                    ' Finally, so any text ReadPgHandle put in strMessage is shown.
                    Exit Sub
                Else
                    Exit Do
                End If
            Loop

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub
#End Region
#Region " EventHandling bgWorker_ProgressChanged "
    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged

    End Sub
#End Region
#Region " EventHandling bgWorker_RunWorkerCompleted "
    ''' <summary>
    ''' Runs after DoWork finishes and re-enables the form. The Try block is empty, so all the work
    ''' happens in Finally.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        Dim strMessage As String = ""

        Try

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' EndDsp matches the StartDsp in menuItemopelog_Click on the path that starts
            ' bgWorker; the other early exits there end the animation themselves or not at all.
            Ani_ProgressRev1.EndDsp()
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
#Region " 関数名 : SetSyoriToolStrip "
    ''' <summary>
    ''' 機能        : スドリップメニューの表示制御
    ''' </summary>    
    ''' <hisotry>
    ''' 作成      : 2013.10.31
    ''' </hisotry>
    Private Function SetSyoriToolStrip(ByVal targetMenuItem As ToolStripMenuItem) As Integer

        ' The function returns -255 until the whole walk completes and then 0. An exception leaves
        ' -255 after its message is shown.
        SetSyoriToolStrip = -255

        Dim strMessage As String = ""

        Try
            Dim cnt As Integer
            ' Walks the direct drop-down items and handles an item's children before the item
            ' itself, so nested menus are processed depth first. The exact type-name test skips
            ' separators and any class derived from ToolStripMenuItem.
            For cnt = 0 To targetMenuItem.DropDownItems.Count - 1
                If targetMenuItem.DropDownItems.Item(cnt).GetType.Name = "ToolStripMenuItem" Then
                    Dim DI As ToolStripMenuItem = CType(targetMenuItem.DropDownItems.Item(cnt), ToolStripMenuItem)
                    If DI.DropDownItems.Count <> 0 Then
                        SetSyoriToolStrip(DI)
                    End If
                    ' This hide can be undone just below: if the same item has a Tag found in
                    ' m_dsPg, it is set visible again.
                    If DI.Text = "ハンディ管理帳票" AndAlso gunyHANDY_OPTION = 0 Then
                        DI.Visible = False
                    End If

                    If DI.Tag IsNot Nothing Then
                        Dim strPgID As String = DI.Tag.ToString
                        ' Rows.Find needs a primary key on m_dsPg.Tables(0), and the Tag text
                        ' serves as the key value. Items whose id has no row are hidden, and items
                        ' with no Tag keep their visibility.
                        Dim drPg As DataRow = m_dsPg.Tables(0).Rows.Find(strPgID)
                        If drPg IsNot Nothing Then
                            ' A found item is made visible first; the permission test below can
                            ' hide it again.
                            DI.Visible = True
                            'ログインユーザーの処理区分の設定
                            If gstrInpMan = "9999" Then
                                ' Input person 9999 skips the permission test, so the item stays
                                ' visible and is enabled.
                                DI.Enabled = True
                            Else
                                ' KYOKA_KBN_Login = -1 makes FK01_Kengen_CanUse use KYOKA_KBN
                                ' instead. For example, Login -1 with KYOKA_KBN 3 gives
                                ' FK01_Kengen_CanUse(3), while Login 5 gives
                                ' FK01_Kengen_CanUse(5). A DBNull in either column makes CInt
                                ' throw, which ends the walk through Catch.
                                If CInt(drPg.Item("KYOKA_KBN_Login")) = -1 Then
                                    DI.Visible = FK01_Kengen_CanUse(CInt(drPg.Item("KYOKA_KBN")))
                                Else
                                    DI.Visible = FK01_Kengen_CanUse(CInt(drPg.Item("KYOKA_KBN_Login")))
                                End If
                            End If
                        Else
                            DI.Visible = False
                        End If
                        ' This runs after the permission rules, so with gunyMIHARAI_OPTION = 0 any
                        ' id listed in m_mihaPgID is hidden, even for user 9999.
                        If gunyMIHARAI_OPTION = 0 Then
                            If m_mihaPgID.Contains(strPgID) = True Then
                                DI.Visible = False
                            End If
                        End If
                    End If
                End If
            Next


            '正常終了
            SetSyoriToolStrip = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function
#End Region
#Region " 関数名 : SetSyoriToolStrip_other "
    ''' <summary>
    ''' 機能        : スドリップメニューの表示制御
    ''' </summary>    
    ''' <hisotry>
    ''' 作成      : 2013.10.31
    ''' </hisotry>
    Private Function SetSyoriToolStrip_other(ByVal targetMenuItem As ToolStripMenuItem) As Integer
        ' Uses the same -255/0 result as SetSyoriToolStrip.
        SetSyoriToolStrip_other = -255

        Dim strMessage As String = ""

        Try
            ' Tests captions on this level only. Items with children are passed to
            ' SetSyoriToolStrip, not to this function, so their nested items get the program-table
            ' and permission rules rather than the server-mode checks below.
            For cnt As Integer = 0 To targetMenuItem.DropDownItems.Count - 1
                If targetMenuItem.DropDownItems.Item(cnt).GetType.Name = "ToolStripMenuItem" Then
                    Dim DI As ToolStripMenuItem = CType(targetMenuItem.DropDownItems.Item(cnt), ToolStripMenuItem)
                    If DI.DropDownItems.Count <> 0 Then
                        SetSyoriToolStrip(DI)
                    End If
                    ' In Self server mode the license item is shown and the auto-update and
                    ' remote-maintenance items are hidden; in any other mode it is the reverse. So
                    ' within this function the two groups never show together.
                    If DI.Text = "ライセンス追加・延長" Then
                        If GcnnMain.m_DBServerFl <> Com01Def.genmDBServerFl.Self Then
                            DI.Visible = False
                        End If
                    End If
                    ' The caption comparison includes the mnemonic marker, so this literal must
                    ' match the item's Text exactly, ampersand included.
                    If DI.Text = "自動更新設定(&J)" Then
                        If GcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                            DI.Visible = False
                        End If
                    End If
                    If DI.Text = "リモート保守ソフト" Then
                        If GcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                            DI.Visible = False
                        End If
                    End If
                End If
            Next

            '正常終了
            SetSyoriToolStrip_other = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
#End Region
#Region " 会社 : menuItemKaisya_Click "
    ''' <summary>
    ''' 機能        : メニューの会社メニューがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2013.10.15
    ''' </hisotry>
    Private Sub menuItemKaisya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemKaisya.Click

        Dim iRtn As Integer
        Dim strMessage As String = ""
        Dim nwindowHandle As System.IntPtr

        Try
            'プログラムの二重起動チェック
            iRtn = FK01_FncCheckHyojiPG("", nwindowHandle, strMessage)
            ' The duplicate check is given an empty program id. A negative result is shown as an
            ' error. A result of 15 means a screen is still open, and the company change is
            ' refused until every screen is closed.
            If iRtn < 0 Then
                MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                If iRtn = 15 Then
                    MessageBox.Show("表示中の画面があります。" & vbCrLf & "先に全ての画面を閉じてください。" _
                                                                , C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            '会社選択
            Dim frmKaisya As New frmKaisyaSet
            ' The modal company dialog comes first. After it closes, the caption, operation info,
            ' processing buttons and login buttons are refreshed in that order, and each step
            ' stops the handler on a negative result.
            frmKaisya.ShowDialog()
            frmKaisya.Dispose()

            'タイトルの再設定
            Me.Text = "メインメニュー    " & gstrFormCaption
            '運営情報の取得
            iRtn = FK01_GetUnyoInfoComm(strMessage)
            ' Exits here without a separate dialog; any text the call put in strMessage is shown
            ' by Finally.
            If iRtn < 0 Then
                Exit Sub
            End If

            '処理ボタンの制御
            iRtn = SetSyoriBtn(strMessage)
            If iRtn < 0 Then
                Exit Sub
            End If

            'ログインボタンの制御
            iRtn = Login_InitButton(strMessage)
            If iRtn < 0 Then
                Exit Sub
            End If

            '端末名の表示は、ログインした後
            Dim LnkName As String = ""

            ' Cloud and Self get their own connection labels, and every other server mode falls
            ' into the LAN label.
            If GcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                LnkName = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure"
            ElseIf GcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                LnkName = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure(Self)"
            Else
                LnkName = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : LAN"
            End If
            stlblTanmatu.Text = LnkName

            ' The login id and name are appended, then the version: m_VerChkFileNm with every
            ' ".txt" removed, so "Ver1.2.txt" becomes "Ver1.2".
            stlblTanmatu.Text = stlblTanmatu.Text & "  /ﾛｸﾞｲﾝ ： " & gstrInpMan & " " & m_InpManNm

            'バージョンの表示
            stlblTanmatu.Text = stlblTanmatu.Text & "  / " & m_VerChkFileNm.Replace(".txt", "")


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region
#Region " 端末稼働状況管理 : menuItemTanmatu_Click "
    ''' <summary>
    ''' 機能        : メニューの端末稼働状況管理がクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2013.01.23
    ''' </hisotry>
    Private Sub menuItemTanmatu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemTanmatu.Click

        Dim strMessage As String = ""

        ' Writes the operation log entry before the form opens, so the launch is logged even if
        ' the form then fails.
        Try
            'メニュー起動操作ログを登録
            FK01_WriteOpeLog("起動", "端末稼働状況表示")

            'メニュー起動
            Dim frmTan As New frmTanmatuState
            frmTan.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            frmTan.Dispose()


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region
#Region " 自動更新設定 : menuItemAutoUpdate_Click "
    Private Sub menuItemAutoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemAutoUpdate.Click

        Dim strMessage As String = ""

        ' Follows the same pattern: log first, then a modal form that is disposed after it closes.
        Try
            'メニュー起動操作ログを登録
            FK01_WriteOpeLog("起動", "自動更新設定")

            'メニュー起動
            Dim frmSet As New frmAutoUpdate
            frmSet.ShowDialog()
            frmSet.Dispose()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region
#Region " ライセンス追加・延長 : menuItemLicense_Click"
    ''' <summary>
    ''' 機能        : メニューのライセンス追加・延長がクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2013.10.15
    ''' </hisotry>
    Private Sub menuItemLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemLicense.Click

        Dim strMessage As String = ""

        Try
            Dim strSyoriFileNm As String = ""
            ' Com05_PathBuild joins this file name to FK01.gstrExeDirNm and puts the full path in
            ' strSyoriFileNm.
            Dim strExeFileNm As String = "FkHb_C02.exe"

            '実行するプログラム名の作成
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, strExeFileNm, strSyoriFileNm)

            'プログラムの起動
            If Process.Start(strSyoriFileNm) Is Nothing Then
                ' Process.Start returns Nothing when it does not start a new process, and that
                ' case is reported as a launch failure. strMessage is still empty here, so only
                ' the fixed text appears.
                strMessage = "プログラムの起動に失敗しました。" & vbCrLf & strMessage
            End If


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub
#End Region
#Region " 会社データ作成 : menuItemInsKaisya_Click "
    ''' <summary>
    ''' 機能        : メニューの会社データ作成クリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2013.11.01
    ''' </hisotry>
    Private Sub menuItemInsKaisya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemInsKaisya.Click

        Dim strParam As String
        Dim iRtn As Integer
        Dim strMessage As String = ""
        Dim nwindowHandle As System.IntPtr
        Dim strCenterPg As String = ""

        Try
            ' The form stays disabled with a wait cursor for the whole launch and poll; Finally
            ' restores both on every path, including the early exits.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'パラメータ「会社コード+入力担当者コード+端末名+運用PC名」をセットします。
            strParam = "9999 " & _
                       gstrInpMan & " " & _
                       gstrTanmatu & " " & _
                       gstrTanmatuName

            'プログラムの二重起動チェック
            strCenterPg = "C01"
            ' The child receives four space-separated fields with a fixed first field of 9999. For
            ' example, input person 0012, terminal T01 and PC name PC-A give "9999 0012 T01 PC-A".
            ' A value containing a space would split into extra command-line arguments. C01 is
            ' both the duplicate-check id and the id polled below.
            iRtn = FK01_FncCheckHyojiPG(strCenterPg, nwindowHandle, strMessage)
            If iRtn < 0 Then
                Exit Sub
            Else
                If iRtn = 15 Then
                    MessageBox.Show("会社データ作成表示中です。先に閉じてください",
                                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            'プログラムの起動
            If Process.Start(m_exePath__InsKaisya, strParam) Is Nothing Then
                strMessage = "プログラムの起動に失敗しました。" & vbCrLf & strMessage
                Exit Sub
            End If

            Dim iChk As Integer = 0

            ' Polls on the UI thread, unlike DoWork. While the result is 15 the loop allows 51
            ' polls (about 5 s); after that it gives up quietly. 0 ends the wait, and any other
            ' value leaves with ReadPgHandle's message.
            Do While (True)
                '起動チェック
                System.Threading.Thread.Sleep(100)
                iRtn = ReadPgHandle(strCenterPg, strMessage)
                If iRtn = 15 Then
                    iChk = iChk + 1
                    If iChk > 50 Then
                        Exit Do
                    End If
                ElseIf iRtn <> 0 Then
                    Exit Sub
                Else
                    Exit Do
                End If
            Loop

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try


    End Sub
#End Region
#Region " 会社データ削除 : menuItemDelKaisya_Click "
    ''' <summary>
    ''' 機能        : メニューの会社データ削除がクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2013.11.01
    ''' </hisotry>
    Private Sub menuItemDelKaisya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemDelKaisya.Click

        Dim strMessage As String = ""

        ' Logs the launch, then shows the modal form and disposes it after it closes.
        Try
            'メニュー起動操作ログを登録
            FK01_WriteOpeLog("起動", "会社データ削除")

            'メニュー起動
            Dim frmDK As New frmDelKaisyaData
            frmDK.ShowDialog()
            frmDK.Dispose()


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub
#End Region
#Region " テストデータ削除 : menuItemDelDenData_Click "
    ''' <summary>
    ''' 機能        : メニューのテストデータ削除がクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2013.11.01
    ''' </hisotry>
    Private Sub menuItemDelDenData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemDelDenData.Click

        Dim strMessage As String = ""

        ' Follows the same log, show modally and dispose sequence as the other dialog launchers.
        Try
            'メニュー起動操作ログを登録
            FK01_WriteOpeLog("起動", "テストデータ削除")

            'メニュー起動
            Dim frmDT As New frmDelDenData
            frmDT.ShowDialog()
            frmDT.Dispose()


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
#Region " 業務マニュアル : ToolStripMenuItem_GyomuManual_Click "
    ''' <summary>
    ''' 機能        : メニューの業務マニュアルがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2014.03.06
    ''' </hisotry>
    Private Sub ToolStripMenuItem_GyomuManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_GyomuManual.Click


        Dim strMessage As String = ""

        Try
            ' The relative path is resolved against the process's current directory, not the
            ' executable folder. The shell opens the .htm file with its associated program. A
            ' missing file throws, and Finally shows the error.
            System.Diagnostics.Process.Start("..\Manual\G_mokuji(rental).htm")

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub
#End Region
#Region " 操作マニュアル : ToolStripMenuItem_SousaManual_Click "
    ''' <summary>
    ''' 機能        : メニューの操作マニュアルがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    ''' <hisotry>
    ''' 作成    : 2014.03.06
    ''' </hisotry>
    Private Sub ToolStripMenuItem_SousaManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_SousaManual.Click


        Dim strMessage As String = ""

        Try
            ' The relative path resolves the same way as the other manual, against the current
            ' directory.
            System.Diagnostics.Process.Start("..\Manual\S_mokuji(rental).htm")
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub
#End Region
#Region " 操作ログ : menuItemopelog_Click "
    ''' <summary>
    ''' 機能        : メニューの操作ログがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクト</param>
    ''' <param name="e">イベントに関連付けられている EventArgs オブジェクト</param>
    Private Sub menuItemopelog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemOpelog.Click

        Dim strMessage As String = ""
        Dim chk_Flg As Boolean = False

        Dim iRtn As Integer
        Dim nwindowHandle As System.IntPtr
        Dim myProcess As Process
        Dim myProcesses As Process()
        Dim strMypath As String = ""
        Try
            strMessage = ""
            Dim strParam As String
            Dim strBlockTanmatuNm As String = ""
            Dim strBlockPgNm As String = ""
            Dim drpg_kanri As DataRow

            ' Cleared first so that DoWork, which reads mstrPgid, only sees C16 once the entry
            ' check below has assigned it.
            mstrPgid = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' The progress animation starts here. The already-running paths end it directly, and
            ' the launch path leaves the ending to RunWorkerCompleted.
            Ani_ProgressRev1.StartDsp()

            Dim btn As Object = sender
            Dim typ As System.Type = btn.GetType

            Dim strPgname As String
            Dim strFileNm As String

            '実行するプログラムのパスを作成
            drpg_kanri = m_dsPg.Tables(0).Rows.Find("C16")
            ' Program id C16 must exist in m_dsPg. Its PG_NM supplies the name used in refusal
            ' messages, and its PG_ID builds the executable name, so PG_ID C16 gives FkHb_C16.exe.
            If drpg_kanri Is Nothing Then
                strMessage = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If
            strPgname = Trim(CStr(drpg_kanri.Item("PG_NM")))
            strFileNm = "FkHb_" & CStr(drpg_kanri.Item("PG_ID")) & ".exe"

            'プログラムの二重起動チェック
            iRtn = FK01_FncCheckHyojiPG("C16", nwindowHandle, strMessage)
            ' A result of 15 means C16's window is already shown, so it is brought to the front
            ' instead of starting a second copy.
            If iRtn = 15 Then
                'ウィンドウハンドルからアクティブにする
                '----------------------------------------------------------
                If FK01_FncToTopGamen(nwindowHandle, strMessage) < 0 Then
                    Exit Sub
                End If

                '正常終了
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
                Exit Sub
                '----------------------------------------------------------
            End If

            ' Builds the full path used both to match running processes and to start the program.
            Com05.Com05_PathBuild(gstrExeDirNm, strFileNm, strMypath)

            'プロセスから調べる
            Try

                ' GetProcessesByName needs the name without ".exe". Each match is then compared by
                ' full module path, so a program of the same name started from another folder does
                ' not count.
                myProcesses = Process.GetProcessesByName(strFileNm.Replace(".exe", ""))

                For Each myProcess In myProcesses
                    Dim strProcessPath As String

                    Try
                        ' Reading MainModule can throw Win32Exception for a process this one
                        ' cannot inspect; such a process is treated as not matching.
                        strProcessPath = myProcess.MainModule.FileName
                    Catch wex As System.ComponentModel.Win32Exception
                        strProcessPath = ""
                    End Try

                    If strProcessPath = strMypath Then
                        '既に起動している場合はアクティブにして抜ける
                        FK01_WriteJikkoLog("プロセスからアクティブにしました " & strMypath)
                        ' Brings the running copy to the front by process id, then restores the
                        ' form and leaves without launching.
                        AppActivate(myProcess.Id)

                        '正常終了
                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        Ani_ProgressRev1.EndDsp()
                        Exit Sub

                    End If
                Next
            Catch ex As Exception
            End Try


            'パラメータ「会社コード+入力担当者コード+端末名」をセットします。
            '-------------------------------------------------------------
            strParam = gstrKaiCd & " " & _
                       gstrInpMan & " " & _
                       gstrTanmatu & " " & _
                       gstrTanmatuName

            '起動できるかチェック
            '--------------------------------------------------------------------------------

            If gstrTanmatu <> "AS01" Then

                ' The entry is registered only when the terminal is not AS01. A result of 0 stores
                ' C16 in mstrPgid for the background wait. A positive result means another program
                ' blocks the launch, and chk_Flg chooses between the same-login wording and the
                ' other-terminal wording. A negative result exits, showing whatever message the
                ' call set.
                iRtn = FK01_FncEntry_PGID("C16", strBlockTanmatuNm, strBlockPgNm, strMessage, chk_Flg)
                Select Case iRtn

                    Case 0
                        mstrPgid = "C16"

                    Case Is > 0 '他で起動中(同一ログインと他でログイン中を判別)
                        If chk_Flg = True Then
                            strMessage = "『" & strBlockPgNm & "』" & " が表示中のため、" & vbCrLf & _
                                        "『" & strPgname & "』 を起動することはできません。"
                        Else
                            strMessage = "他の端末で 『" & strBlockPgNm & "』 が起動されているため、" & vbCrLf & _
                                        "この端末で 『" & strPgname & "』 を起動することはできません。"
                        End If
                        Exit Sub

                    Case Else
                        Exit Sub

                End Select
            End If
            '-------------------------------------------------------------------------------------

            'プログラムの起動
            If Process.Start(strMypath, strParam) Is Nothing Then
                strMessage = "プログラムの起動に失敗しました。" & vbCrLf & strMessage
                Exit Sub
            Else
                'プログラムの起動が正常に行われたかの確認は別スレッドで行う
                bgWorker.RunWorkerAsync()
                ' bgWorker polls mstrPgid on its own thread while this loop also polls C16 on the
                ' UI thread, up to 51 × 100 ms. A non-zero result other than 15 leaves with
                ' ReadPgHandle's message.
                Dim iChk As Integer = 0
                Do While (True)

                    '起動チェック

                    System.Threading.Thread.Sleep(100)

                    iRtn = ReadPgHandle("C16", strMessage)
                    If iRtn = 15 Then
                        iChk = iChk + 1
                        If iChk > 50 Then
                            Exit Do
                        End If
                    ElseIf iRtn <> 0 Then
                        Exit Sub
                    Else
                        Exit Do
                    End If
                Loop

            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            ' Re-enables the form on every path. On the launch path bgWorker may still be running
            ' at this point, and its completion handler runs later.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region


End Class
