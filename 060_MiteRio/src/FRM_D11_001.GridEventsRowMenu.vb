' Routes keyboard, mouse, scroll and context-menu events of the spd1 grid and its overlay editors
' into the form's shared grid state and helper routines. Most handlers first reduce m_curRow to
' the first physical row of its record with m_curRow - m_curRow Mod m_SpdInfo.DanSuu, because one
' record spans DanSuu rows and each field is found through m_SpdInfo.Fld(n).Dan and .Retu. Editor
' placement depends on m_SpdMouseDownFlg, which is set on mouse down and cleared by Enter,
' EnterCell and LeaveCell, together with ShowEditor, HideEditor and ResizeEditor. Prices chosen in
' lookup dialogs go back to the grid through CellUpdateFromEditor. The set-parent detail key in
' Fld(64) ties child records to their parent when a supplier is overwritten or rows are moved.
' Errors are collected in strMsg and shown in one message box from each Finally block.
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports MiteRio.SpdComm

'------------------------------------------------------------------------------
' クラス:	FRM_D11_001
'
' 機能:		売上入力
'
' 備考:
'
'------------------------------------------------------------------------------
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '***********************************************************************
    ' 定数定義
    '***********************************************************************


    '***********************************************************************
    ' 型定義
    '***********************************************************************


    '***********************************************************************
    ' メンバー変数 
    '***********************************************************************
    ' スプレッドの情報を持つ構造体

    ' スプレッドでの現在位置

    ' スプレッド用編集コントロール

    ' スプレッドのマウスイベントで、Mouse Downされたとセットする。

    ' 画面項目の入力許可を設定

    ' 取引先情報

    ' 期間単価基本情報のリスト

    ' デンクマスタ

    ' 売上単価検索に必要なパラメータ

    '***********************************************************************
    ' 関数名 : txtEditorNum_KeyDown
    ' 機能   : 数値編集コントロールのキーダウン時
    ' 返り値 :
    ' 機能説明 : 単価選択、単価参照、品名予定一覧などの画面を表示する。
    ' 備考 :
    '***********************************************************************
    Private Sub txtEditorNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        ' Keys are dispatched first by KeyCode and then by the editor's Tag, which tells which
        ' field is being edited. Only tags 9 and 14 open lookup screens, and tags 9 and 12 to 15
        ' get the sign handling. Any key this method leaves unhandled, including Delete, Back and
        ' plus, is passed on to FncItiranKeyDown at the end.
        Dim strMsg As String = ""

        Dim ret As Integer          ' 戻り値
        Dim curRow_Logical As Integer
        Dim strPurFk08DenkuNo As String = ""
        Dim intPurFk08DenkuUriIdx As Integer = 0
        Dim strPurFk08UriKbn As String = ""
        Dim strNimushiKouteihin As String = ""
        Dim strPurFk08HinNm As String = ""
        Dim strShowUriTnkBox_SiireNm As String = ""
        Dim enmPurFk08HinSyuBnr As FKDef.genmHinSyuBnr = FKDef.genmHinSyuBnr.Hanbai
        Dim curPurFk08NounyuSu As Decimal = 0
        Dim curSelectedUriTnk As Decimal = 0
        Dim strSelectedShiiresake As String = ""
        ' セット親子区分
        Dim enmSetOyakoFl As FKDef.genmSetOyakoFl
        ' セット親明細キー
        Dim curSetOyaMeiKey As Integer

        Try
            ' データベースでの列番号
            curRow_Logical = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            ' The set parent/child flag and the set-parent detail key are read before the key
            ' switch, so the rental branch can later find this parent's child records.
            With m_SpdInfo.Fld(58) ' セット親子区分
                enmSetOyakoFl = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
            End With

            With m_SpdInfo.Fld(64) ' セット親明細キー
                curSetOyaMeiKey = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
            End With

            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    With txtEditorNum
                        ' The sign is reset only when the whole text is selected, which means the
                        ' key clears the entire value. A partial deletion keeps the current sign.
                        If .SelectedText = .Text Then
                            Select Case CInt(txtEditorNum.Tag)
                                Case 9, 12, 13, 14, 15
                                    If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.Positive Then
                                        .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                                    End If
                            End Select
                        End If
                    End With
                ' The plus key, on the main keyboard or the numeric pad, forces the sign to
                ' Positive for the same tags. Because e.Handled stays False, the key still reaches
                ' FncItiranKeyDown.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        Select Case CInt(txtEditorNum.Tag)
                            Case 9, 12, 13, 14, 15
                                If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.Positive Then
                                    .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                                End If
                        End Select
                    End With
                Case Keys.F4, Keys.Space ' F4、スペース
                    Select Case CInt(txtEditorNum.Tag)
                        Case 14
                            ' Marking the key handled keeps it away from FncItiranKeyDown at the
                            ' end of the method.
                            e.Handled = True
                            ' スプレッドから値をとる
                            With m_SpdInfo
                                ' 売上の枝番
                                strPurFk08DenkuNo = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(31).Dan, .Fld(31).Retu)
                                ' 売上枝番マスタの配列Index
                                intPurFk08DenkuUriIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, strPurFk08DenkuNo)
                                ' 品名コード(仕入先 表示用)
                                strShowUriTnkBox_SiireNm = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(4).Dan, .Fld(4).Retu)
                                ' 出荷先コード
                                strPurFk08UriKbn = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(40).Dan, .Fld(40).Retu)
                                ' 品種部分
                                enmPurFk08HinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Fld(41).Dan, .Fld(41).Retu)
                                ' 納品数
                                curPurFk08NounyuSu = SpdComm.GetCellValue_Decimal(spd1_Main, curRow_Logical + .Fld(9).Dan, .Fld(9).Retu)
                            End With

                            ' 仕入先
                            Dim strShiiresaki As String = ""
                            ' The supplier in Fld(21) and the item name in Fld(4) are the pair
                            ' used to find the matching period-price entry.
                            With m_SpdInfo.Fld(21)
                                strShiiresaki = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Dan, .Retu)
                            End With

                            ' 品名コード(仕入先)をもとに品名コードのリストから対象となる単価を取得する。
                            Dim idxArray As Integer = 0
                            Dim idxArrayOf As Integer = 0

                            ' Looks up the period-price list entry for this item and supplier and
                            ' returns its positions in idxArray and idxArrayOf. On a nonzero
                            ' result the method leaves early. Any text placed in strMsg is still
                            ' shown, because Exit Sub inside Try runs the Finally block.
                            ret = GetMatchNmFromKikanTnkLst(strShowUriTnkBox_SiireNm, _
                                                                           strShiiresaki, _
                                                                           idxArray, _
                                                                           idxArrayOf, _
                                                                           strMsg, _
                                                                           False)

                            If ret <> 0 Then
                                Exit Sub
                            End If

                            ' Rental items pick from m_KikanTnk(idxArray).KikanTnkLst, starting at
                            ' idxArrayOf, and also return a supplier. All other item kinds use the
                            ' sales dialog, keyed on the delivery code txtNounyuCd and the
                            ' quantity from Fld(9), and return only a price.
                            If enmPurFk08HinSyuBnr = FKDef.genmHinSyuBnr.Rent_Ikkatu Then   ' レンタルの場合
                                ' 期間単価のリストから選択する。
                                ret = FK08.ShowUriTnkBox_Rental(Me, _
                                                   m_FK08UriTnkArg, _
                                                   strShowUriTnkBox_SiireNm, _
                                                   m_KikanTnk(idxArray).KikanTnkLst, _
                                                   idxArrayOf, _
                                                   strSelectedShiiresake, _
                                                   curSelectedUriTnk)

                                ' 選択後は、戻り値が取得できればここ以降に行く
                                If ret = 0 Then
                                    ' 仕入先欄を上書き
                                    With m_SpdInfo.Fld(21)
                                        ' The chosen supplier overwrites Fld(21) only when the
                                        ' dialog returns 0. The price is applied separately
                                        ' further below, after both branches.
                                        SpdComm.SetCellValue_String(spd1_Main, curRow_Logical + .Dan, .Retu, strSelectedShiiresake, False)
                                    End With

                                    ' 親行の場合、子行の仕入先も更新
                                    If enmSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then ' 元々親の行の時

                                        ' For a set parent, the records after it are walked one
                                        ' record, DanSuu rows, at a time so the parent's child
                                        ' records get the same supplier.
                                        Dim iRowFind As Integer
                                        Dim enmSetOyakoFl_Find As FKDef.genmSetOyakoFl
                                        Dim findSetOyaMeiKey As Integer

                                        ' 次の行から１つずつ確認していく
                                        For iRowFind = curRow_Logical + m_SpdInfo.DanSuu To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                                            ' セット親子区分
                                            With m_SpdInfo.Fld(58)
                                                ' The scan stops at the first record that is not a
                                                ' child, which ends the set. Every child record of
                                                ' the set whose 品種 equals this parent's gets the new
                                                ' supplier.
                                                enmSetOyakoFl_Find = SpdComm.GetCellValue_Integer(spd1_Main, iRowFind + .Dan, .Retu)
                                            End With
                                            ' セット親明細キー
                                            With m_SpdInfo.Fld(64)
                                                ' A child is matched on the set-parent detail key in
                                                ' Fld(64), compared with curSetOyaMeiKey read from
                                                ' this parent. A child with a different key is
                                                ' skipped without ending the walk, and the first
                                                ' record whose flag is not child stops it. Example
                                                ' with DanSuu 2: parent at row 4, children at rows 6
                                                ' and 8, a plain record at row 10; rows 6 and 8 are
                                                ' updated and the loop exits at row 10.
                                                findSetOyaMeiKey = SpdComm.GetCellValue_Integer(spd1_Main, iRowFind + .Dan, .Retu)
                                            End With

                                            ' 認識してきた行が子供で、且つ今の親とセット親明細キーが一致する場合
                                            If enmSetOyakoFl_Find = FKDef.genmSetOyakoFl.Ko AndAlso findSetOyaMeiKey = curSetOyaMeiKey Then
                                                ' 仕入先欄を上書き
                                                With m_SpdInfo.Fld(21)
                                                    ' The last argument, False, is passed the same way
                                                    ' as for the parent's own supplier cell.
                                                    SpdComm.SetCellValue_String(spd1_Main, iRowFind + .Dan, .Retu, strSelectedShiiresake, False)
                                                End With
                                            ElseIf enmSetOyakoFl_Find <> FKDef.genmSetOyakoFl.Ko Then
                                                Exit For
                                            End If
                                        Next
                                    End If

                                End If
                            Else
                                ' 通常在庫品の場合
                                ret = FK08.ShowUriTnkBox_Hanbai(Me, _
                                               m_FK08UriTnkArg, _
                                               txtNounyuCd.Text, _
                                               strShowUriTnkBox_SiireNm, _
                                                   enmPurFk08HinSyuBnr, _
                                                   curPurFk08NounyuSu, _
                                               curSelectedUriTnk)

                            End If

                            ' ret holds the result of whichever dialog ran, so a cancelled or
                            ' failed lookup leaves the editor value unchanged.
                            If ret = 0 Then
                                ' 画面に表示する時の符号にする。(掛けて負数を正数にする)
                                curSelectedUriTnk = Math.Abs(curSelectedUriTnk) * m_DenkuUri(intPurFk08DenkuUriIdx).TANKA_FUGO

                                ' The grid is written only when the value actually changes, or
                                ' when the editor was empty.
                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curSelectedUriTnk Then
                                    txtEditorNum.Value = curSelectedUriTnk
                                    ' Modified is raised just for the CellUpdateFromEditor call
                                    ' that copies the value into the grid, then cleared again so
                                    ' the editor does not stay marked as changed.
                                    txtEditorNum.Modified = True
                                    ' スプレッドに送る
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                End If
                            End If
                        Case Else
                    End Select
                Case Keys.F3
                    Select Case CInt(txtEditorNum.Tag)
                        Case 9 ' 品名予定一覧
                            e.Handled = True
                            ' スプレッドから「品名」を取得
                            With m_SpdInfo
                                ' For tag 9, F3 opens the item schedule list using the item from
                                ' Fld(4), the value in Fld(32) and the date in txtHaitYmd.
                                strPurFk08HinNm = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(4).Dan, .Fld(4).Retu)
                                strShowUriTnkBox_SiireNm = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(32).Dan, .Fld(32).Retu)
                            End With

                            KickHinYoteiLst(strPurFk08HinNm, strShowUriTnkBox_SiireNm, txtHaitYmd.Text)
                        ' For tag 14, F3 opens the price reference screen. It uses the customer
                        ' code m_Toksk.CD and the item, shipping code, shipping-mark and item-kind
                        ' fields of this record.
                        Case 14
                            e.Handled = True
                            ' スプレッドから値をとる
                            With m_SpdInfo
                                ' 売上の枝番
                                strPurFk08DenkuNo = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(31).Dan, .Fld(31).Retu)
                                ' 売上枝番マスタの配列Index
                                intPurFk08DenkuUriIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, strPurFk08DenkuNo)
                                ' 品名コード(売上用 表示用)
                                strPurFk08HinNm = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(4).Dan, .Fld(4).Retu)
                                ' 出荷先コード
                                strPurFk08UriKbn = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(40).Dan, .Fld(40).Retu)
                                ' 荷印工程品
                                strNimushiKouteihin = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Fld(8).Dan, .Fld(8).Retu)
                                ' 品種部分
                                enmPurFk08HinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Fld(41).Dan, .Fld(41).Retu)
                            End With

                            ' 単価参照ボタン押下時の処理
                            ret = FK18Uri.ShowSansyo(Me, _
                                                     m_Toksk.CD.Trim, _
                                                     strPurFk08HinNm, _
                                                     strPurFk08UriKbn, _
                                                     strNimushiKouteihin, _
                                                     enmPurFk08HinSyuBnr, _
                                                     curSelectedUriTnk)

                            ' Same handling as the F4 path: the returned price's sign is taken
                            ' from the sub-code master, and the grid is updated only when the
                            ' value differs.
                            If ret = 0 Then
                                ' 画面に表示する時の符号にする。(掛けて負数を正数にする)
                                curSelectedUriTnk = Math.Abs(curSelectedUriTnk) * m_DenkuUri(intPurFk08DenkuUriIdx).TANKA_FUGO

                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curSelectedUriTnk Then
                                    txtEditorNum.Value = curSelectedUriTnk
                                    txtEditorNum.Modified = True
                                    ' スプレッドに送る
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                End If
                            End If
                        Case Else

                    End Select
                Case Keys.F2
                    Select Case CInt(txtEditorNum.Tag)
                        Case 9
                            e.Handled = True
                            ' SetHinSouko runs for the current record before the FRM_FK23 form is
                            ' built.
                            SetHinSouko(curRow_Logical)
                            Dim frmF23 As New FRM_FK23("", 0, txtHaitYmd.Text.Trim, txtEndYmd.Text.Trim)

                            ' The dialog is shown only when its DialogResult is not already Cancel
                            ' right after construction. It is disposed in every case.
                            If Not frmF23.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                frmF23.ShowDialog()
                            End If

                            frmF23.Dispose()
                            frmF23 = Nothing
                        Case Else
                    End Select
            End Select

            '明示的に処理していない場合はSuper.Classに処理を委譲
            If Not e.Handled Then
                ' Keys not consumed above, including Delete, Back and plus, get the same
                ' grid-level handling as spd1_KeyDown.
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name

        Finally
            ' エラーならメッセージを表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 出荷の選択項目と数量から全数出荷かどうかを確認する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboEditor_Syukka_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEditor_Syukka.SelectedIndexChanged

        Dim strMsg As String = ""

        Try
            ' The record's quantity, actual-to-date and delivery quantity are read from the
            ' record's first row plus each field's Dan offset.
            Dim curRow_Logical = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            With m_SpdInfo
                Dim curNum As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, curRow_Logical + .Fld(9).Dan, .Fld(9).Retu)                      ' 数量
                Dim curYojitu As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, curRow_Logical + .Fld(46).Dan, .Fld(46).Retu)                ' 予実績
                Dim curNounyusu As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, curRow_Logical + .Fld(48).Dan, .Fld(48).Retu)              ' 納入数

                ' The combo's index is shifted by one, so 1 means full shipment and 2 means
                ' partial shipment. Other indexes are not checked.
                Select Case cboEditor_Syukka.SelectedIndex + 1 ' 出荷
                    Case 1 ' 全数
                        '全数出荷していないチェック
                        If curNum + curYojitu < curNounyusu AndAlso curNounyusu <> 0 Then
                            If MessageBox.Show("この行は全数出荷していません。" & vbCrLf & "全数出荷扱いにしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                ' Declining switches the combo to partial. If this re-raises the
                                ' event, the partial check finds 3 + 2 < 10 with a nonzero
                                ' delivery quantity, so it does not ask again.
                                cboEditor_Syukka.SelectedIndex = 1
                            End If
                        End If
                    Case 2 ' 一部
                        '全数出荷しているチェック
                        If curNum + curYojitu >= curNounyusu OrElse curNounyusu = 0 Then
                            If MessageBox.Show("この行は全数出荷しています。" & vbCrLf & "一部出荷扱いにしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                ' Declining switches back to full. If this re-raises the event,
                                ' the full check sees no shortfall, or a delivery quantity of 0,
                                ' so it does not ask again.
                                cboEditor_Syukka.SelectedIndex = 0
                            End If
                        End If
                End Select
            End With

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        Finally
            ' エラーならメッセージを表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub cboEditableType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboEditor_Tani.KeyPress

        ' Only the full-width (ideographic) space toggles the drop-down of the unit combo. Setting
        ' Handled keeps that character from being typed into the combo text.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim comboCtrl As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
            comboCtrl.DroppedDown = Not comboCtrl.DroppedDown
        End If
    End Sub


    '***********************************************************************
    ' 関数名 : spd1_ButtonClicked
    ' 機能   : 
    ' 返り値 : 
    ' 機能説明 : 
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked

        ' スプレッドの項目名(名称)を取得
        Dim iNameIndex As Integer
        Dim iItemNameIndex As Integer

        ' GetSpdFldIdx turns the clicked grid cell into a field index (iNameIndex) and an item
        ' index within that field (iItemNameIndex), which the Select below uses to branch.
        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, iNameIndex, iItemNameIndex)

        ' 項目によって対応を変える
        Select Case iNameIndex
            Case 0                     ' 「削」チェック
                ' The delete-mark handler receives the item index, and the update button is
                ' enabled after it runs.
                SpdInput_On_DelChk(iItemNameIndex)
                ChangeKosinBtnStateToCanUse()

            Case 23      ' 「出荷」チェック
                ChangeKosinBtnStateToCanUse()
            Case 24       ' 確認完了
                ' The confirmation-complete field runs its own input handler before the update
                ' button is enabled. The shipping check only enables the button.
                SpdInput_On_SyukkaKenpinFl()
                ChangeKosinBtnStateToCanUse()
            Case Else
                ' 何もしない
        End Select

    End Sub

    '***********************************************************************
    ' 関数名 : spd1_CellClick
    ' 機能   : Click時
    ' 引数   : sender：操作されたオブジェクト
    '        : e
    ' 返り値 : 
    ' 機能説明 : 右クリック時にメニュー表示
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick

        Dim strMsg As String = ""

        Try
            ' クリックされたのが行ヘッダーの右クリックか
            If e.RowHeader AndAlso e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' (行ヘッダーを操作するメニューなので)
                ' 行ヘッダーのセル編集を許可されているか(「削除する」が編集可)
                If m_GamenKyoka.EditValue = True Then
                    ' メニュー表示
                    ' 出来る操作が変わる
                    If ChangeMenuEnabled(e.Row, strMsg) <> 0 Then
                        Exit Sub
                    End If

                    ' The menu opens at the click's coordinates relative to spd1.
                    mnuSpd.Show(spd1, e.X, e.Y)
                End If
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.EnabledChanged

    End Sub

    '***********************************************************************
    ' 関数名 : spd1_Enter
    ' 機能   : スプレッドのフォーカス時
    ' 返り値 : 
    ' 機能説明 : スプレッドにフォーカスが入ったときに編集可能なら、編集コントロールにフォーカスを移す
    ' 備考 :　マウスによるフォーカス遷移のときは、マウスイベントで制御する。
    '***********************************************************************
    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles spd1.Enter
        ' マウスクリックでいられたときは、EnterCellイベントに流す
        If m_SpdMouseDownFlg = False Then
            ' 編集コントロールが存在する → フォーカスを与える。
            If Not m_curEditor Is Nothing Then
                ' 編集コントロールは常に可視状態になっているから。
                If m_curEditor.Visible Then
                    ' Focus moves to the overlay editor only when the grid was entered without a
                    ' preceding mouse down and the editor is visible and enabled. For mouse
                    ' clicks, editor activation is left to EnterCell.
                    If m_curEditor.Enabled = True Then
                        m_curEditor.Focus()
                    End If
                End If
            End If
        End If

        ' スプレッドのフラグはクリア
        m_SpdMouseDownFlg = False
    End Sub

    '***********************************************************************
    ' 関数名 : spd1_EnterCell
    ' 機能   : セルフォーカス取得、クリック遷移時
    ' 返り値 : 
    ' 機能説明 : 編集コントロールをアクティブにする。
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        ' The mouse flag is cleared here and in LeaveCell as well as in Enter, so a stale
        ' mouse-down cannot suppress a later keyboard entry.
        m_SpdMouseDownFlg = False

        ' Every cell change opens the overlay editor at the new row and column.
        ShowEditor(e.Row, e.Column, True, False)

    End Sub

    '***********************************************************************
    ' 関数名 : spd1_KeyDown
    ' 機能   : キーダウン時
    ' 返り値 : 
    ' 機能説明 : キー制御
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' Grid keys use the same shared routine as unhandled keys from the numeric editor.
        Call FncItiranKeyDown(sender, e)

    End Sub

    '***********************************************************************
    ' 関数名 : spd1_LeaveCell
    ' 機能   : セルのフォーカス喪失時
    ' 返り値 : 
    ' 機能説明 : 編集コントロールは、セルを移動するときに非表示にする
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' The editor is hidden on every cell move. The True argument is the same one used after
        ' row insertion and movement.
        HideEditor(True)
    End Sub

    '***********************************************************************
    ' 関数名 : spd1_LeftChange
    ' 機能   : 横スクロール時
    ' 返り値 : 
    ' 機能説明 : 
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        If Not m_curEditor Is Nothing Then
            ' Columns left of FrozenColumnCount do not scroll, so the editor is repositioned only
            ' when the current column is in the scrolling area.
            If m_curCol >= spd1_Main.FrozenColumnCount Then
                ' 現在の位置を反映させる。
                ResizeEditor()
            End If
        End If
    End Sub

    '***********************************************************************
    ' 関数名 : spd1_MouseDown
    ' 機能   : マウスクリック時
    ' 返り値 : 
    ' 機能説明 : 
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        ' Read by spd1_Enter to tell a mouse click from keyboard focus.
        m_SpdMouseDownFlg = True
    End Sub

    '***********************************************************************
    ' 関数名 : spd1_TopChange
    ' 機能   : 縦スクロール時
    ' 返り値 : 
    ' 機能説明 : 編集非表示コントロールは、スプレッドのスクロールされた位置に応じて
    '          　移動させる。
    ' 備考 :
    '***********************************************************************
    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        If Not m_curEditor Is Nothing Then
            ' Rows above FrozenRowCount do not scroll, so the editor is repositioned only when the
            ' current row is in the scrolling area.
            If m_curRow >= spd1_Main.FrozenRowCount Then
                ' 現在の位置を反映させる。
                ResizeEditor()
            End If
        End If
    End Sub

    '***********************************************************************
    ' 関数名 : pnlBd_Spd_Leave
    ' 機能   : グリッドフォーカス喪失時
    ' 返り値 : 
    ' 機能説明 : グリッドのすこし離れたところからマウスのクリックでフォーカスを離すと
    ' 　　　　　 CellLeaveイベントが発行されないのでその対応
    ' 　　　　　 編集中の値をリストに反映
    ' 備考 :
    '***********************************************************************
    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles pnlBd_Spd.Leave
        ' Copies the value being edited into the grid when focus leaves the grid panel, passing
        ' the control that now has focus.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    '***********************************************************************
    ' 関数名 : mnuRowIns_Click
    ' 機能   : 空き行追加
    ' 返り値 : 
    ' 機能説明 : 
    ' 備考 :
    '***********************************************************************
    Private Sub mnuRowIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowIns.Click
        Dim strMsg As String = ""

        Dim curRow_Logical As Integer
        Dim setOyaDenkuCd As String = ""        ' セット親伝区コード
        Dim setOyaSur As Decimal
        Dim setOyaHinSyuCd As String = ""       ' セット親品種コード
        Dim setOyaMeiSeq As Integer = 0
        Dim setOyaMeiKey As Integer = 0         ' セット親明細キー
        Dim blnShouhinFl As Boolean = False
        Dim enmHinSyuBnr As FKDef.genmHinSyuBnr = FKDef.genmHinSyuBnr.Hanbai

        Try
            ' データベースでの列番号
            curRow_Logical = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            With m_SpdInfo
                ' On the record at row 0, none of the set values are read, so blnShouhinFl stays
                ' False and an ordinary row is added. On any other record, a child of a set passes
                ' its parent's sub-code, quantity, item-kind code, item kind, packing sequence and
                ' detail key to SpdAddNewRow_SetKo, so the new row joins the same set.
                If curRow_Logical > 0 Then ' ヘッダーが存在

                    ' セットに関する欄の値取得
                    Dim enmSetOyakoFl As FKDef.genmSetOyakoFl

                    With m_SpdInfo.Fld(58) ' 梱包品
                        enmSetOyakoFl = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    With m_SpdInfo.Fld(59) ' セット親伝区コード
                        setOyaDenkuCd = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    With m_SpdInfo.Fld(60) ' セット親数量
                        setOyaSur = SpdComm.GetCellValue_Decimal(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    With m_SpdInfo.Fld(61) ' セット親品種コード             
                        setOyaHinSyuCd = SpdComm.GetCellValue_String(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    With m_SpdInfo.Fld(41) ' 品種部分
                        enmHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    With m_SpdInfo.Fld(63) ' 梱包枝番
                        setOyaMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    With m_SpdInfo.Fld(64) ' セット親明細キー
                        setOyaMeiKey = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
                    End With

                    ' セットの子ならtrue
                    If enmSetOyakoFl = FKDef.genmSetOyakoFl.Ko Then
                        ' Only the child flag selects set-child insertion; a parent or an ordinary
                        ' record gets a plain new row through SpdAddNewRow.
                        blnShouhinFl = True
                    Else
                        blnShouhinFl = False
                    End If

                End If ' curRow_Logical > 0

                ''''''''''''''''''''''''''''''''''''''''''
                ' 行追加
                If blnShouhinFl Then
                    ' セットの子行として挿入

                    SpdAddNewRow_SetKo(curRow_Logical, setOyaDenkuCd, setOyaSur, setOyaHinSyuCd, enmHinSyuBnr, setOyaMeiSeq, setOyaMeiKey)

                Else
                    ' その他の場合

                    SpdAddNewRow(curRow_Logical)

                End If

                ' 追加後の処理
                ' 行番号の振り直し
                SpdReNumber()

                ' エディタ非表示
                HideEditor(True)

                ' エディタ表示
                ShowEditor(curRow_Logical + .Fld(4).Dan, .Fld(4).Retu, True, False)

                ' 合計
                RefreshTotal(-1)

                ' 訂正ボタンの変更
                ChangeKosinBtnStateToCanUse()

            End With

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        Finally
            ' エラーならメッセージを表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***********************************************************************
    ' 関数名 : mnuRowUp_Click
    ' 機能   : 行上移動
    ' 返り値 : 
    ' 機能説明 : 
    ' 備考 :
    '***********************************************************************
    Private Sub mnuRowUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowUp.Click
        Dim strMsg As String = ""

        ' Moving a record up works in three ways: a set parent moves together with its children
        ' above the nearest record that is not a child; a record whose flag is 0 jumps over a
        ' whole set above it; any other record, such as a child, swaps with the record directly
        ' above. m_curRow is then lowered by the same number of records so the editor follows the
        ' moved record.
        Dim curRow_Logical As Integer
        Dim enmSetOyakoFl As FKDef.genmSetOyakoFl
        Dim curSetOyaMeiKey As Integer
        Dim i As Integer, ii As Integer
        Dim iDanSuuRowNo As Integer = 0
        Dim iDanSuuRowNo_Znzk As Integer = 0
        Dim iDanSuuRowCount As Integer = 0

        Try
            ' データベースでの列番号
            curRow_Logical = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            ' 値を取ってくる
            ' セットに関する欄の値取得
            With m_SpdInfo.Fld(58) ' 梱包品
                enmSetOyakoFl = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
            End With

            ' セット親明細キー
            With m_SpdInfo.Fld(64)
                curSetOyaMeiKey = SpdComm.GetCellValue_Integer(spd1_Main, curRow_Logical + .Dan, .Retu)
            End With

            If enmSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then

                ' 'セット親の場合

                ' 一行上から１ずつ戻りながら走査
                For i = (curRow_Logical - m_SpdInfo.DanSuu) To 0 Step m_SpdInfo.DanSuu * (-1)
                    ' iDanSuuRowCount counts each record examined, including the one where the
                    ' scan stops, and later gives how far m_curRow moves.
                    iDanSuuRowCount = iDanSuuRowCount + 1
                    ' セット親子区分
                    With m_SpdInfo.Fld(58)
                        Dim enmSetOyakoFl_Find As FKDef.genmSetOyakoFl

                        enmSetOyakoFl_Find = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)

                        ' セットの子以外なら
                        If enmSetOyakoFl_Find <> FKDef.genmSetOyakoFl.Ko Then
                            ' The target position is the nearest record above that is not a child.
                            ' If only children lie above, or the current record is at row 0, the
                            ' target stays 0.
                            iDanSuuRowNo = i

                            Exit For
                        End If

                    End With
                Next
                ' iDanSuuRowNo_Znzk is the next free slot at the top; it advances by one record
                ' each time a record of the set has been moved there.
                iDanSuuRowNo_Znzk = iDanSuuRowNo

                ' 現在の品種をもつ段を移動する。

                For i = curRow_Logical To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    Dim findSetOyaMeiKey As Integer = 0

                    ' セット親明細キー
                    With m_SpdInfo.Fld(64)
                        findSetOyaMeiKey = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                    End With

                    ' The parent itself matches at the first pass, and its following children
                    ' match through their shared Fld(64) key. The first record with another key
                    ' ends the move.
                    If findSetOyaMeiKey = curSetOyaMeiKey Then
                        ' 段ごとに入れ替え

                        ' 現在の段の上段へ
                        For ii = i To (iDanSuuRowNo_Znzk + m_SpdInfo.DanSuu) Step m_SpdInfo.DanSuu * -1
                            ' Bubbles the record up one record at a time until it sits at the
                            ' target slot. Example with DanSuu 2: records A at 0, B at 2, parent P
                            ' at 4, child C at 6, N at 8, current row 4. The target is 2 with one
                            ' record counted; P swaps with B (P at 2, B at 4), then C swaps with B
                            ' (C at 4, B at 6), and N stops the loop. The result is A, P, C, B, N,
                            ' and m_curRow becomes 4 - 2 = 2.
                            spd1_Main.SwapRange(ii, -1, ii - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
                        Next

                        ' On row 0, the inner loop from 0 to DanSuu with a negative step never
                        ' runs, so nothing is swapped and m_curRow is not lowered.
                        iDanSuuRowNo_Znzk = iDanSuuRowNo_Znzk + m_SpdInfo.DanSuu

                    Else
                        ' 同じ品種でないなら
                        Exit For
                    End If
                Next

                ' m_curRow位置調整用
                m_curRow = m_curRow - m_SpdInfo.DanSuu * iDanSuuRowCount

            Else

                ' 'セット親以外の場合
                If enmSetOyakoFl = 0 Then
                    ' ''' 1行の場合 '''
                    iDanSuuRowNo_Znzk = curRow_Logical

                    ' 一行上から１ずつ戻りながら走査
                    For j = (curRow_Logical - m_SpdInfo.DanSuu) To 0 Step m_SpdInfo.DanSuu * (-1)
                        ' セット親子区分
                        With m_SpdInfo.Fld(58)
                            Dim enmSetOyakoFl_Find As FKDef.genmSetOyakoFl

                            ' Each record above is swapped with the moving record. A child lets
                            ' the move continue upward, and the first non-child ends it after one
                            ' last swap. Example with one row per record: A, P, C1, C2, X with X
                            ' current; X swaps past C2, then C1, then P, giving A, X, P, C1, C2,
                            ' and m_curRow drops by 3.
                            enmSetOyakoFl_Find = SpdComm.GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)

                            ' セットの子以外なら
                            If enmSetOyakoFl_Find <> FKDef.genmSetOyakoFl.Ko Then
                                spd1_Main.SwapRange(iDanSuuRowNo_Znzk, -1, j, -1, m_SpdInfo.DanSuu, -1, False)

                                iDanSuuRowCount = iDanSuuRowCount + 1
                                Exit For
                            Else
                                spd1_Main.SwapRange(iDanSuuRowNo_Znzk, -1, j, -1, m_SpdInfo.DanSuu, -1, False)

                                iDanSuuRowNo_Znzk = j

                                iDanSuuRowCount = iDanSuuRowCount + 1
                            End If
                        End With
                    Next

                    ' m_curRow位置調整用
                    m_curRow = m_curRow - m_SpdInfo.DanSuu * iDanSuuRowCount
                Else

                    ' ''' セットの子供の場合 '''

                    ' 一段上と入れ替え
                    spd1_Main.SwapRange(curRow_Logical, -1, curRow_Logical - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

                    ' A child, or any flag other than the parent value and 0, swaps only with the
                    ' record directly above, without checking what that record is.
                    m_curRow = m_curRow - m_SpdInfo.DanSuu
                End If
            End If

            ' 再採番
            SpdReNumber()

            ' エディタ非表示
            HideEditor(True)

            ' エディタ表示
            ShowEditor(m_curRow, m_curCol, True, False)

            ' 訂正ボタンの変更
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            ' As in the other handlers, the error text ends with this class and method name and is
            ' shown once by Finally.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name

        Finally
            ' エラーならメッセージを表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


End Class
