' Commits the value typed into the floating editor control over a sales-entry grid back into that
' grid's cells, then runs the follow-up handler for the field that was edited.
' CellUpdateFromEditor reads the active editor m_curEditor, whose numeric Tag names the grid item.
' It finds the first grid row of the detail block, reads the value according to the editor's type,
' writes the target cells and calls the matching SpdInput_On_* routine. The form-level m_bIsUpd
' flag and the m_MeisaiInput_* records are shared with those routines. SearchJMeiSeq_In_SpdRows
' scans the detail blocks for a data number and detail sequence pair, and ProcessDialogKey sends
' Tab on an editor control to the next control.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '*****************************************************************************************
    ' 機　 能：売上入力
    '
    ' 備　 考：
    '
    '*****************************************************************************************
    '-----------------------------------------------------------------------------------
    ' メンバー定数宣言
    '-----------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------
    ' メンバー変数宣言
    '-----------------------------------------------------------------------------------

    '入力制限と機能制限

    '売上ワークエリア

    'スプレッド行データ展開エリア

    Private Sub CellUpdateFromEditor(Optional PI_NewFocusCtl As Control = Nothing)

        'カレントEditorの値を取込み、セルを更新する
        'PI_NewFocusCtl
        'IN:Nothing以外 = 更新後にFocusを移動する先
        '   Nothing     = カレントEditorにFocusを戻す
        'OUT:なし

        Dim WkErrMsg As String = ""
        ' The value -1 means no item is known; it stays -1 when the editor Tag is not numeric,
        ' which produces the error message and ends the method.
        Dim WkItemIdx As Integer = -1                       'カレントセルに該当するスプレッド項目Idx
        ' Each detail spans m_SpdInfo.DanSuu grid rows, and every field is addressed as this top
        ' row plus the field's Dan offset, in the field's Retu column.
        Dim WkTopRow As Integer                             '当該明細の表示1行目

        'Editorから取得する値（項目固有データ）
        Dim WkModifyFlg As Boolean = False                  '変更されているか？
        ' Filled with trimmed text for text editors, date editors that hold a value, and editable
        ' combos; a date editor with no value leaves it empty.
        Dim WkStrValue As String = ""                       '値（文字、日付、コンボのテキスト）
        'Editorから取得する値（数値）
        Dim WkNumValue As Decimal = 0
        'Editorから取得する値（コンボボックス）
        Dim WkCmbIdx As Integer = 0
        ' The combo Tag and text are read only for DropDownList combos; the Tag carries the code
        ' written to the hidden code cell.
        Dim WkCmbTag As String = ""
        Dim WkCmbText As String = ""

        'スプレッド項目の処理分岐に必要な情報
        Dim WkShiSiyFl As String                            '行区分（コード）
        ' These are read from the detail's own cells once the edit is known to be a change, and
        ' they choose the set-parent and set-child branches below.
        Dim WkSetOyakoFl As FKDef.genmSetOyakoFl            'セット親子区分
        Dim WkMeiSetSEQ_No As Integer                       'セット親子番号
        Dim WkMaxRowIdx As Integer                          '一覧表示行の最終Idx

        ' Passed to the SpdComm setters and checked after each one to decide whether follow-up
        ' handlers run; case 1 sets it to True directly.
        Dim WkCellModifyFlg As Boolean = False              'セルが更新されたか？

        ' Every early Exit Try still passes through Finally, so any message placed in WkErrMsg is
        ' shown exactly once.
        Try
            ' With no active editor there is nothing to commit, and the method ends silently.
            If m_curEditor Is Nothing Then Exit Try

            ' The row-number case expands lines only while this flag is still True, and clears it
            ' once it is done.
            m_bIsUpd = True

            'カレントEditorのValidatingを終わらせる為、一旦btnF12にFocusを移動する
            Me.ActiveControl = Me.btnF12
            ' After the detour through btnF12, focus returns to the editor, or goes to the control
            ' the caller named when it moves on.
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            '行とEditor項目との対応付け
            WkTopRow = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            '一覧表示行配列の個数
            WkMaxRowIdx = spd1_Main.RowCount - 1

            '一覧入力の場合
            If m_GamenKyoka.RowAdd Then
                WkMaxRowIdx = WkMaxRowIdx - m_SpdInfo.DanSuu
            End If

            'カレントセルに該当するスプレッド項目Idxを求める
            If IsNumeric(m_curEditor.Tag) Then WkItemIdx = CInt(m_curEditor.Tag)
            If WkItemIdx = -1 Then                                   'カレントセルに該当するスプレッド項目Idxがない場合
                WkErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbNewLine & "m_curEditor.Tag = " & m_curEditor.Tag
                Exit Try                                              '当該明細の再表示はしない
            End If

            'Editorの種類ごとに値を取得する
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    Dim WkText As Ctl_GcColorText = CType(m_curEditor, Ctl_GcColorText)
                    WkModifyFlg = WkText.Modified
                    WkStrValue = Trim(WkText.Text)

                Case "Ctl_GcColorNum"
                    Dim WkNum As Ctl_GcColorNum = CType(m_curEditor, Ctl_GcColorNum)
                    WkModifyFlg = WkNum.Modified
                    ' The numeric editor's Value is converted to Decimal for the
                    ' SetCellValue_Decimal calls.
                    WkNumValue = CDec(WkNum.Value)

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        WkModifyFlg = .Modified
                        ' Only a date that is present gives text; an empty date goes on as "" to
                        ' SetCellValue_Date.
                        If .Value.HasValue Then
                            WkStrValue = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        WkModifyFlg = .Modified
                        ' A list-only combo gives its selected index, Tag and text; the index is
                        ' used as a position in m_Hinsyu for the product-type case.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            WkCmbIdx = .SelectedIndex
                            WkCmbTag = CStr(.SelectedItem.Tag)
                            WkCmbText = .SelectedItem.Text
                        Else
                            WkStrValue = Trim(.Text)
                        End If
                    End With
            End Select

            '変更されていなければ何もしない
            If Not WkModifyFlg Then Exit Try

            'スプレッド項目の処理分岐に必要な情報を取り出す。
            Dim WkJDataNo As Integer = SpdComm.GetCellValue_Integer(spd1_Main, WkTopRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu)
            ' The row-kind code read here is compared as a string with fixed codes in the
            ' product-code case.
            WkShiSiyFl = SpdComm.GetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu)
            ' The stored integer is cast to the set parent/child enumeration, so Oya marks a set
            ' parent row.
            WkSetOyakoFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, WkTopRow + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu), FKDef.genmSetOyakoFl)
            WkMeiSetSEQ_No = SpdComm.GetCellValue_Integer(spd1_Main, WkTopRow + m_SpdInfo.Fld(64).Dan, m_SpdInfo.Fld(64).Retu)

            'セルの更新
            Select Case WkItemIdx

                Case 1                                      '行No
                    ' The first entry of m_MeisaiInput_JLineNo decides the branch: a zero JMEI_SEQ
                    ' clears the row, and anything else writes every entry into the grid.
                    If m_MeisaiInput_JLineNo(0).JMEI_SEQ = 0 Then
                        '該当明細なしの場合、行の内容をクリア
                        If WkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                            ' A set parent row is cleared by the routine that also handles its
                            ' set, and any other row by the plain clear.
                            SpdInput_On_JLineNo_Clear_SetOya(WkTopRow, True)
                        Else
                            SpdInput_On_JLineNo_Clear(WkTopRow, True)
                        End If
                        ' Clearing the flag here keeps the expansion branch from running for this
                        ' commit.
                        m_bIsUpd = False
                    Else
                        'セット親の情報
                        Dim WkSetSur As Decimal = 0
                        Dim WkSetHinSyuCd As String = ""
                        Dim WkSetHinSyuBnr As FKDef.genmHinSyuBnr = FKDef.genmHinSyuBnr.Hanbai

                        ' The expansion runs only while m_bIsUpd is still True.
                        If m_bIsUpd Then
                            For i As Integer = 0 To m_MeisaiInput_JLineNo.Count - 1

                                '2行目以降は行を追加して展開する
                                If i <> 0 Then
                                    ' Each further entry gets a new block inserted below the
                                    ' previous one; with DanSuu = 3 and a first block at row 6,
                                    ' the entries land at 6, 9 and 12.
                                    WkTopRow = WkTopRow + m_SpdInfo.DanSuu

                                    '行挿入処理
                                    SpdAddNewRow_SetKo(WkTopRow,
                                                       m_MeisaiInput_JLineNo(i).DENKU_CD,
                                                       0,
                                                       m_MeisaiInput_JLineNo(i).HIN_SYU_CD,
                                                       m_MeisaiInput_JLineNo(i).HIN_SYU_BNR,
                                                       0,
                                                       WkMeiSetSEQ_No)

                                    '全体の表示Seq番号の再採番
                                    SpdReNumber()
                                End If

                                'セットの親なら、その情報を保持する
                                If m_MeisaiInput_JLineNo(i).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
                                    ' The set parent's quantity, product-type code and class are
                                    ' remembered and passed to every later entry; before any
                                    ' parent is seen they keep 0, "" and Hanbai.
                                    WkSetSur = m_MeisaiInput_JLineNo(i).SUR
                                    WkSetHinSyuCd = m_MeisaiInput_JLineNo(i).HIN_SYU_CD
                                    WkSetHinSyuBnr = m_MeisaiInput_JLineNo(i).HIN_SYU_BNR
                                End If

                                '明細の内容を書込む
                                Call SpdInput_On_JLineNo_Input(WkTopRow,
                                                               m_MeisaiInput_JLineNo(i),
                                                               m_MeisaiInput_JLineNo(i).DENKU_CD,
                                                               WkSetSur,
                                                               WkSetHinSyuCd,
                                                               WkSetHinSyuBnr,
                                                               True)

                            Next
                            ' Resetting the flag after the loop stops a second expansion for the
                            ' same commit.
                            m_bIsUpd = False
                        End If
                    End If

                    ' Lets pending window messages, such as repaints, run after the bulk grid
                    ' changes.
                    System.Windows.Forms.Application.DoEvents()

                    ' The row-number case always counts as a change, so the update button is
                    ' enabled even when the row was only cleared.
                    WkCellModifyFlg = True

                Case 3                                      '行区分
                    ' The combo Tag goes into the hidden code cell; the setter reports whether the
                    ' code actually changed.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, WkCmbTag, WkCellModifyFlg)

                    '親なら、セットの子にもいっしょに設定する
                    If WkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                        SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(59).Dan, m_SpdInfo.Fld(59).Retu, WkCmbTag, False)
                    End If

                    If WkCellModifyFlg = True Then
                        ' Only a real change of code updates the visible text and runs the
                        ' row-kind follow-up.
                        SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, WkCmbText, False)

                        '親の場合は、セットの子もまとめて処理
                        If WkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                            ' For a set parent, the product code cell is blanked before the set's
                            ' child data is cleared.
                            SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "", False)

                            SpdInput_On_HinCd_Clear_SetHinOya(WkTopRow, True, True)
                        Else
                            SpdInput_On_Denku(WkTopRow, True)
                        End If

                        ' Runs after either branch so the shipment-inspection state reflects the
                        ' new row kind.
                        SpdInput_On_SyukkaKenpinFl()
                    End If

                Case 4                                      '商品コード
                    If WkStrValue = "" Then                                 '未入力
                        ' An empty code clears the cached product record, so the cell below
                        ' receives "".
                        m_MeisaiInput_Hin.Initialize()
                    ElseIf WkStrValue <> m_MeisaiInput_Hin.HIN_CD Then

                        ' A lookup happens only when the code differs from the cached product; a
                        ' return of 0 means found, and the record is copied from
                        ' FK02.gusrFK02_Hin.
                        If FK02.FK02_Search_Hin(WkStrValue, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, -1, 1, 0) = 0 Then

                            m_MeisaiInput_Hin = FK02.gusrFK02_Hin

                        Else
                            '商品未登録
                            Dim WkHinText As Ctl_GcColorText = CType(m_curEditor, Ctl_GcColorText)
                            ' For an unknown code the editor is blanked and marked unmodified, and
                            ' the value becomes "", so the cell write below takes the clearing
                            ' branch.
                            WkHinText.Text = ""
                            WkHinText.Modified = False
                            m_MeisaiInput_Hin.Initialize()

                            WkStrValue = ""
                        End If
                    End If

                    ' The cell receives the code itself, and follow-up runs only if the stored
                    ' code changed.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, WkStrValue, WkCellModifyFlg)
                    If WkCellModifyFlg Then
                        If WkStrValue = "" Then
                            '商品コードを消去した場合

                            If WkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                                'セット親子区分が親
                                'セットの子をクリア
                                Call SpdInput_On_HinCd_Clear_SetHinOya(WkTopRow, True, True)
                            Else
                                'クリア
                                Call SpdInput_On_HinCd_Clear(WkTopRow, True, WkSetOyakoFl)
                            End If
                        Else

                            ' On a row whose kind code is "591", the product is written as a set
                            ' child under the row's existing set sequence, and the constituent
                            ' count is then recalculated.
                            If WkShiSiyFl = "591" Then
                                'セット商品データの場合
                                Call SpdInput_On_HinCd_Input(WkTopRow, m_MeisaiInput_Hin, True, FKDef.genmSetOyakoFl.Ko, WkMeiSetSEQ_No)

                                '構成数設定＆列ロック設定
                                Call SpdInput_On_Kousei_Sur(WkTopRow, True)
                            Else
                                If WkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                                    '親の場合は、該当セットの子のデータをクリア
                                    Call SpdInput_On_HinCd_Clear_SetHinOya(WkTopRow, True, True)
                                End If

                                ' A product that is itself a set parent is written with the
                                ' SetHinOya routine on rows of kind 520, 510, 521 or 511;
                                ' otherwise it gets a new set sequence, so with m_SetOyaMaxSeq = 4
                                ' the new parent receives 5.
                                If m_MeisaiInput_Hin.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
                                    If WkShiSiyFl = "520" OrElse WkShiSiyFl = "510" OrElse WkShiSiyFl = "521" OrElse WkShiSiyFl = "511" Then
                                        '在庫チェックの為のセット子品情報設定
                                        Call SpdInput_On_HinCd_Input_SetHinOya(WkTopRow, m_MeisaiInput_Hin, True)
                                    Else
                                        m_SetOyaMaxSeq += 1
                                        Call SpdInput_On_HinCd_Input(WkTopRow, m_MeisaiInput_Hin, True, FKDef.genmSetOyakoFl.Oya, m_SetOyaMaxSeq)
                                    End If
                                Else
                                    ' An ordinary product is written with no set relation and set
                                    ' sequence 0.
                                    Call SpdInput_On_HinCd_Input(WkTopRow, m_MeisaiInput_Hin, True, FKDef.genmSetOyakoFl.Nasi, 0)
                                End If
                            End If
                        End If

                        SpdInput_On_SyukkaKenpinFl()

                        System.Windows.Forms.Application.DoEvents()
                    End If

                Case 7                                      '倉庫
                    ' The warehouse cells come from m_MeisaiInput_Souko, not from the editor text,
                    ' so that record must already hold the chosen warehouse when this runs.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu, m_MeisaiInput_Souko.SOUKO_CD, WkCellModifyFlg)
                    If WkCellModifyFlg Then
                        SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        SpdComm.SetCellValue_Integer(spd1_Main, WkTopRow + m_SpdInfo.Fld(33).Dan, m_SpdInfo.Fld(33).Retu, m_MeisaiInput_Souko.SOUKO_KBN, False)

                        Call SpdInput_On_Souko(WkTopRow, True)
                    End If

                Case 8                                      '品種コード
                    ' The combo index is used directly as an index into m_Hinsyu, so that array
                    ' must follow the combo's item order.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu, m_Hinsyu(WkCmbIdx).HIN_SYU_CD, WkCellModifyFlg)
                    If WkCellModifyFlg Then
                        SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, m_Hinsyu(WkCmbIdx).HIN_SYU_RM, False)
                        SpdComm.SetCellValue_Integer(spd1_Main, WkTopRow + m_SpdInfo.Fld(41).Dan, m_SpdInfo.Fld(41).Retu, m_Hinsyu(WkCmbIdx).HIN_SYU_BNR, False)

                        If WkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                            SpdInput_On_HinSyu_SetOya(WkTopRow, True)
                        Else
                            SpdInput_On_HinSyu(WkTopRow, True)
                        End If
                    End If

                Case 9                                      '数量
                    ' A quantity change runs the quantity handler only when the stored value
                    ' actually changed.
                    SpdComm.SetCellValue_Decimal(spd1_Main, WkTopRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, WkNumValue, WkCellModifyFlg)
                    If WkCellModifyFlg Then

                        '数量入力
                        Call SpdInput_On_Sur(WkTopRow, True)
                    End If

                Case 10                                     '入り数
                    '設定可能な文字列に変更
                    WkStrValue = Com06_StrCut(WkStrValue, 4, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, WkStrValue, WkCellModifyFlg)

                Case 11                                     '納品日
                    ' The date goes in as text and is empty when the date editor held no value.
                    SpdComm.SetCellValue_Date(spd1_Main, WkTopRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, WkStrValue, WkCellModifyFlg)
                    If WkCellModifyFlg Then

                        '納品日入力
                        Call SpdInput_On_MeiEndYmd(WkTopRow, True, True)

                    End If

                Case 12                                     '原単価
                    ' Unit cost, cost amount and unit price each store the number and, only on a
                    ' real change, run their own handler.
                    SpdComm.SetCellValue_Decimal(spd1_Main, WkTopRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, WkNumValue, WkCellModifyFlg)

                    If WkCellModifyFlg Then

                        '原単価入力
                        Call SpdInput_On_GenTanka(WkTopRow, True)
                    End If

                Case 13                                     '原価金額
                    SpdComm.SetCellValue_Decimal(spd1_Main, WkTopRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, WkNumValue, WkCellModifyFlg)

                    If WkCellModifyFlg Then

                        '原価金額入力
                        Call SpdInput_On_Genka(WkTopRow, True)
                    End If

                Case 14                                     '単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, WkTopRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, WkNumValue, WkCellModifyFlg)

                    If WkCellModifyFlg Then

                        '単価入力
                        Call SpdInput_On_Tanka(WkTopRow, True)
                    End If

                Case 15                                     '金額
                    SpdComm.SetCellValue_Decimal(spd1_Main, WkTopRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, WkNumValue, WkCellModifyFlg)

                    If WkCellModifyFlg Then

                        ' When DEN_NO equals 999999999, the grand total label is recomputed over
                        ' all rows instead of running the per-row amount handler.
                        If m_UriNew.DEN_NO = 999999999 Then
                            '一覧入力の場合,合計金額の計算直し
                            Dim iRow As Integer = 0
                            Dim d_Total As Decimal = 0             '入力可能な金額の合計

                            ' The loop steps one block at a time; with RowCount = 12 and DanSuu =
                            ' 3 it visits top rows 0, 3, 6 and 9.
                            Do While iRow <= spd1_Main.RowCount - m_SpdInfo.DanSuu
                                Dim d_KIN As Decimal = 0

                                ' Only amount cells that are still editable count toward the
                                ' total.
                                If SpdComm.GetCellState_Editable(spd1_Main, iRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu) = True Then
                                    d_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, iRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu)
                                    d_Total += d_KIN
                                End If

                                iRow += m_SpdInfo.DanSuu
                            Loop

                            ' The recomputed sum is shown in the total label.
                            Call SetNumericLabelText(lblGokeiKin, d_Total)
                        Else

                            '金額入力
                            Call SpdInput_On_Kin(WkTopRow, True)

                        End If

                    End If

                Case 18                                     '仕入先

                    If WkStrValue = "" Then                                 '未入力の場合
                        m_MeisaiInput_Sirsk.Initialize()
                    ElseIf WkStrValue <> m_MeisaiInput_Sirsk.SIRSK_CD Then

                        ' The supplier follows the same pattern as the product: look up only a
                        ' changed code, copy the found record, and blank the editor when the code
                        ' is unknown.
                        If FK02.FK02_Search_Sirsk(WkStrValue, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then

                            m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk

                        Else
                            '仕入先未登録
                            Dim WkSirskText As Ctl_GcColorText = CType(m_curEditor, Ctl_GcColorText)
                            WkSirskText.Text = ""
                            WkSirskText.Modified = False
                            m_MeisaiInput_Sirsk.Initialize()

                            WkStrValue = ""

                        End If
                    End If

                    ' The stored value is the code of the cached supplier record, which is empty
                    ' after a failed lookup, and the name cell is set only when the code changed.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(42).Dan, m_SpdInfo.Fld(42).Retu, m_MeisaiInput_Sirsk.SIRSK_CD, WkCellModifyFlg)
                    If WkCellModifyFlg Then
                        SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, m_MeisaiInput_Sirsk.SIRSK_RM, False)
                    End If

                Case 20                                     '構成数
                    ' A change to the constituent count reruns the same routine used when a
                    ' set-child product is entered.
                    SpdComm.SetCellValue_Decimal(spd1_Main, WkTopRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, WkNumValue, WkCellModifyFlg)
                    If WkCellModifyFlg Then

                        Call SpdInput_On_Kousei_Sur(WkTopRow, True)
                    End If

                Case 22                                     '課税区分
                    ' As with row kind, the combo Tag is stored as the code, and the displayed
                    ' text and tax handler follow only on a change.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(34).Dan, m_SpdInfo.Fld(34).Retu, WkCmbTag, WkCellModifyFlg)
                    If WkCellModifyFlg Then
                        SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, WkCmbText, False)

                        SpdInput_On_Kazei(WkTopRow, True)
                    End If

                Case 5, 6, 16, 17, 21                       '文字項目
                    ' Plain text fields are written straight to the field whose index equals the
                    ' item index, with no follow-up routine.
                    SpdComm.SetCellValue_String(spd1_Main, WkTopRow + m_SpdInfo.Fld(WkItemIdx).Dan, m_SpdInfo.Fld(WkItemIdx).Retu, WkStrValue, WkCellModifyFlg)

                Case Else
                    'カレントセルに該当するスプレッド項目Idxがない場合
                    WkErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbNewLine & "m_curEditor.Tag = " & m_curEditor.Tag
                    Exit Try

            End Select

            '編集があった場合、更新ボタンの状態を変更
            If WkCellModifyFlg = True Then

                ' Any committed change enables the update button.
                Call ChangeKosinBtnStateToCanUse()
            End If

            Exit Try

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and the method where the
            ' exception arose.
            Dim WkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            WkErrMsg = ex.Message & vbNewLine & vbNewLine & WkFrame.GetMethod.ReflectedType.ToString & vbNewLine & WkFrame.GetMethod.Name
        Finally
            ' Errors are only displayed, not rethrown, so the caller goes on after the message box
            ' closes.
            If WkErrMsg <> "" Then
                MessageBox.Show(WkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when some detail block other than the excluded one holds both the given data
    ''' number in field 28 and the given detail sequence in field 30, 15 when none does, and -255
    ''' after an exception.
    ''' </summary>
    Private Function SearchJMeiSeq_In_SpdRows(PI_JDataNo As Integer, PI_JMeiSeq As Integer, PI_JogaiFirstRow As Integer) As Integer
        'Arguments:PI_JDataNo = データNo
        '     PI_JMeiSeq = 明細Seq
        '     PI_JogaiFirstRow = 検索から除外する表示行の先頭行
        'Return   :=エラーコード
        '          0    : Normal End
        '          15   : マッチする明細が見当たらない
        '          -255 : Err End
        '
        'Note     :
        Dim WkRetCode As Integer = -255
        Dim WkErrMsg As String = ""

        Try
            '一覧表示行配列の個数
            Dim WkMaxRowIdx As Integer
            WkMaxRowIdx = spd1_Main.RowCount - 1

            '一覧入力の場合
            If m_GamenKyoka.RowAdd Then
                ' In list-entry mode the trailing block for a new entry is left out of the search.
                WkMaxRowIdx = WkMaxRowIdx - m_SpdInfo.DanSuu
            End If

            Dim WkJDataNo As Integer
            Dim WkJMeiSeq As Integer
            With m_SpdInfo
                ' With RowCount = 12, DanSuu = 3 and RowAdd on, WkMaxRowIdx is 8 and the loop
                ' visits top rows 0, 3 and 6, skipping the new-entry block at 9.
                For WkDispTopRow As Integer = 0 To WkMaxRowIdx - .DanSuu + 1 Step .DanSuu

                    ' Only a block whose top row equals PI_JogaiFirstRow is skipped; a value that
                    ' is not a block top excludes nothing.
                    If WkDispTopRow <> PI_JogaiFirstRow Then
                        WkJDataNo = SpdComm.GetCellValue_Integer(spd1_Main, WkDispTopRow + .Fld(28).Dan, .Fld(28).Retu)
                        WkJMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, WkDispTopRow + .Fld(30).Dan, .Fld(30).Retu)

                        If WkJDataNo = PI_JDataNo And WkJMeiSeq = PI_JMeiSeq Then
                            WkRetCode = 0
                            ' Leaving the Try here keeps the 0 result for the Return below.
                            Exit Try
                        End If
                    End If
                Next
            End With

            'マッチする明細が見当たらない
            WkRetCode = 15

            Exit Try

        Catch ex As Exception
            Dim WkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            WkErrMsg = ex.Message & vbNewLine & vbNewLine & WkFrame.GetMethod.ReflectedType.ToString & vbNewLine & WkFrame.GetMethod.Name
        Finally
            If WkErrMsg <> "" Then
                MessageBox.Show(WkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' On an exception the initial -255 is still in place when the method returns.
        Return WkRetCode

    End Function

    ''' <summary>ダイアログキー処理</summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Editorコントロール上でのTabキーは、次のコントロールへFocusを移動する
    ''' </remarks>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        Dim WkBol As Boolean
        '名前の4文字目からの6文字でEditorコントロールか判定
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then                                                                'Editorコントロール Tabキー処理
                'ActiveControlからTab処理
                SetFocusToNextControl(Me, spd1, True, True, True)
                WkBol = True
            Else
                WkBol = MyBase.ProcessDialogKey(keyData)
            End If
        Else
            ' Other keys, and every key on a non-editor control, get the form's normal dialog-key
            ' handling.
            WkBol = MyBase.ProcessDialogKey(keyData)
        End If

        Return WkBol

    End Function

End Class
