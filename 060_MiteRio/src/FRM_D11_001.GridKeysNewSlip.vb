' Handles keyboard moves and shortcuts on the slip grid spd1_Main, shows a guide text in
' lblSetumei for the focused control or grid field, and resets the header when a new slip is
' started. For arrow keys and Enter, SpdComm2.SearchNextCell picks a target cell from m_SpdInfo
' and the current position m_curRow/m_curCol. The code then hides the editor, moves the active
' cell and reopens the editor on the new cell. Ctrl+I/U/D first refresh the menu states through
' ChangeMenuEnabled, then call the matching menu click handler. SubModeAdd_1 gets the next slip
' number, clears the header inputs and state objects, switches to MyMode.Add_1 and focuses the
' first usable input. Both try blocks build any exception into a warning box, with the message and
' the current method's type and name.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Framework.Windows.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Framework.Common.InputMan
Imports GrapeCity.Framework.Common
Imports GrapeCity.Win.Editors.Design
Imports System.ComponentModel

Imports FKCommon
Imports FKCommon.Util
Imports FKCommon.RetCode

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns e.Handled so the caller can tell whether the key was used. Arrow keys and Enter are
    ''' marked handled only after a different target cell is found. Ctrl+I/U/D are marked handled as
    ''' soon as the modifier combination matches, even if the row action then does not run.
    ''' </summary>
    Private Function FncItiranKeyDown _
        (ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        '***************************************************************************************
        '　機能：伝票入力一覧のKeyDownイベント時の処理（伝区入力欄除く）
        '***************************************************************************************
        Dim strMsg As String = ""
        ' Receive the target cell from SearchNextCell. The code compares them with
        ' m_curRow/m_curCol to find out whether any move is possible.
        Dim intRow As Integer
        Dim intCol As Integer

        With Me

            ' Every early exit below is an Exit Try, so the Finally block still runs. It shows
            ' strMsg if it was set, and control then reaches Return e.Handled.
            Try
                'IMEリストがドロップダウン中は何もしない
                If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                    ' While a drop-down list is open, arrow keys and Enter are left to the list,
                    ' and the key stays unhandled.
                    Exit Try

                End If

                Select Case e.KeyCode
                        '//次項目に移動
                    Case Keys.Return
                        ' Only a plain Enter moves on. With Ctrl, Alt or Shift the case does
                        ' nothing, and the key is not marked handled.
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            ' Called before the search and before HideEditor, while the editor
                            ' still belongs to the current cell.
                            .CellUpdateFromEditor()

                            ' Enter uses NextEditableNoSkip, whereas the arrow keys below use
                            ' plain directions.
                            Call SpdComm2.SearchNextCell _
                                (.m_SpdInfo, .spd1_Main, .m_curRow, .m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip,
                                 intRow, intCol)


                            '終端の場合は何もしない
                            If intRow = .m_curRow AndAlso
                                intCol = .m_curCol Then
                                ' When the search returns the current cell, for example at the
                                ' last reachable cell, nothing moves and the key is left unhandled
                                ' for the default behaviour.
                                Exit Try

                            End If

                            ' Marked handled before the move so the key is not also processed by
                            ' the control itself.
                            e.Handled = True


                            ' The order matters: close the editor on the old cell, make the target
                            ' cell active, then open the editor there. Enter relies on
                            ' ShowEditor's default fourth argument, while the arrow keys pass
                            ' False.
                            Call .HideEditor()
                            .spd1_Main.SetActiveCell(intRow, intCol)
                            Call .ShowEditor(intRow, intCol)


                        End If

                        '//上項目に移動
                    Case Keys.Up
                        ' Modified arrow keys, such as Shift+Up, are not handled here.
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            '//先頭行の場合は移動しない
                            If .m_curRow = 0 Then
                                ' Row 0 cannot go up, so the search is skipped.
                                Exit Try
                            End If

                            Call SpdComm2.SearchNextCell _
                                (.m_SpdInfo, .spd1_Main, .m_curRow, .m_curCol,
                                 SpdComm2.SearchDirection.Up, intRow, intCol)

                            '終端の場合は何もしない
                            If intRow = .m_curRow AndAlso
                               intCol = .m_curCol Then
                                Exit Try

                            End If

                            e.Handled = True

                            Call .HideEditor()
                            .spd1_Main.SetActiveCell(intRow, intCol)
                            Call .ShowEditor(intRow, intCol, , False)

                        End If

                        '//下項目に移動
                    Case Keys.Down
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            '//最終行の場合は移動しない
                            If .m_curRow = .spd1_Main.RowCount - 1 Then
                                ' On the last row (RowCount - 1), Down is not handled. With 10
                                ' rows, m_curRow = 9 stops here.
                                Exit Try
                            End If

                            Call SpdComm2.SearchNextCell _
                                (.m_SpdInfo, .spd1_Main, .m_curRow, .m_curCol,
                                 SpdComm2.SearchDirection.Down, intRow, intCol)

                            '終端の場合は何もしない
                            If intRow = .m_curRow AndAlso
                               intCol = .m_curCol Then
                                Exit Try

                            End If

                            e.Handled = True

                            Call .HideEditor()
                            .spd1_Main.SetActiveCell(intRow, intCol)
                            Call .ShowEditor(intRow, intCol, , False)

                        End If

                        '//左項目に移動
                    Case Keys.Left
                        ' Left leaves the cell only from column 1 onward, and for an editable text
                        ' or number box only when the caret is already at the start.
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            '//先頭列の場合は移動しない
                            If .m_curCol = 0 Then
                                Exit Try
                            End If

                            ' In an editable GcTextBox, Left moves the caret inside the text
                            ' unless the caret is at position 0 with nothing selected. For "123"
                            ' with the caret at 2, the method exits and the key stays in the box.
                            ' A ReadOnly box always lets the cell change. Senders of other types
                            ' skip this check.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (Not (.ReadOnly) AndAlso (.SelectionStart <> 0 Or .SelectionLength <> 0)) Then
                                        Exit Try

                                    End If

                                End With

                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                ' GcNumber follows the same rule as GcTextBox: a caret at 0 with
                                ' no selection is needed before Left leaves the cell.
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (Not (.ReadOnly) AndAlso (.SelectionStart <> 0 Or .SelectionLength <> 0)) Then
                                        Exit Try

                                    End If

                                End With

                            End If

                            Call SpdComm2.SearchNextCell _
                                (.m_SpdInfo, .spd1_Main, .m_curRow, .m_curCol,
                                 SpdComm2.SearchDirection.Left, intRow, intCol)

                            '終端の場合は何もしない
                            If intRow = .m_curRow AndAlso
                                intCol = .m_curCol Then
                                Exit Try

                            End If

                            e.Handled = True

                            Call .HideEditor()
                            .spd1_Main.SetActiveCell(intRow, intCol)
                            Call .ShowEditor(intRow, intCol, , False)

                        End If

                        '//右項目に移動
                    Case Keys.Right
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            '//最終列の場合は移動しない
                            If .m_curCol = .m_SpdInfo.ColCnt_Dsp - 1 Then
                                Exit Try
                            End If

                            ' Right leaves an editable box only when the caret is at the end of
                            ' the text with no selection. For "123", the caret must be at 3. With
                            ' the caret at 1, the key moves the caret instead.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (Not (.ReadOnly) AndAlso (.SelectionStart <> .Text.Length() Or
                                            .SelectionLength <> 0)) Then
                                        Exit Try
                                    End If
                                End With

                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                ' Same end-of-text rule for GcNumber, using the length of its
                                ' Text.
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (Not (.ReadOnly) AndAlso (.SelectionStart <> .Text.Length() Or
                                            .SelectionLength <> 0)) Then
                                        Exit Try

                                    End If

                                End With

                            End If


                            Call SpdComm2.SearchNextCell _
                                (.m_SpdInfo, .spd1_Main, .m_curRow, .m_curCol,
                                 SpdComm2.SearchDirection.Right, intRow, intCol)

                            '終端の場合は何もしない
                            If intRow = .m_curRow AndAlso
                                intCol = .m_curCol Then
                                Exit Try

                            End If

                            e.Handled = True

                            Call .HideEditor()
                            .spd1_Main.SetActiveCell(intRow, intCol)
                            Call .ShowEditor(intRow, intCol, , False)

                        End If

                        '//行挿入[Ctrl]+[I]
                    Case Keys.I
                        If (e.Control = True And
                                e.Alt = False And
                                e.Shift = False) Then
                            e.Handled = True

                            ' ChangeMenuEnabled recalculates the menu states for the current row.
                            ' On a non-Ok result, the message it put in strMsg is shown by the
                            ' Finally block.
                            If .ChangeMenuEnabled(.m_curRow, strMsg) <> Com01Err.Ok Then
                                Exit Try

                            End If

                            ' The shortcut runs only when the menu item is enabled, so it follows
                            ' the same rules as choosing the menu.
                            If .mnuRowIns.Enabled = True Then
                                Call .mnuRowIns_Click(.mnuRowIns, Nothing)

                            End If

                        End If

                        '//上に行コピー[Ctrl]+[U]
                    Case Keys.U
                        ' Ctrl+U with no Alt or Shift triggers copying the row upward.
                        If (e.Control = True And
                                e.Alt = False And
                                e.Shift = False) Then
                            e.Handled = True

                            If .ChangeMenuEnabled(.m_curRow, strMsg) <> Com01Err.Ok Then
                                Exit Try

                            End If

                            ' Runs mnuRowUp_Click only when the menu item is enabled after the
                            ' refresh above.
                            If .mnuRowUp.Enabled = True Then
                                Call .mnuRowUp_Click(.mnuRowUp, Nothing)

                            End If

                        End If

                        '//下に行コピー[Ctrl]+[D]
                    Case Keys.D
                        ' Ctrl+D with no Alt or Shift triggers copying the row downward.
                        If (e.Control = True And
                                e.Alt = False And
                                e.Shift = False) Then
                            e.Handled = True

                            If .ChangeMenuEnabled(.m_curRow, strMsg) <> Com01Err.Ok Then
                                Exit Try

                            End If

                            ' Runs only if mnuRowDown is enabled after the state refresh.
                            If .mnuRowDown.Enabled = True Then
                                Call .mnuRowDown_Click(.mnuRowUp, Nothing)

                            End If

                        End If

                End Select

            Catch ex As Exception
                ' A StackTrace created here has this method as frame 0, so the message holds the
                ' exception text plus this class and method name.
                Dim stkTrace As StackTrace = New StackTrace()
                Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & stkFrame.GetMethod().ReflectedType().ToString() & vbCrLf _
                            & stkFrame.GetMethod().Name

            Finally
                ' One display point for both exception messages and messages from
                ' ChangeMenuEnabled. An empty strMsg means nothing is shown.
                If Not (strMsg = "") Then
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End Try
        End With

        ' Evaluated after the Finally block, so any warning box has already been closed when the
        ' result is returned.
        Return e.Handled

    End Function

    ''' <summary>
    ''' Chooses a guide text by the control name. Header controls and function buttons are matched
    ''' by name first, and any other name is treated as a grid cell at PI_Row/PI_Col.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        '***************************************************************************************
        '　機能：操作ガイドにコントロールタブに対応した説明を表示
        '　引数：PI_CtrlName   In : コントロール名
        '      ：PI_Row        In : 行No
        '      ：PI_Col        In : 列No
        '***************************************************************************************
        With Me
            Dim strColName As Integer
            Dim intIdx As Integer

            ' Cleared first so that a name or field with no text leaves the guide blank instead of
            ' showing the previous control's text.
            .lblSetumei.Text = ""

            Select Case PI_CtrlName

                Case .txtDenNo.Name   '伝票No
                    .lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"

                Case .txtJyuNo.Name   '受注No
                    .lblSetumei.Text = "【受注No】新規時のみ入力可能です。受注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"

                Case .txtTokskCd.Name    '得意先コード
                    .lblSetumei.Text = "【得意先】新規時のみ必須項目です。伝票登録後の変更はできません。ダブルクリックまはたＦ３ボタン押下すると得意先登録画面が表示されます。"

                ' Both customer name boxes share one guide text.
                Case .txtTokskNm1.Name,   '得意先名１
                    .txtTokskNm2.Name     '得意先名２
                    .lblSetumei.Text = "【得意先名】変更する場合は入力してください。（伝票の得意先名のみ変わります。マスタの得意先名は変わりません。）"

                Case .cboTaxProcFl.Name    '税処理区分
                    .lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"

                Case .cboSimeType.Name  '締切区分
                    .lblSetumei.Text = "【締切】月締の得意先で都度請求の伝票を作成する場合は「都度」を選択してください"

                Case .chkKeijoFl.Name      '売上計上
                    .lblSetumei.Text = "【売上計上】チェックONで売上として計上されます"

                Case .txtDenYmd.Name      '売上日
                    .lblSetumei.Text = "【売上日】必須項目です"

                Case .txtSimeYmd.Name      '請求締日
                    .lblSetumei.Text = "【請求締日】売上日に応じて自動設定されます。必須項目です"

                Case .txtKaisyuYmd.Name      '回収予定日
                    .lblSetumei.Text = "【回収予定日】都度請求の伝票の時、入力できます"

                Case .txtSiyoNittei.Name      '使用日程
                    .lblSetumei.Text = "【使用日程】使用日程を入力します。納品書に印字されます"

                Case .txtStartYmd.Name      '開始日
                    .lblSetumei.Text = "【開始日】レンタル期間の開始日を指定します。開始日～終了日で期間と掛け率が採用されます。必須項目です"

                Case .txtKikanEndYmd.Name      '終了日
                    .lblSetumei.Text = "【終了日】レンタル期間の終了日を指定します。開始日～終了日で期間と掛け率が採用されます。開始日以降の日付のみ入力可能です"

                Case .txtHaitYmd.Name      '納品日
                    .lblSetumei.Text = "【納品日】在庫減となる納品日を指定します。開始日以前の日付のみ入力可能です"

                Case .txtHaitTime.Name      '納品時刻
                    .lblSetumei.Text = "【納品時刻】任意項目です"

                Case .cboHaitKbn.Name      '納品区分
                    .lblSetumei.Text = "【納品区分】リストから選択して下さい"

                Case .txtHaitJoken.Name      '納品条件
                    .lblSetumei.Text = "【納品条件】納品書に印字されます"

                Case .txtEndYmd.Name      '返却日
                    .lblSetumei.Text = "【返却日】在庫が戻る予定の返却日を指定します。開始日以降の日付のみ入力可能です"

                Case .txtHenkTime.Name      '返却時刻
                    .lblSetumei.Text = "【返却時刻】任意項目です"

                Case .cboHenkKbn.Name      '返却区分
                    .lblSetumei.Text = "【返却区分】リストから選択して下さい"

                Case .txtHenkJoken.Name      '返却条件
                    .lblSetumei.Text = "【返却条件】納品書に印字されます"

                Case .txtKikan.Name      '期間
                    .lblSetumei.Text = "【期間】開始日と終了日が指定されると、その日数から商品別期間単価マスタの共通設定（商品コード指定なし）の期間が採用され表示されます。手入力により変更することもできます。"

                Case .txtTanCd.Name      '担当者コード
                    .lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"

                Case .cboGotantou.Name      '先方担当者
                    .lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前をリストから選択するか入力します"

                Case .txtNounyuCd.Name      '納入先コード
                    .lblSetumei.Text = "【納入先コード】任意項目です"

                Case .txtNounyuNm1.Name      '納入先名１
                    .lblSetumei.Text = "【納入先名１】納入先コード入力時にマスタの内容で自動設定されます"

                Case .txtNounyuNm2.Name      '納入先名２
                    .lblSetumei.Text = "【納入先名２】納入先コード入力時にマスタの内容で自動設定されます"

                Case .txtPostNo.Name      '納入先郵便番号
                    .lblSetumei.Text = "【納入先〒】納入先コード入力時にマスタの内容で自動設定されます"

                Case .txtAdr1.Name      '納入先住所１
                    .lblSetumei.Text = "【納入先住所１】納入先コード入力時にマスタの内容で自動設定されます"

                Case .txtAdr2.Name      '納入先住所２
                    .lblSetumei.Text = "【納入先住所２】納入先コード入力時にマスタの内容で自動設定されます"

                Case .txtTelNo.Name      '納入先電話番号
                    .lblSetumei.Text = "【納入先TEL】納入先コード入力時にマスタの内容で自動設定されます"

                Case .txtTikuCd.Name      '地区コード
                    .lblSetumei.Text = "【地区】新規時は運用設定により得意先の地区が初期設定されます"

                Case .txtTokskTno.Name      '先方注文No
                    .lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"

                Case .txtKenmei.Name      '件名
                    .lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"

                Case .txtTekiCd.Name      '摘要コード
                    .lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"

                Case .txtTekiNm1.Name      '摘要名１
                    .lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます"

                Case .txtTekiNm2.Name      '摘要名２
                    .lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます"

                Case .pnlGenkakeFl.Name      '現掛区分
                    .lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります"

                Case .btnMemo.Name    'メモ
                    .lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"

                Case .txtTorihikiHou.Name      '取引方法
                    .lblSetumei.Text = "【取引方法】納品書に印字されます"

                Case .cboSiharai.Name      '支払方法
                    .lblSetumei.Text = "【支払方法】リストから選択して下さい"

                Case .cboMokuteki.Name    '使用目的
                    .lblSetumei.Text = "【使用目的】リストから選択して下さい"

                Case .chkSokuden_Nouhin.Name   '即時発行
                    .lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に納品書の即時発行を行います"

                Case .txtZeiSum.Name   '内外税額
                    .lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"

                Case .btnF5.Name  '更新
                    .lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"

                Case .btnF6.Name   '取消
                    .lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"

                Case .btnF7.Name   '新規
                    .lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"

                Case .btnF8.Name   '修正
                    .lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"

                Case .btnF9.Name   '削除
                    .lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"

                Case .btnF10.Name   '複写
                    .lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"

                ' btnF11 has a case of its own but sets no text. This keeps it out of Case Else
                ' and the grid field lookup, so the guide stays empty.
                Case .btnF11.Name

                Case .btnF12.Name
                    .lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

                ' Reached for every name not listed above, including the grid itself.
                Case Else
                    ' The cell position is mapped to a field index (as text) through m_SpdInfo. The
                    ' columns are matched by field, not by raw column number.
                    Call SpdComm2.GetSpdFldIdx(.m_SpdInfo, PI_Row, PI_Col, strColName, intIdx)

                    ' Grid fields with no case here, such as any not listed, leave the guide
                    ' blank.
                    Select Case strColName
                        ' Text for the row delete check box, which also notes that set items
                        ' already returned cannot be row-deleted.
                        Case CStr(fldId.DelChk)   '行削除
                            .lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい。セット品の場合、返却入力済は行削除できません。先に返却取消を行ってください"

                        Case CStr(fldId.JYU_NO)   '受注No＆受注行No
                            .lblSetumei.Text = "【(明細)受注No＆受注行No】明細ごとに異なる受注伝票からのリレー入力を行う場合に入力します。F4(space)=受注明細検索画面"

                        Case CStr(fldId.DENKU_RM)   '伝区
                            .lblSetumei.Text = "【伝区】リストから選択して下さい"

                        Case CStr(fldId.HIN_CD)   '商品コード
                            .lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります。ダブルクリックまはたＦ３ボタン押下すると商品登録画面が表示されます。"

                        Case CStr(fldId.HIN_NM1)   '品名
                            .lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"

                        Case CStr(fldId.KIKAKU)  '型番・規格
                            .lblSetumei.Text = "【型番・規格】商品コード入力時にマスタの品名２が自動設定されます"

                        Case CStr(fldId.SOUKO_RM)  '倉庫コード
                            ' The warehouse guide appears only when gunyUSE_SOUKO equals
                            ' genmKyokaKbn.Ari. Otherwise the guide stays empty for this column.
                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                .lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。F2=予定在庫一覧表、F3=商品予定表、F4(space)=倉庫参照画面"
                            End If

                        Case CStr(fldId.HIN_SYU_RM)  '商品種別
                            .lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます"

                        Case CStr(fldId.SUR)    '数量
                            .lblSetumei.Text = "【売上数量】入力すると原価および金額が自動的に再計算されます。F2=予定在庫一覧表、F3=商品予定表"

                        Case CStr(fldId.TANI_NM)    '単位
                            .lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"

                        Case CStr(fldId.MEI_END_YMD)    '明細終了日
                            .lblSetumei.Text = "【明細終了日】ヘッダの終了日が自動設定されますので、明細ごとに終了日が異なる場合のみ訂正入力して下さい"

                        Case CStr(fldId.KIKAN)  '期間
                            .lblSetumei.Text = "【明細期間】開始日～明細終了日までの期間が自動表示されます"

                        Case CStr(fldId.GENTANKA)    '売上原単価
                            .lblSetumei.Text = "【売上原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"

                        Case CStr(fldId.GENKA)    '売上原価
                            .lblSetumei.Text = "【売上原価】自動的に計算されますので基本的には入力不要です"

                        Case CStr(fldId.TANKA)    '単価
                            .lblSetumei.Text = "【売上単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価履歴画面、F4(space)=売上単価計算画面"

                        Case CStr(fldId.KIN)    '金額
                            .lblSetumei.Text = "【売上金額】自動的に計算されますので基本的には入力不要です"

                        ' Both remark columns share one guide text.
                        Case CStr(fldId.BIKOU), CStr(fldId.BIKOU2)  '注記１、２
                            .lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"

                        Case CStr(fldId.SIRSK_RM)   '仕入先
                            .lblSetumei.Text = "【仕入先】この明細の商品の仕入先を入力します。仕入先を入力することで同時仕入処理の対象になります"

                        Case CStr(fldId.SET_FL)   'セット
                            .lblSetumei.Text = "【セット】この明細の商品がセット品の場合、「セット」と表示します"

                        ' Set component quantity guide, which says the value must be 1 or more.
                        Case CStr(fldId.KOUSEI_SUR)    'セット品数量
                            .lblSetumei.Text = "【構成数量】この明細の商品がセット品の構成品の場合、構成数量を入力します。１以上の数を指定してください"

                        Case CStr(fldId.KAZEI_RM)   '課税区分
                            .lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"

                        Case CStr(fldId.CHECK_MK)   '漢字備考フラグ
                            .lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"

                        ' Inspection column guide, describing how the detail checks roll up to the
                        ' slip's shipping inspection state.
                        Case CStr(fldId.MEI_SYUKKA_KENPIN_FL)     '検品済
                            .lblSetumei.Text = "【検品済】検品済みの場合、ﾁｪｯｸONになります。画面上で変更もできます。検品が必要な明細がすべてONになると伝票（基本情報）の出荷検品が済になります。直送倉庫は検品対象外です。返却済みは変更できません"

                    End Select

            End Select


        End With

    End Sub

    ''' <summary>
    ''' Prepares the form for a new slip. Numbering comes first, and if FK01_GetSaiban fails,
    ''' nothing is cleared and the mode is not changed. The Finally block still shows the form,
    ''' moves focus and displays the numbering message.
    ''' </summary>
    Private Sub SubModeAdd_1()
        '***************************************************************************************
        '　機能：新規時項目クリア
        '***************************************************************************************
        Dim strMsg As String = ""
        ' Stays empty when the slip number is typed by hand. Otherwise it holds the number taken
        ' from m_Saiban.DEN_NO.
        Dim strDenNo As String = ""
        ' Focus target chosen by the numbering method. It stays Nothing if the method fails before
        ' a choice, and then the Finally block falls back to SetFocusToNextControl.
        Dim ctlSetFocus As Control = Nothing

        With Me

            Try

                '伝票No採番
                If FK01_GetSaiban(False, "5", m_KjnDate.DefaultDenYmd,
                                  m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO,
                                  strMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> Com01Err.Ok Then

                    ' Exit Sub inside Try still runs the Finally block, so the message filled by
                    ' FK01_GetSaiban is shown.
                    Exit Sub
                End If

                ' With genmSaibanHou.Nyuryoku the user types the slip number, so the number box is
                ' blank and gets focus. Any other method shows the assigned number and starts at
                ' the next input.
                If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                    '採番方法が入力の場合

                    strDenNo = ""
                    ' Hand entry of the number means the user starts in the slip number box.
                    ctlSetFocus = .txtDenNo

                Else
                    '採番方法が採番の場合、次の伝票番号を表示
                    strDenNo = m_Saiban.DEN_NO

                    ' TabStop on the order number box decides whether input starts there or at the
                    ' customer code.
                    If .txtJyuNo.TabStop Then
                        ctlSetFocus = .txtJyuNo

                    Else
                        ctlSetFocus = .txtTokskCd

                    End If

                End If

                'ターゲット初期化
                m_Target.Initialize()

                ' Modified is reset after each assignment in code, so these cleared or filled
                ' values are not marked as user edits.
                .txtDenNo.Text = strDenNo
                .txtDenNo.Modified = False

                .txtJyuNo.Text = ""
                .txtJyuNo.Modified = False

                .txtTokskCd.Text = ""
                .txtTokskCd.Modified = False

                ' The customer, closing date check and related state objects are reset together
                ' with the customer inputs, before the mode switch.
                m_Toksk.Initialize()
                m_SimeYmdChkArgs.Initialize()
                m_Seqsk.Initialize()

                m_sKaisyuCd = ""

                .txtTokskNm1.Text = ""
                .txtTokskNm2.Text = ""

                ' A new slip starts with the tax processing type genmTaxProcFl.SeiqSoto.
                .SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

                ' The closing type goes back to its first list entry.
                .cboSimeType.SelectedIndex = 0

                '入力モードに移項
                Call .SubChangeMode(MyMode.Add_1)

            Catch ex As Exception
                Dim stkTrace As StackTrace = New StackTrace()
                Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & stkFrame.GetMethod().ReflectedType().ToString() & vbCrLf _
                            & stkFrame.GetMethod().Name

            Finally
                ' The inner Try swallows focus errors, so the warning message below is still
                ' shown.
                Try
                    ' The form is shown before focus is set, because a control on a form that is
                    ' not visible cannot take focus.
                    .Show()
                    '使用不可項目にはフォーカスをセットしない
                    If Not (ctlSetFocus Is Nothing) AndAlso ctlSetFocus.Enabled Then
                        ' The chosen control is focused only if it is enabled. Otherwise focus
                        ' moves to the next control from pnlKey.
                        ctlSetFocus.Focus()

                    Else
                        Call SetFocusToNextControl(Me, .pnlKey, True, True, True)

                    End If

                    ' Clears the local reference once focus has been set.
                    ctlSetFocus = Nothing

                Catch ex As Exception
                    '何もしない

                End Try

                ' The message is shown after the form is visible and focus has been placed.
                If Not (strMsg = "") Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End With

    End Sub

End Class
