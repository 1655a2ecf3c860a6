''' <summary>
''' Runs a purge of old fiscal-year data. The constructor checks the write permission and fills
''' cboDelNend with settlement dates more than three years older than the current one. Load finishes
''' setup or switches the screen to InitErr. F5 asks for confirmation twice, then inside one
''' database transaction rebuilds customer, supplier and, conditionally, inventory carry-forward
''' balances, and deletes slip data for nine categories; it commits only if every step returns 0.
''' SubChangeMode toggles the input panel and F5–F11, and EnabledChanged turns a disabled form into
''' a busy cursor plus a progress animation.
''' </summary>
Public Class FRM_C30_001

#Region "画面モード列挙体"
    Private Enum MyMode
        InitErr
        Init
    End Enum
#End Region

    ''' <summary>
    ''' Holds the mode most recently applied by SubChangeMode.
    ''' </summary>
    Private m_Mode As MyMode    '画面モード

#Region "新規＆Loadイベント ###########################################################################"

    ''' <summary>
    ''' 新規
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' A non-empty message at the end of the constructor makes Finally show it and set
        ' DialogResult to Abort.
        Dim strErrMSG As String = ""
        Dim strSQL As String
        Dim RsTmp As DataSet = Nothing

        Try

            Me.Text = Me.lblFrmTitle.Text

            '****************************************
            '起動チェック
            '****************************************

            '実行権限チェック
            If Not FK01.FK01_Kengen_CanExecute(FKDef.genmProcKengen.msseiWrite) Then
                strErrMSG = "データ削除処理の実行権限がありません。"
                ' Exit Try goes straight to Finally, leaving the combo empty and the dialog result
                ' Abort.
                Exit Try
            End If

            '決算年月日リストの設定
            strSQL = ""
            strSQL = strSQL & "SELECT SETL_YMD,FROM_YMD,TO_YMD FROM C02_HANB_NDO "
            ' Single quotes in the company code are doubled so the literal stays intact; ORDER BY
            ' lists the oldest settlement dates first in the combo.
            strSQL = strSQL & "WHERE KAISYA_CD='" & Replace(FK01.gstrKaiCd, "'", "''") & "' ORDER BY SETL_YMD"
            RsTmp = New DataSet
            ' A nonzero result records the error message, but execution still continues to the
            ' loop below.
            If FK01.gcnnMain.ExecuteAdapter(strSQL, RsTmp, "") <> 0 Then
                strErrMSG = "販売年度の取得に失敗しました"
            End If

            '表示対象とする過去年度（現在の既定の年度から遡って3年分を除いて表示）
            Dim strFromYm As String = Com06.Com06_DDto99(
                                      Format(CDate(Com06.Com06_DayFmt(Com06.Com06_99toDD(FK01.gstrSetlYmd))).AddYears(-3), "yyyyMMdd"))

            ' strFromYm is the cut-off: the current settlement date is moved back three years,
            ' formatted as yyyyMMdd and passed through Com06_DDto99, so it has the same form as
            ' each row's converted SETL_YMD.
            For i As Integer = 0 To RsTmp.Tables(0).Rows.Count - 1
                Dim strTo99 As String = Com06.Com06_DDto99(RsTmp.Tables(0).Rows(i)("SETL_YMD").ToString)
                ' This is an ordinal string comparison, so it orders dates correctly only because
                ' both sides share one format; because the test is strict, a settlement date equal
                ' to the cut-off is not listed.
                If strFromYm > strTo99 Then
                    Me.cboDelNend.AddList(Com06.Com06_DayFmt(Com06.Com06_99toDD(strTo99)), "")
                End If
            Next
            ' If no year qualifies, a blank entry is added so SelectedIndex 0 is valid; the blank
            ' text then stops F5 at its Trim check.
            If Me.cboDelNend.Items.Count = 0 Then
                Me.cboDelNend.AddList("", "")
            End If
            Me.cboDelNend.SelectedIndex = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is the current method, so the message names this class and method after the
            ' exception text.
            strErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
            Try
                ' Disposal has its own Try so a cleanup error cannot replace the message already
                ' shown.
                If IsNothing(RsTmp) = False Then
                    RsTmp.Dispose()
                    RsTmp = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Loadイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_C30_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMSG As String = ""
        Dim blnLoadOK As Boolean = False

        Try

            '操作ログ出力
            ' A negative result exits with blnLoadOK still False. Finally then switches to
            ' InitErr, which hides the input panel and disables F5.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMSG) < 0 Then Exit Try

            'クラウド版の場合メッセージを書き換える
            If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                ' Cloud databases get a contact notice; other setups are told to make a backup
                ' through the system menu before running.
                lblInfo.Text = "現時点のデータベースのバックアップが必要な場合はサンプル情報システムまで連絡してください。" & vbCrLf & "有償対応となります。"
            Else
                lblInfo.Text = "当処理実行前に、[システム管理]→[データベースバックアップ]にて" & vbCrLf & "バックアップファイルを作成してください。"
            End If

            '起動時ボタン制御
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
            ' Together with the F5 line above, this gives the same buttons as
            ' SubChangeMode(MyMode.Init), but pnl1 and m_Mode are left as they are.
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

            ' Reached only when every step above succeeded; otherwise Finally switches to InitErr.
            blnLoadOK = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If blnLoadOK = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If
            If strErrMSG <> "" Then
                ' The form is shown first so it is visible behind the error message.
                Me.Show()
                MessageBox.Show(strErrMSG, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "EnabledChangedイベント ######################################################################"

    Private Sub FRM_C30_001_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
        ' SubF5Syori disables the form while it works; this handler turns that into the wait
        ' cursor and the progress animation, and undoes both when the form is enabled again.
        If Me.Enabled Then
            'フォーム使用可能時はマウスのカーソルを標準に戻す
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            'フォームが使用不可のときBusy状態にするためプログレスを開始し、マウスカーソルをWaitに
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

#End Region

#Region "FormClosingイベント #########################################################################"
    Private Sub FRM_C30_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Exceptions are swallowed so a failed log or settings write does not interrupt closing.
        Try

            '動作状況を記録
            Call FK01.FK01_WriteOpeLog("終了", "")

            '画面位置とサイズを記録
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            ' Position and size are stored under a section named after the form.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ボタン制御_実行(F5)・閉じる(F12)"
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        ' True from a successful BeginTrans until Commit; while it is set, Finally rolls back.
        Dim blnTran As Boolean = False
        Dim cd As New FolderBrowserDialog

        Try
            ' Shared input-range values and the history flag are reset at the start of every run.
            gunyINP_MIN_YMD = "" : gunyINP_MAX_YMD = ""
            gunyINP_MIN_YMD_JYUHTU = "" : gunyINP_MAX_YMD_JYUHTU = ""
            gunyRIREKI_KBN = FKDef.genmRirekiKbn.No

            '決算年月日未選択ならエラー
            If Trim(Me.cboDelNend.Text) = "" Then
                strErrMsg = "決算年月日を指定してください"
                ' Focus returns to the combo so the user can pick a date.
                Me.ActiveControl = Me.cboDelNend
                Exit Try
            End If

            '確認ダイアログの表示
            Dim dlg As New FRM_C30_002
            Dim dlgResult As DialogResult
            ' The confirmation form is disposed even if ShowDialog throws.
            Try
                dlgResult = dlg.ShowDialog(Me)
            Finally
                dlg.Dispose()
            End Try

            ' Any answer other than OK cancels with no message, because strErrMsg is still empty.
            If dlgResult <> Windows.Forms.DialogResult.OK Then
                Exit Try

            End If

            '念のため確認メッセージを追加
            Dim ans As DialogResult = MessageBox.Show("データを削除すると元に戻すことはできません。" & vbCrLf &
                                                      "続行しますか？",
                                                      "データ削除処理",
                                                      MessageBoxButtons.YesNo,
                                                      MessageBoxIcon.Information,
                                                      MessageBoxDefaultButton.Button2)

            ' The No button is the default, so pressing Enter does not confirm the deletion.
            If ans <> DialogResult.Yes Then
                Exit Try
            End If

            '処理中メッセージ
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Removing the slashes turns, for example, "2021/03/31" into "20210331"; this value is
            ' logged and compared below.
            m_DelSetlYmd = Me.cboDelNend.Text.Replace("/", "")
            m_DelSetlYmdWeek = Com06.GetWeekDay(CDate(Me.cboDelNend.Text))
            Call FK01.FK01_WriteOpeLog("実行", "決算年月日：" & m_DelSetlYmd)

            ' トランザクション開始
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                strErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTran = True

            '残高系---------------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, {"残高設定中"})
            ' The third argument advances 0, 1, 2, 3 as each balance step completes.
            m_frmSyori.SetBarValue(3, 0, 0)
            m_frmSyori.CountUp(0)

            '得意先繰越残高データの作成
            If SetSeqskZan(strErrMsg) <> 0 Then
                ' Each helper fills strErrMsg itself; a nonzero return exits to Finally, which
                ' rolls back everything done so far.
                Exit Try
            End If
            m_frmSyori.SetBarValue(3, 0, 1)

            '仕入先繰越残高データの作成
            If SetSihskZan(strErrMsg) <> 0 Then
                Exit Try
            End If
            m_frmSyori.SetBarValue(3, 0, 2)

            ' This is a string comparison, e.g. "20210331" > "20200401" is True; when the selected
            ' date does not sort after the inventory start date, the inventory balance step and
            ' its progress tick are skipped.
            If m_DelSetlYmd > gunyZAIKO_KAISI_YMD Then
                '在庫残高データの作成
                If SetZaikoZan(strErrMsg) <> 0 Then
                    Exit Try
                End If
                m_frmSyori.SetBarValue(3, 0, 3)
            End If

            ' The balance progress window is closed before each category opens its own.
            If Not m_frmSyori Is Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            '各種データの削除-----------------------------
            Dim strs As String() = {
                "受注",
                "見積",
                "売上",
                "入金",
                "発注",
                "仕入",
                "支払",
                "入出庫",
                "修理"}

            ' Categories are deleted in the listed order, each with its own progress window; a
            ' failure in any one rolls back the balances and all earlier deletions as well.
            For p As Integer = 0 To strs.Length - 1
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ削除 " & strs(p)})
                m_frmSyori.SetBarValue(1, 0, 1)
                m_frmSyori.CountUp(0)

                '伝票データの削除
                If DelDenpyo(strs(p), strErrMsg) <> 0 Then
                    Exit Try
                End If

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Next

            ' blnTran is cleared right after Commit so Finally does not roll back committed work.
            FK01.gcnnMain.Commit()
            blnTran = False

            MessageBox.Show("データを削除しました。", "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.TopMost = True

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Init shows the input panel again and re-enables F5 for another run.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                ' Closes any progress window left open when a step exited early.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            If blnTran Then
                ' Rolls back the balance rebuilds and deletions made in this run.
                gcnnMain.RollBack()
                blnTran = False
            End If
            ' The form is re-enabled on every path, which also makes EnabledChanged stop the
            ' progress animation.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Both modes set F6 through F11 out of use, and these overrides do nothing.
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

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "画面制御"

    'フォーム状態を設定する
    '
    '   仮引数 PI_Mode  :フォームの状態
    '
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""        ' エラーメッセージ

        Try

            ' Case Else only shows a message; the panel and buttons are left unchanged.
            Select Case PI_Mode
                '----------------------------------------
                '初期化エラー
                '----------------------------------------
                Case MyMode.InitErr

                    ' InitErr hides the input panel and disables F5 through F11, so no purge can
                    ' start.
                    Me.pnl1.Visible = False
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                '----------------------------------------
                '初期状態
                '----------------------------------------
                Case MyMode.Init

                    ' Init shows the panel and enables only F5 (execute).
                    Me.pnl1.Visible = True
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' m_Mode is set even when the mode fell through to Case Else.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    '項目の入力チェックを行う（OKないと即エラー）
    '
    '   引数    PO_ErrMsg  :エラーメッセージ
    '
    '   戻り値  0          :エラーなし
    '          -255        :エラー発生
    '
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so an exception before the next line returns the error code with
        ' PO_ErrMsg filled.
        ErrCheck = -255

        Try

            ' No item checks are made, so reaching this line returns 0.
            ErrCheck = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

#End Region

End Class
