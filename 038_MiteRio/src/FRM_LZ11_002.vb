' 帳簿在庫一覧表 詳細設定画面
Public Class FRM_LZ11_002

    ''' <summary>
    ''' Copies the shared conditions in MDL_LZ11_Main.m_Joken into the controls, fills the printer
    ''' list and preselects a printer. Any error is shown in Finally and sets DialogResult to Abort
    ''' so the caller can tell that the screen did not start.
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーによって必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = "", strIniCboPrinter As String = ""

        Try
            Dim WW_strDefaultPrinter As String
            Dim WW_strDefaultChk As String
            Dim WW_strPrinter As String
            Dim WW_strPrinters() As String
            Dim WW_i As Integer


            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)

            '商品区分名の表示
            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5

            'コントロールの初期化
            If InitControl(strErrMsg) < 0 Then
                ' Exit Sub inside Try still runs Finally, so the message that InitControl put in
                ' strErrMsg is shown there and the dialog is marked Abort.
                Exit Sub
            End If

            WW_strDefaultPrinter = ""
            WW_strDefaultChk = ""

            'INIファイルから前回使用したプリンターを取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                  Replace(Me.Name, "002", "001"),
                                  "ZenkaiPrinterName",
                                  strIniCboPrinter) = 0 And
                                  strIniCboPrinter <> "" Then

                ' The saved name is used only when the INI read returns 0 and the value is not
                ' empty. Otherwise the check below runs with an empty name.
                WW_strDefaultChk = Trim(strIniCboPrinter)
            End If

            '指定プリンタによる検索
            WW_strPrinter = Com02.Com02_CheckWanPrinter(WW_strDefaultChk, "", False)

            ' WW_strDefaultPrinter is still empty here, and the fallback selection at 62 uses
            ' whatever value it holds after this call.
            WW_strPrinters = FK04.FK04_GetPrinter(WW_strDefaultPrinter)

            For WW_i = 0 To WW_strPrinters.Length - 1
                cboPrinter.Items.Add(WW_strPrinters(WW_i))
            Next

            '前回使用したプリンターをカーソルセット
            If WW_strPrinter <> "" Then
                ' WW_strPrinter is tried first. The fallback at 62 runs only when it is empty.
                FK04.FK04_GetComboSelectIndex(cboPrinter, WW_strPrinter, True, 0, 1)

            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, WW_strDefaultPrinter, True, 0, 1)

                '指定プリンタがプリンター一覧に存在しないとき、先頭行にカーソルセット
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    ' If neither name matched an item, the first printer is selected so that OK
                    ' has a printer. If the list is empty, nothing is selected, and btnOk_Click
                    ' stops at its empty-printer check.
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = cboJigyou

        Catch ex As Exception
            ' The message is built from the exception text, a blank line, then the type and method
            ' name of frame 0 of a new stack trace. Frame 0 is the method that builds it, so here
            ' that is the constructor.
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                            New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing while a custom dropdown is open or the form is disabled, so those keys keep
    ''' their normal meaning. Escape closes, F5 runs OK, and Enter moves focus along a fixed chain.
    ''' </summary>
    Private Sub FRM_LZ11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape

                '閉じる処理
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)

            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    ' From either date radio button, Enter jumps to whichever stock-condition
                    ' radio button is checked. This lands on the current choice instead of always
                    ' the first option. If none is checked, it goes to radZaikoNoCheck.
                    Case "radHidukeDen", "radHidukeHait"

                        e.Handled = True

                        If radZaikoWare.Checked = True Then
                            Me.ActiveControl = radZaikoWare
                        ElseIf radZaikoKoe.Checked = True Then
                            Me.ActiveControl = radZaikoKoe
                        Else
                            Me.ActiveControl = radZaikoNoCheck
                        End If

                    Case "radZaikoWare", "radZaikoKoe", "radZaikoNoCheck"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_Hassei0

                    Case "chkJogai_Hassei0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_StartZan0

                    Case "chkJogai_StartZan0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_EndZan0

                    Case "chkJogai_EndZan0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_All0

                    Case "chkJogai_All0"
                        e.Handled = True
                        Me.ActiveControl = cboPrinter

                    ' For other controls, Enter is left unhandled and keeps its default behaviour.
                    Case Else

                End Select

            Case Keys.F5

                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)

        End Select
    End Sub
    ''' <summary>
    ''' Saves the screen to m_Joken first, then requires a printer, then remembers the printer.
    ''' Because SetJoken runs before the printer check, the conditions are already written to the
    ''' shared object even when the printer check stops here.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""

        Try
            ' On failure, SetJoken has filled strErrMsg, and Finally shows it. The dialog stays
            ' open.
            If SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Writes to the same section and key that New reads, which is this form's name with
            ' "002" replaced by "001". This makes the chosen printer the preselected one next
            ' time.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            '親フォームへ
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                            New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching m_Joken. A modal form closed this way returns Cancel unless
    ''' DialogResult was already set.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the controls from MDL_LZ11_Main.m_Joken and is the mirror of SetJoken. It returns 0 on
    ''' success, or -255 with the error text in PO_ErrMsg.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255

        Try

            With MDL_LZ11_Main.m_Joken
                '事業所
                FK04.FK04_GetComboSelectIndex(cboJigyou, .SokJigyouCd, True, -1, 0)

                '倉庫区分
                chkSoukoKbn_NotChokuso.Checked = .SoukoKbn_NotChokuso

                '商品分類
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5

                '桁集計
                txtKeta.Text = .Keta

                '最終仕入/売上
                txtLastSirYmd.Text = .LastSirYmd
                txtLastUriYmd.Text = .LastUriYmd

                '在庫条件
                If .Zaiko = MDL_LZ11_001.ZaikoJotai.WareOnly Then
                    radZaikoWare.Checked = True
                ElseIf .Zaiko = MDL_LZ11_001.ZaikoJotai.KoeOnly Then
                    radZaikoKoe.Checked = True
                Else
                    radZaikoNoCheck.Checked = True
                End If
                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_StartZan0.Checked = .Jogai_StartZan0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0

                '在庫管理不要出力
                chkFukumu_ZaikoYouhi_NotNeed.Checked = .Fukumu_ZaikoYouhi_NotNeed
            End With

            RtnVal = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        InitControl = RtnVal
    End Function
    ''' <summary>
    ''' Writes the controls back into MDL_LZ11_Main.m_Joken, the same shared object InitControl
    ''' reads, so the parent form sees the new conditions. It returns 0 on success, or -255 with the
    ''' error text in PO_ErrMsg.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255

        Try

            With MDL_LZ11_Main.m_Joken
                '事業所
                .SokJigyouCd = cboJigyou.SelectedItem.Tag

                '倉庫区分
                .SoukoKbn_NotChokuso = chkSoukoKbn_NotChokuso.Checked

                '商品分類
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text

                '桁集計
                .Keta = txtKeta.Text

                '最終仕入/売上
                .LastSirYmd = txtLastSirYmd.Text.Trim
                ' Only the two date fields are trimmed. The category and digit fields are stored
                ' as typed.
                .LastUriYmd = txtLastUriYmd.Text.Trim

                '在庫条件
                If radZaikoWare.Checked = True Then
                    ' Reverses the mapping in InitControl. When neither the Ware nor the Koe
                    ' button is checked, NoCheck is stored, so a round trip keeps the same
                    ' setting.
                    .Zaiko = MDL_LZ11_001.ZaikoJotai.WareOnly
                ElseIf radZaikoKoe.Checked = True Then
                    .Zaiko = MDL_LZ11_001.ZaikoJotai.KoeOnly
                Else
                    .Zaiko = MDL_LZ11_001.ZaikoJotai.NoCheck
                End If

                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked
                .Jogai_All0 = chkJogai_All0.Checked

                '在庫管理不要条件
                .Fukumu_ZaikoYouhi_NotNeed = chkFukumu_ZaikoYouhi_NotNeed.Checked
            End With

            RtnVal = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        ' If an exception occurs partway through, the fields assigned before it stay in m_Joken
        ' even though -255 is returned.
        SetJoken = RtnVal
    End Function
End Class
