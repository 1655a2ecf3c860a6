Imports GrapeCity.Win.Editors

Partial Public Class CustomerMasterForm
    Inherits BaseForm

    ''' <summary>
    ''' @機能      : 処理概要の説明表示
    ''' </summary>
    Private Sub txtCd_Enter(sender As System.Object, e As System.EventArgs) _
        Handles _
            txtCd.Enter, txtNm1.Enter, txtNm2.Enter, cboKeisyoNm.Enter, txtRm.Enter, KanaNameBox.Enter,
            txtPostNo.Enter, txtAdr1.Enter, txtAdr2.Enter, txtTelno.Enter, FaxNumberBox.Enter,
            txtMail.Enter, txtUrl.Enter, txtBikou.Enter, txtBikou2.Enter, txtBikou3.Enter,
            cboSiyoKbn.Enter, txtTokskKbn1.Enter, txtTokskKbn2.Enter, txtTokskKbn3.Enter,
            txtTokskKbn4.Enter, txtTokskKbn5.Enter,
            cboJigyou.Enter, txtTokskBnrCd.Enter, txtEigTntCd.Enter, cboTokskSyubetu.Enter,
            txtTikuCd.Enter, chkOyaFl.Enter,
            txtSeqskCd.Enter, txtYsn_t_day.Enter, txtYsn_t_gak.Enter,
            txtYsn_r_day.Enter, txtYsn_r_gak.Enter, radSimeTuki.Enter, radSimeTudo.Enter,
            cboSimeYmd1.Enter, txtKaisyuCdTudo.Enter,
            txtKaisyuCd1.Enter, txtChuketKaisyuCd.Enter, txtHonketKaisyuCd.Enter,
            cboChuketM.Enter, cboChuketD.Enter, cboHonketM.Enter, cboHonketD.Enter,
            cboTaxProcFl.Enter, cboGenkakeFl.Enter,
            cboTaxHsuFl.Enter, cboKngHsuFl.Enter, cboTkaSyurui.Enter, txtTkaKakeRate.Enter,
            cboTkaSyuruiRent.Enter, txtTkaKakeRateRent.Enter,
            cboNhnPrnFl.Enter, cboSekPrnFl.Enter, txtSoufuCd.Enter, cboTesuuryoFl.Enter, txtTegataSite.Enter,
            txtKozaCd.Enter, txtSousaiSirskCd.Enter, txtBugyoTorisk.Enter, AccountingCodeBox.Enter,
            txtDaijinHjo.Enter,
            txtIraininNm.Enter, chkJidoHikiYouhi.Enter, radJidoHikiKozaFl_KozaCd.Enter,
            radJidoHikiKozaFl_Toksk.Enter, txtJidoBankCd.Enter, txtJidoBankNm.Enter, txtJidoSitenCd.Enter,
            txtJidoSitenNm.Enter, txtJidoMeigi.Enter, txtJidoKozaNo.Enter

        ' Each arm compares object references and the first match wins, so a control listed twice
        ' only gets the first text.
        Select Case True
            Case sender Is txtCd : ShowSetumei(0, 2)

            Case sender Is txtNm1
                ShowSetumei(0, 3)
                ' Route the IME reading of this name field into KanaNameBox as katakana. The
                ' binding is set again on every Enter, so whichever name field has focus feeds the
                ' kana field.
                ImeComp.SetReadingStringOutput(
                    txtNm1, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Katakana))

            Case sender Is txtNm2
                ShowSetumei(0, 4)
                ImeComp.SetReadingStringOutput(
                    txtNm2, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Katakana))

            Case sender Is cboKeisyoNm : ShowSetumei(0, 5)
            Case sender Is txtRm : ShowSetumei(0, 6)
            Case sender Is KanaNameBox : ShowSetumei(0, 7)
            Case sender Is txtPostNo : ShowSetumei(0, 8)
            Case sender Is txtAdr1 : ShowSetumei(0, 9)
            Case sender Is txtAdr2 : ShowSetumei(0, 10)
            Case sender Is txtTelno : ShowSetumei(0, 11)
            Case sender Is FaxNumberBox : ShowSetumei(0, 12)
            Case sender Is txtMail : ShowSetumei(0, 13)
            Case sender Is txtUrl : ShowSetumei(0, 14)
            Case sender Is txtBikou : ShowSetumei(0, 15)
            Case sender Is txtBikou2 : ShowSetumei(0, 16)
            Case sender Is txtBikou3 : ShowSetumei(0, 17)
            Case sender Is cboSiyoKbn : ShowSetumei(0, 103)

            ' All five category fields share one help entry.
            Case sender Is txtTokskKbn1 OrElse
                 sender Is txtTokskKbn2 OrElse
                 sender Is txtTokskKbn3 OrElse
                 sender Is txtTokskKbn4 OrElse
                 sender Is txtTokskKbn5 : ShowSetumei(0, 98)

            Case sender Is cboJigyou : ShowSetumei(0, 19)
            Case sender Is txtTokskBnrCd : ShowSetumei(0, 96)
            Case sender Is txtEigTntCd : ShowSetumei(0, 20)
            Case sender Is cboTokskSyubetu : ShowSetumei(0, 46)
            Case sender Is txtTikuCd : ShowSetumei(0, 94)

            Case sender Is chkOyaFl
                ' This help text is set inline instead of through ShowSetumei.
                lblSetumei.Text = "【請求先として使用】" &
                                  "この得意先を請求先としても使用する場合はチェックをONにしてください。" &
                                  "別の得意先を請求先にする場合はその得意先コードを右に指定して下さい。"

            Case sender Is txtSeqskCd : ShowSetumei(0, 24)
            Case sender Is txtYsn_t_day : ShowSetumei(0, 39)
            Case sender Is txtYsn_t_gak : ShowSetumei(0, 40)
            Case sender Is txtYsn_r_day : ShowSetumei(0, 41)
            Case sender Is txtYsn_r_gak : ShowSetumei(0, 42)
            Case sender Is radSimeTuki OrElse
                 sender Is radSimeTudo
                lblSetumei.Text = "【締切形式】" &
                                  "締切形式を選択してください。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is cboSimeYmd1
                lblSetumei.Text = "【締日】リストから選択してください。末日は99です。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            ' The sender is cast to Ctl_GcCdBox, so this control must be of that type or the cast
            ' throws. Its m_Rm is shown as the current setting.
            Case sender Is txtKaisyuCdTudo : lblSetumei.Text = "【回収方法】都度請求時の回収方法を選択してください。" &
                                                               "請求先依存の項目です。請求先として使用する得意先のみ設定できます。" &
                                                               "[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm
            Case sender Is txtKaisyuCd1 OrElse
                 sender Is txtChuketKaisyuCd OrElse
                 sender Is txtHonketKaisyuCd : lblSetumei.Text = "【回収方法】締めに対応する回収方法を選択してください。" &
                                                                 "請求先依存の項目です。請求先として使用する得意先のみ設定できます。" &
                                                                 "[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm
            Case sender Is cboChuketM OrElse
                 sender Is cboChuketD
                lblSetumei.Text = "【中間決算日】通常の締日と別に締切を行う場合は中間決算日を指定してください。" &
                                  "末日は99です。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is cboHonketM OrElse
                 sender Is cboHonketD
                lblSetumei.Text = "【本決算日】通常の締日と別に締切を行う場合は本決算日を指定してください。" &
                                  "末日は99です。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is cboTaxProcFl : ShowSetumei(0, 48)
            Case sender Is cboGenkakeFl : ShowSetumei(0, 50)
            Case sender Is cboTaxHsuFl : ShowSetumei(0, 52)
            Case sender Is cboKngHsuFl : ShowSetumei(0, 54)
            Case sender Is cboTkaSyurui : ShowSetumei(0, 83)
            Case sender Is txtTkaKakeRate : ShowSetumei(0, 84)
            Case sender Is cboTkaSyuruiRent : ShowSetumei(0, 86)
            Case sender Is txtTkaKakeRateRent : ShowSetumei(0, 87)
            Case sender Is cboNhnPrnFl : ShowSetumei(0, 89)
            Case sender Is cboSekPrnFl : ShowSetumei(0, 44)
            Case sender Is txtUnsouCd : ShowSetumei(0, 90)
            Case sender Is txtSoufuCd : ShowSetumei(0, 92)
            Case sender Is cboTesuuryoFl : ShowSetumei(0, 56)
            Case sender Is txtTegataSite : ShowSetumei(0, 57)
            Case sender Is txtKozaCd : ShowSetumei(0, 58)
            Case sender Is txtSousaiSirskCd : ShowSetumei(0, 60)
            Case sender Is txtGotantou1 OrElse
                 sender Is txtGotantou2 OrElse
                 sender Is txtGotantou3 OrElse
                 sender Is txtGotantou4 OrElse
                 sender Is txtGotantou5 : ShowSetumei(0, 77)

            Case sender Is txtIraininNm : ShowSetumei(0, 65)
            Case sender Is chkJidoHikiYouhi : ShowSetumei(0, 66)
            Case sender Is radJidoHikiKozaFl_KozaCd OrElse
                 sender Is radJidoHikiKozaFl_Toksk : ShowSetumei(0, 67)

            Case sender Is txtJidoBankCd : ShowSetumei(0, 69)
            Case sender Is txtJidoBankNm : ShowSetumei(0, 70)
            Case sender Is txtJidoSitenCd : ShowSetumei(0, 71)
            Case sender Is txtJidoSitenNm : ShowSetumei(0, 72)
            Case sender Is radJidoKozaSyu_Toza OrElse
                 sender Is radJidoKozaSyu_Futu : ShowSetumei(0, 74)

            Case sender Is txtJidoKozaNo : ShowSetumei(0, 75)
            Case sender Is txtJidoMeigi : ShowSetumei(0, 76)
            Case sender Is AccountingCodeBox : ShowSetumei(0, 62)
            Case sender Is txtDaijinHjo : ShowSetumei(0, 64)
            Case sender Is txtBugyoTorisk : ShowSetumei(0, 63)
            Case Else
                ' Clear the label so help text from the previously focused control does not stay
                ' on screen.
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' @機能      : F5〜F12のボタンでEnter時に説明表示
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As System.EventArgs) _
        Handles _
            btnF5.Enter, btnF6.Enter, btnF7.Enter,
            btnF8.Enter, btnF9.Enter, btnF10.Enter,
            btnF11.Enter, btnF12.Enter, txtJoken.Enter,
            btnHyoji.Enter, cboItiranJigyou.Enter,
            radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter

        ' Matching is done on control Name strings. A designer rename drops the control into Case
        ' Else and blanks the help text.
        Select Case CType(sender, Control).Name
            Case "btnF5" : lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6" : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7" : lblSetumei.Text = ""
            ' The caption is read when focus arrives, so the help text follows whatever btnF8
            ' currently shows.
            Case "btnF8" : lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9" : lblSetumei.Text = "【削除】表示中の得意先を削除します"
            Case "btnF10" : lblSetumei.Text = "【印刷、出力】得意先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11" : lblSetumei.Text = "【複写】現在選択中の得意先を新規得意先に複写します"
            Case "btnF12" : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou" : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd" : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm" : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm" : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken" : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji" : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)
        Dim wt As String = ""
        Dim wi As Integer
        Dim w_List As List(Of MasterDefinitions.gtypValList) = Nothing

        Try
            ' 現在の行列を記録
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' リストクリア
            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 19 '事業所
                    For wi = 0 To cboJigyou.Items.Count - 1
                        ' Copy text and Tag from cboJigyou so that the grid list offers the same
                        ' choices and keys as the detail form.
                        cboItiranCombo.AddList(cboJigyou.Items(wi).Text, cboJigyou.Items(wi).Tag)
                    Next
                Case 50 'メイン取引マスタ．現掛区分
                    w_List = MDL_M32_Main.m_listGenkakeFl
                Case 56
                    w_List = MDL_M32_Main.m_listTesuuryoFl
                Case 89
                    w_List = MDL_M32_Main.m_listNhnPrnFl
                Case 44 '請求書単位敬称印刷有無
                    w_List = MDL_M32_Main.m_listSekPrnFl
                Case 46 '得意先種別
                    w_List = MDL_M32_Main.m_listTokskSyubetu

                Case 27
                    ' The first item repeats the cell's current text with key "0", and the second
                    ' has key "1". Because the list is rebuilt on every call, the first item
                    ' always reflects the current cell.
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case 48 'メイン取引マスタ．課税処理区分
                    w_List = MDL_M32_Main.m_listTaxProcFl
                Case 52 'メイン取引マスタ．消費税計算方式
                    w_List = MDL_M32_Main.m_listTaxHsuFl
                Case 54 'メイン取引マスタ．金額端数処理区分
                    w_List = MDL_M32_Main.m_listKngHsuFl
                Case 83 'メイン取引マスタ．単価種類
                    w_List = MDL_M32_Main.m_listTkaSyurui
                Case 86
                    w_List = MDL_M32_Main.m_listTkaSyuruiRent
                Case 23
                    w_List = MDL_M32_Main.m_listSeqSiyoKbn
                Case 104 '使用区分
                    w_List = MDL_M32_Main.m_listSiyoKbn
                Case 68 'メイン取引マスタ．自動引落とし区分
                    w_List = MDL_M32_Main.m_listJidoHikiKozaFl
                Case 74 'メイン取引マスタ．預金種別１
                    w_List = MDL_M32_Main.m_listJidoKozaSyu
            End Select

            ' w_List stays Nothing for columns 19 and 27, which fill the list directly, and for
            ' any column not listed.
            If w_List IsNot Nothing Then
                For wi = 0 To w_List.Count - 1
                    ' nm is the displayed text and value is the stored key of each entry.
                    cboItiranCombo.AddList(w_List(wi).nm, w_List(wi).value)
                Next
            End If
            ' The key used to preselect an item is read from the cell one column to the left
            ' (PI_Col - 1), not from the edited column itself. For column 50, the selection comes
            ' from the text in column 49. If PI_Col is 0, column -1 is addressed and the error is
            ' caught below.
            ComboHelper.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            wt = ex.Message & vbCrLf & vbCrLf
            ' A new StackTrace taken here has this method as frame 0, so the message names this
            ' method rather than the point where the exception was thrown.
            Dim st As New System.Diagnostics.StackTrace()
            wt = wt & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf
            wt = wt & st.GetFrame(0).GetMethod().Name
        Finally
            '--- エラー処理（メッセージ） -----------------------------------------------------------------
            If wt <> "" Then
                ' The dialog appears only when the Catch filled wt; normal completion shows
                ' nothing.
                MessageBox.Show(wt, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一覧のKeyDowon
    ''' </summary>
    ''' <param name="sender">
    ''' 対象のコントロール
    ''' </param>
    ''' <param name="e">
    ''' eKeyCodeに入力されたキーの値が格納される
    ''' </param>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles _
        txtItiranCd.KeyDown,
        txtItiranMstCd.KeyDown,
        txtItiranYmd.KeyDown,
        txtItiranDate.KeyDown,
        txtItiranStr.KeyDown,
        txtItiranNum.KeyDown,
        txtItiranNum.KeyDownArrow,
        txtItiranYayoiHjo.KeyDown,
        txtItiranDaijinHjo.KeyDown,
        txtItiranBugyoTorisk.KeyDown,
        cboItiranCombo.KeyDown,
        cboItiranKeisyoNm.KeyDown,
        cboItiranNyukinGrpKbn.KeyDown

        ' All grid editors, plus txtItiranNum's KeyDownArrow, share one navigation routine. Its
        ' Boolean result is not used here.
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' KeyDownイベントを横取りする
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Grid editors are recognised by name prefix; both "txtItiran" and "cboItiran" are nine
        ' characters long. A renamed editor loses this Tab handling.
        If Mid(ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' Tab from a grid editor jumps to the next tab-stop control after spdMaster,
                ' wrapping round, instead of to another editor inside the grid. Returning True
                ' consumes the key.
                Call SelectNextControl(spdMaster, True, True, True, True)
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' 一覧のキーダウンイベント
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">キーイベント</param>
    ''' <remarks>フォーカスの移動</remarks>
    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim wt As String = ""
        Dim Row As Integer
        Dim Col As Integer

        Try
            '// コンボボックスならドロップダウンを表示していないこと

            If ControlUtil.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter

                    ' Only an unmodified Enter moves the editor; Ctrl, Alt or Shift combinations
                    ' pass through to the editor.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Mark the key handled before switching editors, so the editor being
                        ' hidden does not also act on Enter.
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        ''次の入力セルを検索
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, Row, Col)
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '上移動処理を行ったことをコントロールに認識させる
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow - 1
                        Col = m_curCol
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '下移動処理を行ったことをコントロールに認識させる
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow + 1
                        Col = m_curCol
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左移動処理を行ったことをコントロールに認識させる
                        If m_curCol = 0 Then Exit Try
                        'テキストボックスならテキストの開始位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        Col = m_curCol
                        ''一覧コントロールの左隣のタブストップコントロールを選択(非表示の列は飛ばす)
                        For wi As Integer = m_curCol - 1 To 0 Step -1
                            If Me.spdMaster.ActiveSheet.Columns(wi).Visible = True Then
                                Col = wi
                                Exit For
                            End If
                        Next
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右移動処理を行ったことをコントロールに認識させる
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        'テキストボックスならテキストの終端位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        Col = m_curCol
                        ''一覧コントロールの右隣のタブストップコントロールを選択(非表示の列は飛ばす)
                        For wi As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If Me.spdMaster.ActiveSheet.Columns(wi).Visible = True Then
                                Col = wi
                                Exit For
                            End If
                        Next
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左移動処理を行ったことをコントロールに認識させる
                        If m_curCol = 0 Then Exit Try
                        'テキストボックスならテキストの開始位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        ' Home always targets column 1 with no visibility check; column 0 is never
                        ' the target of this branch.
                        Col = 1
                        ShowEditor(Row, Col)
                    End If

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右移動処理を行ったことをコントロールに認識させる
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        'テキストボックスならテキストの終端位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        ' End always targets column 110 with no visibility check, whatever the
                        ' sheet's last column is.
                        Col = 110
                        ShowEditor(Row, Col)
                    End If

            End Select

        Catch ex As Exception
            wt = ex.Message & vbCrLf & vbCrLf
            Dim st As New System.Diagnostics.StackTrace()
            wt = wt & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf
            wt = wt & st.GetFrame(0).GetMethod().Name
        Finally
            '--- エラー処理（メッセージ） -----------------------------------------------------------------
            If wt <> "" Then
                MessageBox.Show(wt, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' True only when a cell move took place. Every Exit Try path returns the value e.Handled
        ' had on entry.
        Return e.Handled
    End Function

    ''' <summary>
    ''' A lookup result is copied into the column right of the code column. Column 58 takes m_Nm1;
    ''' the other listed columns take m_Rm. For any other m_curCol the grid is left unchanged. The
    ''' target row is m_curRow, so it must already be recorded.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) _
        Handles _
            txtItiranMstCd.SansyoSelected

        With spdMaster.ActiveSheet
            Select Case m_curCol
                Case 20 '営業担当者CD
                    .Cells(m_curRow, 21).Text = txtItiranMstCd.m_Rm
                Case 96
                    .Cells(m_curRow, 97).Text = txtItiranMstCd.m_Rm
                Case 94 '地区CD
                    .Cells(m_curRow, 95).Text = txtItiranMstCd.m_Rm
                Case 90 '運送CD
                    .Cells(m_curRow, 91).Text = txtItiranMstCd.m_Rm
                Case 92 '送付CD
                    .Cells(m_curRow, 93).Text = txtItiranMstCd.m_Rm
                Case 58 '口座CD
                    .Cells(m_curRow, 59).Text = txtItiranMstCd.m_Nm1
                Case 60
                    .Cells(m_curRow, 61).Text = txtItiranMstCd.m_Rm
            End Select
        End With
    End Sub

End Class
