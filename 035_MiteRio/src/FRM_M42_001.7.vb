Imports FarPoint.Win.Spread
Imports diagSt = System.Diagnostics

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    '一覧表用変数

    '一覧表の編集（コンボ）している行列

    ''' <summary>
    ''' Help text is chosen by the control's Name string, so renaming a control silently drops its
    ''' text and falls through to the blank Else case.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, _
                                                                                 btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter, _
                                                                                 btnHyoji.Enter, radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter, cboItiranJigyou.Enter
        'フッターファンクション（処理説明）
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "btnF5" : lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6" : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7" : lblSetumei.Text = ""
            ' The F8 text is built from the button's current caption, so it follows whatever the
            ' caption shows at the moment focus arrives.
            Case "btnF8" : lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9" : lblSetumei.Text = "【削除】表示中の仕入先を削除します"
            Case "btnF10" : lblSetumei.Text = "【印刷、出力】仕入先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11" : lblSetumei.Text = "【複写】現在選択中の仕入先を新規仕入先に複写します"
            Case "btnF12" : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

                '一覧
            Case "cboItiranJigyou" : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd" : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm" : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm" : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken" : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji" : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"

            Case Else : lblSetumei.Text = ""
        End Select
    End Sub

#Region "一覧表示"

    ''' <summary>
    ''' 一覧コンボボックスに設定する一覧を作成
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim wkErrMsg As String = ""

        Try

            Dim wki As Integer
            Dim wkList As List(Of MstDef.gtypValList) = Nothing    'コード（表示名, コード）　リスト

            m_curCol = PI_Col
            m_curRow = PI_Row

            '初期化
            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                ' Office choices are copied from cboJigyou so the grid offers the same offices and
                ' tags as the header dropdown.
                Case 24
                    '事業所
                    For wki = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(wki).Text, cboJigyou.Items(wki).Tag)
                    Next

                Case 46
                    '原価掛区分
                    wkList = MDL_M42_Main.m_listGenkakeFl

                Case 60
                    '手数料区分
                    wkList = MDL_M42_Main.m_listTesuuryoFl

                Case 58
                    '注文書発行区分
                    wkList = MDL_M42_Main.m_listChuPrnFl

                Case 30
                    '仕入先種別
                    wkList = MDL_M42_Main.m_listSirskSyubetu

                ' Offers the cell's current text as "0" plus a second entry "1", instead of a
                ' master list.
                Case 37
                    '仕入先種別（マスタがない場合）対応用
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case 44
                    '消費税外税対象区分
                    wkList = MDL_M42_Main.m_listTaxProcFl

                Case 48
                    '税転嫁方式区分
                    wkList = MDL_M42_Main.m_listTaxHsuFl

                Case 50
                    '金額端数区分
                    wkList = MDL_M42_Main.m_listKngHsuFL

                Case 52
                    'リース車種区分
                    wkList = MDL_M42_Main.m_listTkaSyurui

                Case 55
                    'リース車種区分（レンタル）
                    wkList = MDL_M42_Main.m_listTkaSyuruiRent

                Case 34
                    '仕入計上先区分
                    wkList = MDL_M42_Main.m_listSihSiyoKbn

                Case 70
                    '仕入先使用区分(製品、商品、経費）
                    wkList = MDL_M42_Main.m_listSiyoKbn

                Case 72
                    '振込手数料負担区分
                    wkList = MDL_M42_Main.m_listFbFl

                Case 81
                    '口座種類
                    wkList = MDL_M42_Main.m_listFbKozaSyu

                Case 84
                    '振込手数料区分
                    wkList = MDL_M42_Main.m_listFbTakoFl

                Case 86
                    '消費税端数区分
                    wkList = MDL_M42_Main.m_listFbTesuryoFl

                Case 89
                    '振込振替方法区分
                    wkList = MDL_M42_Main.m_listFbFuriHouFl

            End Select

            ' Columns with no case here, or ones filled directly above, leave wkList as Nothing
            ' and add nothing more.
            If wkList IsNot Nothing Then
                For wki = 0 To wkList.Count - 1
                    cboItiranCombo.AddList(wkList(wki).nm, wkList(wki).value)
                Next wki
            End If

            'コンボの選択行を設定
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 is this method, so the message names where the failure happened.
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally

            ' Shown from Finally so an error produces one message box and the method still returns
            ' normally.
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '一覧のセルのキーダウン
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranDate.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, _
                                                                                                                  txtItiranBugyoTorisk.KeyDown, txtItiranBugyoHjo.KeyDown, txtItiranYayoiHjo.KeyDown, _
                                                                                                                  txtItiranDaijinHjo.KeyDown, cboItiranCombo.KeyDown, cboItiranKeisyoNm.KeyDown
        'キーダウンイベント
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' データ区分(一覧)キー制御
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' The first 9 characters match the in-grid editor prefixes "txtItiran" and "cboItiran".
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                'タブキー
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim wki As Integer   '汎用
        Dim wkErrMsg As String = ""

        Dim wkCol As Integer
        Dim wkRow As Integer

        Try

            ' While a dropdown is open, arrows and Enter are left to the list so the user can pick
            ' an entry.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                'ドロップダウンが表示されている場合は処理しない
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Only the plain key navigates; with Ctrl, Alt or Shift the key reaches the
                    ' control unchanged.
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        '次のセルを探す
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, wkRow, wkCol)
                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' e.Handled is set only after the boundary check, so on the first row Up
                        ' stays with the editor.
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow - 1
                        wkCol = m_curCol
                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the last row Down is not consumed.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow + 1
                        wkCol = m_curCol
                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Leaving the cell needs the caret at position 0 with no selection;
                        ' otherwise Left just moves the caret inside the text.
                        If m_curCol = 0 Then Exit Try

                        'テキストボックスの場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        ' HideEditor runs before ShowEditor so the old cell is redrawn before the
                        ' editor moves.
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow
                        wkCol = m_curCol

                        '左のセルを探す
                        For wki = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(wki).Visible = True Then
                                wkCol = wki
                                Exit For
                            End If
                        Next

                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Right only leaves the cell when the caret is at the end of the text and
                        ' nothing is selected, e.g. with "ABC" SelectionStart must be 3.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'テキストボックスの場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)
                        wkRow = m_curRow
                        wkCol = m_curCol

                        '右のセルを探す
                        For wki = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(wki).Visible = True Then
                                wkCol = wki
                                Exit For
                            End If
                        Next

                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' The guard tests column 0, but the jump target below is column 1.
                        If m_curCol = 0 Then Exit Try

                        'テキストボックスの場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow
                        ' Home always moves to column 1 on the same row.
                        wkCol = 1   '最左列

                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' The guard tests the sheet's last column, but the jump target below is
                        ' column 95.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'テキストボックスの場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow
                        wkCol = 95   '最右列

                        ShowEditor(wkRow, wkCol)
                    End If

            End Select

        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' True only when the key was consumed for grid navigation.
        Return e.Handled

    End Function


    '参照ボタンがクリックされたときの処理
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String)
        '選択された行の名称を一覧に表示する

        With spdMaster.ActiveSheet
            Select Case m_curCol
                Case 27     '代表項目連動コード(据置)
                    .Cells(m_curRow, 28).Text = txtItiranMstCd.m_Rm

                Case 25     '代表仕入先連動コード(委託)
                    .Cells(m_curRow, 26).Text = txtItiranMstCd.m_Rm

                Case 31     '消費税率
                    .Cells(m_curRow, 32).Text = txtItiranMstCd.m_Rm

                ' This column takes m_Nm1, while the others take m_Rm.
                Case 62     '立替払仕入先コード
                    .Cells(m_curRow, 63).Text = txtItiranMstCd.m_Nm1

                Case 64     '受入部門
                    .Cells(m_curRow, 64).Text = txtItiranMstCd.m_Rm

            End Select

        End With

    End Sub

    ''' <summary>
    ''' 一覧を表示
    ''' </summary>
    ''' <returns> = 0 : 正常終了 
    '''           = -1 : キャンセル</returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer

        Dim wkErrMsg As String = ""
        Dim wkRC As Integer = -255
        Dim wkCount As Integer   '件数

        Try

            ' An enabled F5 (save) button is taken to mean there is unsaved input.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    'エディタを再表示する
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            'オペレーションログ
            FK01.FK01_WriteOpeLog("一覧表示", "事業所: " & cboItiranJigyou.Text)

            'エディタが表示されている場合は閉じる（対象のセルを再描画）
            HideEditor(True)

            lblSetumei.Text = ""

            '一覧画面表示
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            Ani_ProgressRev1.StartDsp()   'プログレスバー表示

            ' The grid is emptied before the search starts, so old rows are not shown beside new
            ' results.
            spdMaster.ActiveSheet.RowCount = 0

            lblCurrentName.Text = ""


            ' The disabled form keeps the user from starting a second run while the worker is
            ' busy.
            Me.bgWorkerHyoji.RunWorkerAsync()   'データ抽出、一覧表示　実行

            wkRC = 0

        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            ' When the start fails, the form, cursor and progress display are restored here
            ' because no worker will run.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()   'プログレスバー非表示
        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '一覧画面の初期化・ファンクションキー制御
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return wkRC
    End Function

    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        '一覧表示 においてDBの検索を行う
        Dim wkErrMsg As String = ""

        Try

            ' The result is preset to -255 so an exception before GetSirsk completes reports that
            ' value.
            e.Result = -255

            Dim wkRC As Integer = -255

            With MDL_M42_Main.m_clsSirsk.m_Joken

                .Initialize()

                ' Closing types are added as bit values. Checking both month-end and each-time
                ' gives 1 + 4 = 5.
                If chkFindSimeTuki.Checked = True Then .SimeType += 1
                If chkFindSimeTudo.Checked = True Then .SimeType += 4

                ' Tax handling types are added as bit values 1, 2, 4, 8 and 16. For example,
                ' lump-sum plus internal tax gives 1 + 4 = 5.
                If chkFindTaxProcIkkatu.Checked = True Then .TaxProcKbn += 1
                If chkFindTaxProcSoto.Checked = True Then .TaxProcKbn += 2
                If chkFindTaxProcUti.Checked = True Then .TaxProcKbn += 4
                If chkFindTaxProcGyoSoto.Checked = True Then .TaxProcKbn += 8
                If chkFindTaxProcNasi.Checked = True Then .TaxProcKbn += 16

                .SihskCd = txtFindSihskCd.Text
                .SimeYmd1 = txtFindSimebi.Text
                ' Only the address is trimmed; the code fields are passed exactly as typed.
                .Adr_Like = txtFindAdr.Text.Trim
                .SirskBnrCd = txtFindSirskBnrCd.Text
                .EigTntCd = txtFindEigTntCd.Text

                '事業所コード
                If CType(cboItiranJigyou.SelectedItem.Tag, String).Trim <> "" Then
                    .JigyouCd = CType(cboItiranJigyou.SelectedItem.Tag, String)
                End If

                ' The trimmed text is written back to txtJoken, so the box shows exactly what was
                ' searched.
                txtJoken.Text = Trim(txtJoken.Text)
                If txtJoken.Text <> "" Then
                    ' With neither code nor kana checked, the text is matched against names.
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text  'コード
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text  'カナ
                    Else
                        .Nm_Like = txtJoken.Text  '名称
                    End If
                End If
            End With

            ' Results are written into m_sirskData, and the return code becomes the worker's
            ' result.
            wkRC = MDL_M42_Main.m_clsSirsk.GetSirsk(m_sirskData, wkErrMsg)

            e.Result = wkRC     '結果


        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name


        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

    '一覧表示実行中
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

#End Region

End Class
