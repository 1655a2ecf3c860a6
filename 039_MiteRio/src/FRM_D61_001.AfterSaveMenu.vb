' Handles the form's work after a save, plus its title menu, font size and moves between slips.
' CheckHyojiPG makes sure a target program window is closed before work goes on. bgwKick_DoWork
' starts an external executable on a worker thread and waits for it to exit. On completion, the
' AfterBgwKick handler tidies up the launch flags and calls SubAfterKousinBtn, which sets the next
' mode, re-shows and re-enables the form, restores focus and shows the errors gathered in m_BgKick
' and m_BgKousin. Errors are caught and collected as text rather than rethrown; SetMyTitleMenu
' wires every menu click to TitleMenuItem_Click, which dispatches on Tag or Text.
Imports GrapeCity.Win.Editors
Imports System.Windows.Forms
Imports System.ComponentModel
Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

#Region "定数"

#End Region

#Region "コントロール"

#End Region

#Region "構造体"
    ''' <summary>
    ''' Three Decimal quantities; Initialize sets all three back to zero, so a reused value can be
    ''' cleared in one call.
    ''' </summary>
    Private Structure typGenZaiko
        '実数量
        Dim JituSur As Decimal
        Dim SaiteiZai As Decimal
        Dim SaidaiZai As Decimal

        Public Sub Initialize()
            JituSur = 0
            SaiteiZai = 0
            SaidaiZai = 0

        End Sub


    End Structure
    ''' <summary>
    ''' 項目制御情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typGamenKyoka
        ''' <summary>入力可能か？</summary>
        ''' <remarks></remarks>
        Public EditValue As Boolean

        ''' <summary>DB更新可能か？</summary>
        ''' <remarks></remarks>
        Public DbKousin As Boolean

        ''' <summary>
        ''' A freshly declared typGamenKyoka has both flags False; Initialize sets both to True, so
        ''' an item counts as editable and DB-updatable only after this call.
        ''' </summary>
        Public Sub Initialize()
            Me.EditValue = True
            Me.DbKousin = True
        End Sub
    End Structure
#End Region

#Region "メンバー変数"


#End Region

    ''' <summary>
    ''' Returns 0 only when FK01_FncCheckHyojiPG reports 0. It returns -255 on a failed check, a
    ''' failed bring-to-front, a user Cancel or an exception, with any message left in PO_ErrMsg. On
    ''' code 15 it raises the target window, asks the user to close it, and checks again when they
    ''' press OK.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                         ByVal PI_TargetPgNm As String, _
                         ByVal PI_SyoriNm As String, _
                         ByRef PO_ErrMsg As String) _
               As Integer

        ' -255 stays unless the check returns 0, so a caller only ever sees 0 or -255.
        Dim ret As Integer = -255
        ' Starts as IntPtr.Zero and is the value handed on to FK01_FncToTopGamen in the code-15
        ' branch.
        Dim frmHandle As IntPtr

        Try
            PO_ErrMsg = ""

            ' The loop ends only through Exit Do, so the user can press OK and retry as many times
            ' as the target window stays open.
            Do

                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, frmHandle, PO_ErrMsg)
                    Case 0
                        '戻り値:TRUE
                        ret = 0
                        Exit Do

                    Case 15
                        '戻り値:FALSE 

                        ' （操作対象画面を最前面に移動する）
                        '   ※本関数で、最前面へ移動後、2秒間スリープするようになっている。
                        If FK01.FK01_FncToTopGamen(frmHandle, PO_ErrMsg) < 0 Then
                            ' 関数失敗
                            Exit Do
                        End If

                        ' 前画面メッセージBOX表示
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                           PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then

                            ' Cancel exits with ret still -255, so the caller treats the target as
                            ' not cleared.
                            Exit Do
                        End If
                        ' 再度処理へ


                    Case Else

                        '関数失敗時処理
                        Exit Do

                End Select

            Loop While (True)

        Catch ex As Exception
            ' Builds the message from the exception text, a blank line, the declaring type and the
            ' method name; the other handlers in this class format errors the same way.
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally

        End Try

        Return ret
    End Function
    ''' <summary>
    ''' 受渡データをバックグラウンドで更新する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        ' Runs on the worker thread, so errors are appended to m_BgKick.ErrMsg instead of shown;
        ' the UI thread displays them later in SubAfterKousinBtn.
        Dim ErrMsg As String = ""

        Try

            ' バックグラウンドで更新処理開始
            ' ---------------------------------------
            Dim strcmdLn As String

            strcmdLn = m_BgKick.ExeCmdLine

            Dim htmlProcess As System.Diagnostics.Process

            ' If Start throws (for example, the executable does not exist), IsKickOk is not set
            ' and the Catch records the message. That combination is what the AfterBgwKick handler
            ' checks to detect a launch that never happened.
            htmlProcess = System.Diagnostics.Process.Start(m_BgKick.ExeFullPath, strcmdLn)

            ' Set only after the process object is obtained, so True means the launch got this
            ' far.
            m_BgKick.IsKickOk = True

            ' Keeps the worker busy until the external process ends, so RunWorkerCompleted fires
            ' only after that process is finished.
            htmlProcess.WaitForExit()
            htmlProcess.Dispose()

            ' Both flags are cleared after a normal exit, so the completion handler's irregular
            ' branch (IsEntryOk set but IsKickOk not) is skipped on success.
            m_BgKick.IsKickOk = False         'add 20311045
            m_BgKick.IsEntryOk = False        'add 20311045

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            ' Appends with a blank line between messages; existing "A" plus new "B" become "A",
            ' two line breaks, "B".
            If ErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                End If
                m_BgKick.ErrMsg &= ErrMsg
            End If
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    ''' <summary>
    ''' 伝票更新バックグラウンド処理でworkerがループを抜けた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        ' 処理後イベント発生
        RaiseEvent_AfterBgwKick()

    End Sub

    ''' <summary>
    ''' 受渡データをバックグラウンドで処理した後の画面の後始末
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D61_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        ' Runs on the UI thread after RunWorkerCompleted calls RaiseEvent_AfterBgwKick. It undoes
        ' a half-started launch and then always hands over to SubAfterKousinBtn.
        Dim ErrMsg As String = ""
        Dim bErrFlg As Boolean = False

        Try

            '■■■データ更新バックグラウンド処理に失敗した場合■■■
            If m_BgKick.IsEntryOk AndAlso _
               Not m_BgKick.IsKickOk Then

                '処理起動できなかった（イレギュラー）

                m_BgKick.IsKickOk = False
                ' Entry was accepted but the launch was never flagged, so both flags are reset
                ' here for the next run.
                m_BgKick.IsEntryOk = False

                ' P_FK01_PGID 初期化
                FK01.FK01_FncClear_PGID(m_BgKick.TargetPgId, ErrMsg)

                ' The FncClear message is appended now and ErrMsg is emptied, so the Finally block
                ' does not append it a second time.
                If ErrMsg <> "" Then
                    If m_BgKick.ErrMsg <> "" Then
                        m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                    End If
                    m_BgKick.ErrMsg &= ErrMsg
                    ErrMsg = ""
                End If

            End If

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally

            ' Only an exception message reaches here, since any earlier message was already moved
            ' into m_BgKick.ErrMsg.
            If ErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                End If
                m_BgKick.ErrMsg &= ErrMsg
            End If

            ' Called from Finally, so the form is re-shown and re-enabled even when this handler
            ' catches an exception.
            If bErrFlg = False Then
                SubAfterKousinBtn()
            End If

        End Try

    End Sub
    Private Sub SubAfterKousinBtn()

        ' Uses m_BgKousin.Result and TaskType to choose the next mode and focus target. Its
        ' Finally restores the form for every result: it brings the form to the front, shows and
        ' enables it, sets focus and reports the collected errors.
        Dim ErrMsg As String = ""

        Try

            ' Only Ok changes the mode. Any other result falls
            ' through to the Finally block, which still re-enables the form.
            Select Case m_BgKousin.Result

                Case bgKousinResult.Ok

                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            '■■■新規追加の場合■■■

                            SubChangeMode(MyMode.Add_1)

                            ' 新規追加された伝票番号を呼び出し日付デフォルト項目として保存
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                ' The saved slip's date becomes the default date for the next
                                ' entry, and both target data numbers are zeroed so no existing
                                ' record stays targeted.
                                m_KjnDate.DefaultDenYmd = m_SyuriNew.DEN_YMD
                                m_Target.DATA_NO = 0
                                m_Target.URI_DATA_NO = 0
                            End If

                            ' Unless numbering is manual input, the next slip number is prefilled
                            ' as the saved number plus one (1005 gives 1006), and focus skips
                            ' ahead to txtUriDenNo. With manual numbering, focus returns to
                            ' txtDenNo for typing.
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then

                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    Me.txtDenNo.Text = m_SyuriNew.DEN_NO + 1
                                    ' Marks the prefilled number as not user-edited, so it is not
                                    ' handled as a typed entry.
                                    Me.txtDenNo.Modified = False

                                End If

                                m_BgKousin.FocusCtl = txtUriDenNo
                            Else

                                m_BgKousin.FocusCtl = txtDenNo
                            End If

                        ' After an update or a delete, the form drops back to the first step of
                        ' that mode, with the slip number box focused.
                        Case bgKousinType.DataUpdate
                            '■■■更新の場合■■■

                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case bgKousinType.DataDelete
                            '■■■削除の場合■■■

                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case Else
                    End Select

            End Select
        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            ' ■■ 全てのバックグラウンド処理ワーカーが終了した時の処理 ■■
            '   ※バックグラウンド処理後、画面操作に必要となることを行う。

            ' 前画面をアクティブ化
            FK01.FK01_FncToTopGamen(Me.Handle, "")

            MyBase.Show()                   ' 新画面オープンするとき隠して、バックグラウンド処理完了時に表示する
            ' Re-enabling sits in Finally, so the form never stays disabled after a background
            ' run, whatever the result.
            Me.Enabled = True

            '操作しているコントロールにフォーカス移動する(FocusRowは、弥生更新処理スレッドでセットしているが、他に移動のためセット)
            Try
                ' Focus moves only when no grid row was chosen (FocusRow -1) and the chosen
                ' control exists and is enabled. The inner Try swallows focus errors, so the
                ' messages below still appear.
                If m_BgKousin.FocusRow = -1 AndAlso _
                    m_BgKousin.FocusCtl IsNot Nothing Then
                    If m_BgKousin.FocusCtl.Enabled = True Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                ' Cleared after use so a later run does not focus a stale control.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' Update errors get their own message box before the launch and local errors.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The launch errors are put before any local error; kick "A" and local "B" show as
            ' "A", blank line, "B".
            If ErrMsg = "" Then
                ErrMsg = m_BgKick.ErrMsg
            Else
                If m_BgKick.ErrMsg <> "" Then
                    ErrMsg = m_BgKick.ErrMsg & vbNewLine & vbNewLine & ErrMsg
                End If
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' 自動呼出ボックス表示でかつ処理が「更新」または「削除」のとき、伝票呼出ボックスを表示する
            If m_bAutoDenpyoBox = True AndAlso _
                m_BgKousin.Result = bgKousinResult.Ok Then
                ' With auto lookup on and a successful result, an edit or delete returns to the
                ' slip lookup by simulating F4 on txtDenNo. An insert leaves the mode at Add_1, so
                ' no box opens.
                If m_Mode = MyMode.Edit_1 OrElse _
                    m_Mode = MyMode.Delete_1 Then
                    txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' FK01_SetTitleMenu fills the common items first. Then the previous-slip, next-slip and その他
    ''' items are added, and every top-level ToolStripMenuItem and its direct children get
    ''' TitleMenuItem_Click, including the common ones. Each call adds the handlers again, so
    ''' calling it twice makes one click run the handler twice.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim errMsg As String = ""

        Try
            FK01.FK01_SetTitleMenu(titleMenu)

            Dim mi As ToolStripMenuItem

            '前伝票
            mi = New ToolStripMenuItem
            ' The & makes J the access key; this exact text is also the key TitleMenuItem_Click
            ' matches on.
            mi.Text = "前伝票(&J)"
            titleMenu.Items.Add(mi)

            '後伝票
            mi = New ToolStripMenuItem
            mi.Text = "後伝票(&K)"
            titleMenu.Items.Add(mi)

            'その他
            Dim MiSonota As ToolStripMenuItem
            MiSonota = New ToolStripMenuItem
            MiSonota.Text = "その他(&O)"
            titleMenu.Items.Add(MiSonota)

            'フォントサイズ大
            ' サブメニュー設定
            Dim siMi As ToolStripMenuItem
            siMi = New ToolStripMenuItem
            siMi.Text = "フォントサイズ大(&B)"
            MiSonota.DropDownItems.Add(siMi)

            'フォントサイズ小
            Dim siMi2 As ToolStripMenuItem
            siMi2 = New ToolStripMenuItem
            siMi2.Text = "フォントサイズ小(&S)"
            MiSonota.DropDownItems.Add(siMi2)

            ' ■■■ イベントセット ■■■
            Dim UBoundItems As Integer = titleMenu.Items.Count - 1
            For d As Integer = 0 To UBoundItems

                ' Items that are not ToolStripMenuItem, such as separators, get no handler.
                If TypeOf titleMenu.Items.Item(d) Is ToolStripMenuItem Then

                    ' 親メニュー
                    AddHandler CType(titleMenu.Items.Item(d), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    With CType(titleMenu.Items.Item(d), ToolStripMenuItem)

                        ' Only one level of children is walked; an item nested deeper would get no
                        ' handler.
                        Dim UBoundChilditems As Integer = .DropDownItems.Count - 1

                        '---------------------------
                        ' サブメニュー

                        For m As Integer = 0 To UBoundChilditems
                            ' 子メニュー
                            AddHandler .DropDownItems(m).Click, AddressOf TitleMenuItem_Click
                        Next

                    End With
                End If

            Next

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            errMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' An item with a Tag opens the program whose ID is that Tag. An item without one is dispatched
    ''' on its exact Text, and unmatched text such as その他 does nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)

        Dim errMsg As String = ""

        Try

            ' A sender that is not a ToolStripMenuItem makes this cast throw; the Catch shows the
            ' message.
            Dim mi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            If mi.Tag IsNot Nothing Then

                ' 呼出処理
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(mi.Tag))
                ' Blocks the UI thread for one second while the wait cursor is shown.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

            Else
                Select Case mi.Text
                    Case "フォントサイズ大(&B)" '注意！文字を変えるとここが動きません
                        ' Each click changes the size by one point, e.g. 9 to 10. A size that
                        ' drops to zero or below makes the Font constructor throw, and the Catch
                        ' reports it.
                        Call ChangeFromSettei_FontSize(Me.Font.Size + 1)
                    Case "フォントサイズ小(&S)"
                        Call ChangeFromSettei_FontSize(Me.Font.Size - 1)
                    Case "前伝票(&J)"
                        Call MoveDenpyo(0)
                    Case "後伝票(&K)"
                        Call MoveDenpyo(1)
                End Select

            End If

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            errMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' フォントサイズを変更メニュー
    ''' </summary>
    ''' <param name="PI_fontSize"></param>
    ''' <remarks></remarks>
    Private Sub ChangeFromSettei_FontSize(PI_fontSize As Single)

        ' Sets the form font first and then stores the new size under program D61, the current
        ' user and key FormFontSize, which ReadUnyo_Settei reads back. If the Font constructor
        ' throws, nothing is stored.
        Dim errMsg As String = ""

        Try

            Me.Font = New Font(Me.Font.Name, PI_fontSize)

            FK01.FK01_WriteUnyoInfo("D61", _
                                     FK01.gstrInpMan, _
                                     "FormFontSize", _
                    Me.Font.Size, "", True, True, "", "", "", "")

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            errMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 運用情報出力設定の読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadUnyo_Settei()
        ' Loads this user's D61 entries and matches each key first against Hyoji_ItemName, then
        ' against Kinou_ItemName; the first match wins. Keys matching neither list reach the
        ' Select, where only FormFontSize is used. An error from FK01_GetUnyoInfo goes into
        ' errMsg, and the loop still runs over whatever the list holds.
        Dim errMsg As String = ""
        Dim UnyoInfoPgID As New List(Of FK01.gtypUnyoInfo)
        Dim Item_Flg As Boolean

        Try
            With MDL_Main.g_Settei

                '入力制御関連追記
                FK01.FK01_GetUnyoInfo("D61", FK01.gstrInpMan, "", UnyoInfoPgID, errMsg)
                Dim bTmp As Boolean

                For i As Integer = 0 To UnyoInfoPgID.Count - 1

                    Dim ItemName = UnyoInfoPgID(i).UNYO_KEY
                    ' Only "1" gives True; "0", "" or any other text gives False.
                    bTmp = UnyoInfoPgID(i).UNYO_VAL = "1"
                    Item_Flg = False
                    Dim y As Integer

                    For y = 0 To (.Hyoji_ItemName.Count - 1)
                        If ItemName = .Hyoji_ItemName(y) Then
                            .Hyoji_ItemValue(y) = bTmp
                            Item_Flg = True
                            Exit For
                        End If
                    Next

                    ' The function list is searched only when the display list had no match, so a
                    ' key in both lists sets only the display value.
                    If Item_Flg = False Then
                        For y = 0 To (.Kinou_ItemName.Count - 1)
                            If ItemName = .Kinou_ItemName(y) Then
                                .Kinou_ItemValue(y) = bTmp
                                Item_Flg = True
                                Exit For
                            End If
                        Next
                    End If

                    If Item_Flg = False Then
                        Select Case ItemName
                            Case "FormFontSize"
                                ' A non-numeric value makes CSng throw, and the entries after it
                                ' are then not read.
                                .FromFontSize = CSng(UnyoInfoPgID(i).UNYO_VAL)
                        End Select
                    End If

                Next

            End With

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            errMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 前伝票・後伝票へ移動する
    ''' </summary>
    ''' <param name="PI_ZengoFl">0:前伝票へ移動 1:後伝票へ移動</param>
    ''' <remarks></remarks>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)

        ' Finds the nearest DEN_NO below (0) or above (1) the current box value for this company,
        ' loads that number with GetDenpyoLst, and shows it. When several records share the
        ' number, the user picks one through ShowSansyoForDenNo. Finally SubModeEdit_2 is called
        ' with Edit_2 or Delete_2.
        Dim errMsg As String = ""
        Dim iRet As Integer
        Dim syuriLst As New List(Of CLS_D61_Syu.gtypSyuri)
        Dim sSql As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim orgDenNo As String = ""
        Dim nextDenNo As String = ""

        Try

            ' 現在の伝票番号を取得
            orgDenNo = Me.txtDenNo.Text

            ' 伝票番号未入力の場合は999999999とする
            If orgDenNo.Trim = "" Then
                ' With the box empty, previous fetches the highest number below 999999999, i.e.
                ' the last slip.
                orgDenNo = "999999999"
            End If

            ' 移動対象となる伝票番号を取得
            If PI_ZengoFl = 0 Then
                '前伝票
                sSql.Length = 0
                sSql.AppendLine("SELECT ")
                sSql.AppendLine("DEN_NO ")
                sSql.AppendLine("FROM ")
                sSql.AppendLine("D61_SYURI ")
                sSql.AppendLine("WHERE ")
                ' Single quotes are doubled so a quote typed in the box cannot end the literal;
                ' descending order puts the nearest lower number in row 0.
                sSql.AppendLine("DEN_NO < '" & orgDenNo.Replace("'", "''") & "' AND ")
                sSql.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                sSql.AppendLine("ORDER BY ")
                sSql.AppendLine("DEN_NO DESC ")

                ds = New DataSet

                Select Case FK01.gcnnMain.ExecuteAdapter(sSql.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok
                        ' Only the first row is read, which the ORDER BY makes the neighbour; Inv
                        ' is handled as there being no neighbour.
                        nextDenNo = ds.Tables(0).Rows(0)("DEN_NO")

                    Case Com01Def.Com01Err.Inv
                        errMsg = "一番前の伝票です。"
                        ' Exit Try jumps to Finally, which shows the message.
                        Exit Try

                    Case Else
                        errMsg = "修理データの読み込みに失敗しました。"
                        Exit Try

                End Select
            Else
                '後伝票
                sSql.Length = 0
                sSql.AppendLine("SELECT ")
                sSql.AppendLine("DEN_NO ")
                sSql.AppendLine("FROM ")
                sSql.AppendLine("D61_SYURI ")
                sSql.AppendLine("WHERE ")
                sSql.AppendLine("DEN_NO > '" & orgDenNo.Replace("'", "''") & "' AND ")
                sSql.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                sSql.AppendLine("ORDER BY ")
                ' Ascending order puts the nearest higher number in the first row.
                sSql.AppendLine("DEN_NO ASC ")

                ds = New DataSet

                Select Case FK01.gcnnMain.ExecuteAdapter(sSql.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok
                        nextDenNo = ds.Tables(0).Rows(0)("DEN_NO")

                    Case Com01Def.Com01Err.Inv
                        errMsg = "一番後の伝票です。"
                        Exit Try

                    Case Else
                        errMsg = "修理データの読み込みに失敗しました。"
                        Exit Try

                End Select

            End If

            ' 移動時処理

            Select Case m_Mode
                ' While btnF5 is enabled, the user must confirm discarding the input; any answer
                ' but Yes leaves the slip and mode as they were.
                Case MyMode.Add_1, MyMode.Add_2, MyMode.Edit_1, MyMode.Edit_2
                    ' 修正モードの時は、注意メッセージ表示
                    If btnF5.Enabled = True AndAlso _
                        MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        Exit Try
                    End If
                    ' Normalizes the mode before loading, so moving from add mode ends up in edit
                    ' mode.
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1

            End Select

            ' 検索条件設定
            With m_clsSyu.m_Joken

                ' Both bounds set to the same number turn the search into an exact match, with the
                ' newest date first.
                .Initialize()

                ' 検索条件：伝票番号
                .DenNo_Fr = nextDenNo
                .DenNo_To = nextDenNo

                ' 並び順(手動)
                .OrderBy = "SR.DEN_YMD DESC, SR.DATA_NO DESC"

            End With
            iRet = m_clsSyu.GetDenpyoLst(syuriLst, errMsg, True)

            If iRet = 0 Then
                '正常

                Dim sanshoIdx As Integer = 0

                '伝票が複数存在する場合は、伝票一覧画面から選択する

                If syuriLst.Count > 1 Then

                    ' sanshoIdx stays 0 unless ShowSansyoForDenNo changes it, so a single hit
                    ' always uses the first row.
                    ShowSansyoForDenNo(syuriLst, sanshoIdx)

                End If

                ' 呼び出された伝票を画面表示

                '伝票データを画面表示
                With syuriLst(sanshoIdx)
                    Me.txtDenNo.Text = .DEN_NO
                    Me.txtUriDenNo.Text = .URI_DEN_NO
                End With

                ' 更新対象情報の設定
                With m_Target
                    .DATA_NO = syuriLst(sanshoIdx).DATA_NO
                    .URI_DATA_NO = syuriLst(sanshoIdx).URI_DATA_NO
                    .ZAIKO_YOUHI = syuriLst(sanshoIdx).HIN_ZAIKO_YOUHI
                    .SYURI_STATE = syuriLst(sanshoIdx).SYURI_STATE
                End With

            Else

                '取得０件、または、取得失敗
                Me.txtDenNo.Text = ""
                Me.txtUriDenNo.Text = ""

                ' On failure, both boxes and the target are cleared. For codes other than 15 the
                ' message is shown here and emptied to avoid a second box; for 15 any text left in
                ' errMsg is shown by Finally.
                Call m_Target.Initialize()

                If iRet <> 15 Then
                    MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    errMsg = ""
                End If

            End If

            ' Marks the programmatic number change as not user-edited.
            Me.txtDenNo.Modified = False

            Me.lblRepDenNo_Title.Text = "伝票No"
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2, MyMode.Edit_1, MyMode.Edit_2

                    '  2015/02/06 メッセージ抑止
                    SubModeEdit_2(MyMode.Edit_2)
                Case MyMode.Delete_1, MyMode.Delete_2

                    '2015/02/06 メッセージ抑止
                    SubModeEdit_2(MyMode.Delete_2)

            End Select

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            errMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
