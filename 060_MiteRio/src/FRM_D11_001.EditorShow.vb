' Chooses, configures and shows the one floating editor control that sits over the active cell of
' the spread, and resets the change flags and drop settings of the form's input controls.
' ShowEditor stores the target cell in m_curRow and m_curCol and makes it the sheet's active cell.
' It then calls SetEditor, which picks one of a few shared editor controls by the cell's data
' type, sets its limits and side button, and leaves it in m_curEditor with the data type in Tag.
' ShowEditor then loads the cell value into that editor, sizes, shows and focuses it, and for data
' type 14 can run the F4 key handler at once. Both methods catch every exception and report it in
' a warning box instead of rethrowing it.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports System.ComponentModel

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "変数"
    '//******************************************************************
    '// ＳＰＲＥＡＤ情報変数
    '//******************************************************************

    '移動の基点となるモード

    '権限を格納する構造体

    '画面共有を格納する構造体

    '営業所マスタを格納する構造体

    '電区マスタを格納する変数

#End Region
#Region "コントロール初期化関連"
    ''' <summary>
    '''   各コントロールの状態を初期化します。
    ''' </summary>
    ''' <param name="PI_Container">　コントロールを格納するコレクション</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        ' Each container passed in is walked in turn, so one call can reset several panels.
        For t_count As Integer = 0 To PI_Container.Length - 1
            For Each obj As Control In PI_Container(t_count).Controls
                ' Matching is by exact type name, so a control of a class derived from one of
                ' these, whose name differs, is skipped here, unlike the TypeOf matching used in
                ' InitChildCtrlAllowDrop.
                Select Case TypeName(obj)
                    Case "Ctl_GcColorText"
                        CType(obj, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(obj, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(obj, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorDate_NoFormat"
                        CType(obj, Ctl_GcColorDate_NoFormat).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(obj, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(obj, Ctl_GcCdBox).Modified = False
                    ' Nested panels and group boxes are handled by recursion, so editable controls
                    ' at any depth are reset.
                    Case "Panel", "GroupBox"
                        If obj.HasChildren Then
                            InitChildCtrlModified(obj)
                        End If
                End Select
            Next obj
        Next t_count
    End Sub
    ''' <summary>
    '''   各コントロールのドロップ許可を初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        ' Every passed container is visited, and nested Panel and GroupBox controls are reached
        ' through the recursive call below.
        For t_count As Integer = 0 To PI_Container.Length - 1
            For Each obj As Control In PI_Container(t_count).Controls
                Select Case True
                    ' TypeOf also matches subclasses of Ctl_GcColorText, so derived text controls
                    ' get the same drop rule.
                    Case TypeOf obj Is Ctl_GcColorText
                        ' The count check keeps SideButtons(0) from being read on a text control
                        ' that has no side buttons.
                        If CType(obj, Ctl_GcColorText).SideButtons.Count > 0 Then
                            ' Dropping is allowed only on text controls whose first side button is
                            ' shown, and this method only ever sets AllowDrop to True, never back
                            ' to False.
                            If CType(obj, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                CType(obj, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf obj Is Panel, TypeOf obj Is GroupBox
                        If obj.HasChildren Then
                            InitChildCtrlAllowDrop(obj)
                        End If
                End Select
            Next obj
        Next t_count
    End Sub
#End Region
#Region "コマンドボタン7の有効無効判定"
    ''' <summary>
    ''' 売上明細の更新ボタンの状態を使用可に変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' All four conditions must hold; if any fails the button keeps its current state, because
        ' this method can only enable it and never disables it.
        If m_Mode = MyMode.Edit_2 AndAlso 'MODEがモード入力の時
            m_GamenKyoka.DbKousin AndAlso   'DBの更新が可能な画面の時
            Not btnF5.Enabled AndAlso       '更新が不可な状態の時
            m_Kengen.Edit Then              '作成以上の権限を保持している時
            '更新ボタンを使用可にする
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If
    End Sub

#End Region
#Region "エディタの表示制御"
    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     エディタ表示情報設定処理 </summary>
    ''' <param name="PI_Row">    (I) 行    </param>
    ''' <param name="PI_Col">    (I) 列    </param>
    ''' <param name="PI_EditorFocus">(I) デフォルトtrue：エディタにフォーカス設定する </param>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)

        ' Stays empty unless the Catch block fills it, and the Finally block shows a message only
        ' when it is not empty.
        Dim t_ErrMsg As String = ""  'エラーメッセージ

        Try

            '(0)----------------------------------------------------------------------------------
            '現在セル位置設定
            m_curCol = PI_Col
            ' These fields are what SetEditor reads, so they must be set before it is called.
            m_curRow = PI_Row
            ' SetEditor also clears this at its start; a Nothing result after the call means no
            ' editor applies to the cell.
            m_curEditor = Nothing

            '　ステータスバー設定
            If PI_EditorFocus Then
                ' Status bar help is refreshed only when the editor is meant to take focus, so
                ' background repositioning leaves the current help text unchanged.
                ShowSetumei("", PI_Row, PI_Col)
            End If

            '指定されたアクティブセルへ移動
            '----------------------------------------------------------------------------------------
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    ' A negative row or column skips the move, and SetEditor then returns Nothing
                    ' for the same position.
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Nearest scrolls the sheet only as far as needed to bring the active cell
                    ' into view.
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If


            '(1)----------------------------------------------------------------------------------
            SetEditor()             'スプレッド各セルに表示させる適切なエディタを決定する()
            ' Cells with no matching data type, and cells SetEditor rejects, such as non-editable
            ' ones in most cases, end here with no editor shown.
            If m_curEditor Is Nothing Then  'エディタを表示させる必要なし
                Exit Sub
            End If


            '(2)----------------------------------------------------------------------------------
            EditorUpdateFromCell()  'エディタ←スプレッドの値()
            ' The value is loaded before the size is set and the editor is shown, so it never
            ' appears with the previous cell's contents.
            ResizeEditor()          'エディタのサイズ変更する()


            '(3)----------------------------------------------------------------------------------
            m_curEditor.Show()
            ' The editor is a separate control placed over the spread, so it must be raised above
            ' the sheet to be visible.
            m_curEditor.BringToFront()  'エディタを手前に

            'フォーカスを設定する
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If
            '仮払金額経費の判定用を行う
            If g_Settei.Kinou_ItemValue(0) Then
                '数値のみ対象
                If IsNumeric(m_curEditor.Tag) Then
                    ' Tag holds the data type that SetEditor stored, so 14 marks the numeric
                    ' editor set up by the data type 14 branch, the one with its side button
                    ' shown.
                    If CInt(m_curEditor.Tag) = 14 Then
                        ' The automatic lookup needs both a focused editor and PI_AutoSansyo; with
                        ' PI_EditorFocus False the editor is not focused here and the F4 call is
                        ' skipped.
                        If m_curEditor.Focused = True Then
                            If PI_AutoSansyo = True Then
                                ' A made-up F4 key event is passed to the numeric editor's own
                                ' KeyDown handler, so the same work runs as when the user presses
                                ' F4.
                                Dim P_Keydown As KeyEventArgs = New KeyEventArgs(Keys.F4)
                                Call txtEditorNum_KeyDown(txtEditorNum, P_Keydown)
                            End If
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' ShowEditor and its class, not the place where the error was raised deeper down.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            t_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            If t_ErrMsg <> "" Then
                ' The exception is not rethrown; callers carry on after the warning, with
                ' m_curEditor as it was left.
                MessageBox.Show(t_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     現在セルに表示させる適切なエディタを決定する </summary>
    ''' <remarks>
    '''     m_curEditor を設定する
    '''     （エディタ以外の場合は NOTHING を設定する）
    ''' </remarks>
    ''' --------------------------------------------------------------------
    Private Sub SetEditor()

        Dim t_ErrMsg As String = ""  'エラーメッセージ
        Dim t_TopRow As Integer     '先頭行

        '設定テーブル情報
        Dim t_SpdDataType As Integer  '// データタイプ
        ' Defaults to not editable, so a failed state lookup leaves most branches without an
        ' editor.
        Dim t_Enable As Boolean = False
        ' Both flags default to Nasi, and the previous-record values below keep these defaults on
        ' the first record.
        Dim t_UriDenSet As FKDef.genmSetOyakoFl = FKDef.genmSetOyakoFl.Nasi
        Dim t_PrevSetOyakoFl As FKDef.genmSetOyakoFl = FKDef.genmSetOyakoFl.Nasi
        Dim t_FocusKey As Integer
        Dim wJMeiSeq As Integer
        Dim wDenkuCd As String

        Try
            ' Cleared first so any data type with no matching branch, or a branch whose condition
            ' fails, leaves Nothing for ShowEditor.
            m_curEditor = Nothing

            ' A negative position means no cell is selected, and the method returns with no
            ' editor.
            If m_curRow < 0 OrElse m_curCol < 0 Then
                Exit Sub
            End If

            '指定されたセルのデータタイプを取得
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, t_SpdDataType, t_TopRow)

            'セルの入力可否を取得する
            t_Enable = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            'セル単位のデータ取得（売上＆売上赤）
            Dim t_UriRow As Integer
            ' One record spans DanSuu sheet rows, so this rounds down to the record's first row;
            ' for example with DanSuu 2 and m_curRow 5, 5 - (5 Mod 2) gives 4.
            t_UriRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            wDenkuCd = ""

            '伝区
            With m_SpdInfo.Fld(31)
                ' Each field's cell is its record's first row plus the field's Dan offset, in
                ' column Retu.
                wDenkuCd = SpdComm.GetCellValue_String(spd1_Main, t_UriRow + .Dan, .Retu)
            End With

            'JMEI_SEQ
            With m_SpdInfo.Fld(30)
                wJMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, t_UriRow + .Dan, .Retu)
            End With

            '伝区
            With m_SpdInfo.Fld(31)
                wDenkuCd = SpdComm.GetCellValue_String(spd1_Main, t_UriRow + .Dan, .Retu)
            End With

            '売伝（IS/IP)
            With m_SpdInfo.Fld(58)
                ' This flag decides the number limits in the data type 9 branch and the visibility
                ' of item 591 in the data type 3 branch.
                t_UriDenSet = CType(SpdComm.GetCellValue_Integer(spd1_Main, t_UriRow + .Dan, .Retu), FKDef.genmSetOyakoFl)
            End With

            With m_SpdInfo.Fld(58)
                If t_UriRow > 0 Then
                    ' The previous record starts DanSuu rows above; with t_UriRow 4 and DanSuu 2
                    ' its field is read from row 2 + Dan, and on the first record (t_UriRow 0)
                    ' nothing is read.
                    t_PrevSetOyakoFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, t_UriRow - m_SpdInfo.DanSuu + .Dan, .Retu), FKDef.genmSetOyakoFl)
                End If
            End With

            With m_SpdInfo.Fld(30)
                If t_UriRow > 0 Then
                    ' Field 30 of the previous record; it stays 0 on the first record, and in the
                    ' data type 3 branch a zero here is one of the conditions for showing item
                    ' 591.
                    t_FocusKey = SpdComm.GetCellValue_Integer(spd1_Main, t_UriRow - m_SpdInfo.DanSuu + .Dan, .Retu)
                End If
            End With

            ' Several branches reuse the same editor controls (txtEditorStr_Cd, txtEditorStr_Nm,
            ' txtEditorNum), so any property a branch does not set keeps whatever the previously
            ' edited cell left in it.
            Select Case t_SpdDataType
                Case 1 '// エディタ NO.1「ＣＤ」
                    If t_Enable Then
                        '// 電区ＣＤ
                        With txtEditorStr_Cd
                            ' The editor is read-only but its side button stays enabled, so a
                            ' value can be entered only through that button.
                            .MaxLength = 9
                            .ContentAlignment = ContentAlignment.MiddleRight
                            .AllowSpace = AllowSpace.None    '半角スペース入力をFalse
                            .Format = FK01.gusrEditerCharSet_DenNo.Format
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With

                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 3 '// エディタ NO.3「１０選択」
                    If t_Enable Then
                        '1.電区歩掛科目使用の対応を戻す
                        '// 歩掛電区／通常電区を区別
                        ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

                        '2.電区歩掛科目使用の対応
                        '汎用電区（歩掛以外）の表示切り替え
                        If wJMeiSeq <> 0 Then
                            ' When field 30 holds a non-zero value, only the six codes listed stay
                            ' visible; everything else is hidden on top of the reset done just
                            ' above.
                            For Each VI_ListItem As GrapeCity.Win.Editors.ListItem In cboEditor_Denku.Items
                                Select Case CType(VI_ListItem.Tag, String)
                                    Case "510", "520", "530", "511", "521", "531"
                                    Case Else
                                        VI_ListItem.Visible = False
                                End Select
                            Next
                        End If

                        '明細問題まとめの対応start
                        'コメント付「出金伝票（財務）」「入金伝票（財務）」を表示する
                        For t_count As Integer = 0 To m_DenkuUri.Length - 1
                            '明細問題まとめの対応
                            'コメント付「出金伝票（財務）」「入金伝票（財務）」の親子区分をNo.510,520,530を元に設定する
                            If m_DenkuUri(t_count).DENKU_CD = "591" Then
                                ' The list is indexed by position in m_DenkuUri, which assumes the
                                ' combo items are in the same order and at least as many. Item 591
                                ' is hidden on the first record, when the previous record's flag
                                ' is zero, or when this record is Oya.
                                If t_PrevSetOyakoFl = 0 OrElse t_UriDenSet = FKDef.genmSetOyakoFl.Oya Then
                                    cboEditor_Denku.Items(t_count).Visible = False
                                Else
                                    ' Even when the previous record allows it, item 591 shows only
                                    ' if the previous record's field 30 is zero.
                                    If t_FocusKey = 0 Then
                                        cboEditor_Denku.Items(t_count).Visible = True
                                    Else
                                        cboEditor_Denku.Items(t_count).Visible = False
                                    End If
                                End If
                            End If
                        Next


                        '電区ＣＤ
                        m_curEditor = cboEditor_Denku
                    End If

                Case 4 '// エディタ NO.4「相手ＣＤ」
                    ' Unlike most branches this one depends on the field being enabled and
                    ' displayed, not on cell editability, so a locked cell still gets an editor
                    ' that is read-only and has its button hidden.
                    If m_SpdInfo.Fld(4).IsYuko AndAlso m_SpdInfo.Fld(4).IsDisp Then

                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None		'半角スペース入力を設定
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways

                            '▼2014/03/02 項目の変更制御をセルの属性にて行う必要がある為処理を移動
                            If t_Enable Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                            '▲2014/03/02 項目の変更制御をセルの属性にて行う必要がある為処理を移動


                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                ' Editable name cells always get free text input, but the side button appears only
                ' when the record's code is "590".
                Case 5 '// エディタ NO.5「相手ＣＤ名称」
                    If t_Enable Then

                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana

                            '前回の修正の取り消し
                            If wDenkuCd = "590" Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 6 '// エディタ NO.6「コメント名称」
                    If t_Enable Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            'ダブルクリックして入力用のDLG(フォーム）を呼び出すのみ
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                ' The editor is always read-only, so when the cell is editable the value can
                ' change only through the side button, and when it is not, the button is hidden
                ' too.
                Case 7 '// エディタ NO.7「相手ＣＤ選択」
                    If m_SpdInfo.Fld(7).IsYuko AndAlso m_SpdInfo.Fld(7).IsDisp Then

                        With txtEditorStr_Nm
                            .MaxLength = 10
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True

                            '▼2014/03/20 エディタ表示後に更新しないと判定ができない為処理を移動 ---->>>>
                            If t_Enable Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            End If

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 8 '// エディタ NO.8「品種CD」
                    '・品種は他のコードと異なり、表示直後にコードの存在を保証する必要がある。
                    If t_Enable Then
                        ' Combo and date editors are assigned as they are, with no per-cell setup
                        ' here.
                        m_curEditor = cboEditor_Hinsyu
                    End If

                Case 9 '// エディタ NO.9「数量」
                    If t_Enable Then
                        With txtEditorNum
                            '親の場合
                            If t_UriDenSet = FKDef.genmSetOyakoFl.Oya Then
                                '売上入力減殺額の追加対応
                                If wDenkuCd = "511" Or wDenkuCd = "521" Then
                                    .orgMinValue = CLng(-9999999)       '18ケタ制限のため、桁数注意
                                Else
                                    .orgMinValue = CLng(0)              '18ケタ制限のため、桁数注意
                                End If
                                .orgMaxValue = CLng(9999999)       '18ケタ制限のため、桁数注意
                                .SetInputFields(7, 0, "")          '小数桁数を超えた場合からの四捨五入（数量は切り捨て）
                                .SetDisplayFields(0, ",")
                            Else
                                .orgMinValue = CLng(-9999999)       '18ケタ制限のため、桁数注意
                                .orgMaxValue = CLng(9999999)       '18ケタ制限のため、桁数注意
                                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")          '小数桁数を超えた場合からの四捨五入（数量は切り捨て）
                                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            End If

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 10 '// エディタ NO.10「単位」
                    If t_Enable Then
                        m_curEditor = cboEditor_Tani
                    End If

                Case 11 '// エディタ NO.11「日付」
                    If t_Enable Then

                        m_curEditor = txtEditorYmd

                    End If

                ' Select Case matches by value, so this branch sitting between 11 and 12 does not
                ' change which cells it handles; it gives an 8-character centred text editor with
                ' no side button.
                Case 21
                    If t_Enable Then

                        '2.請求行も歩掛・請求単位の表示桁数通り収まら の対応 2016.02.24 add
                        With txtEditorStr_Nm
                            .MaxLength = 8
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                ' Allows up to 9 integer digits, from -999999999 to 999999999, with the unit price
                ' decimal places for input and display.
                Case 12 '// エディタ NO.12「Ｇ−１単価」
                    If t_Enable Then
                        With txtEditorNum
                            '△請求単位・歩掛
                            .orgMinValue = CLng(-999999999)      '18ケタ制限のため、桁数注意
                            .orgMaxValue = CLng(999999999)       '18ケタ制限のため、桁数注意
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")         '小数桁数を超えた場合からの四捨五入（単価も切り捨て？⇒四捨五入で問題なし）
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                            '▲請求単位・歩掛
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 13 '// エディタ NO.13「金額」
                    If t_Enable Then
                        With txtEditorNum
                            ' Whole amounts only, up to 11 digits either side of zero, shown with
                            ' thousands separators.
                            .orgMinValue = CLng(-99999999999) '18ケタ制限のため、桁数注意
                            .orgMaxValue = CLng(99999999999)  '18ケタ制限のため、桁数注意
                            .SetInputFields(11, 0, "")              '小数桁数を超えた場合からの四捨五入
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorNum
                    End If

                ' Same range and decimals as data type 12, but the side button is shown, and this
                ' branch's Tag value 14 is what ShowEditor checks for the automatic F4 call.
                Case 14 '// エディタ NO.14「Ｆ−金額」
                    If t_Enable Then
                        '√表示直後にCG内容チェックするための処理
                        With txtEditorNum
                            '2017/06/20 摘要コメントを経費科目によって使い分け ADD S------------------------->
                            .orgMinValue = CLng(-999999999)      '18ケタ制限のため、桁数注意
                            .orgMaxValue = CLng(999999999)          '18ケタ制限のため、桁数注意
                            '2017/06/20 摘要コメントを経費科目によって使い分け ADD E------------------------->
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")         '小数桁数を超えた場合からの四捨五入（単価も切り捨て？⇒四捨五入で問題なし）
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")

                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 15 '// エディタ NO.15「Ｆ−金額」
                    If t_Enable Then
                        With txtEditorNum
                            ' Same limits and display as data type 13.
                            .orgMinValue = CLng(-99999999999) '18ケタ制限のため、桁数注意
                            .orgMaxValue = CLng(99999999999)  '18ケタ制限のため、桁数注意
                            .SetInputFields(11, 0, "")              '小数桁数を超えた場合からの四捨五入
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorNum
                    End If

                ' The same 40-character setup serves both comment data types 16 and 17.
                Case 16 '// エディタ NO.16「コメント63バイト」
                    If t_Enable Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 17 '// エディタ NO.17「コメント21バイト」
                    If t_Enable Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 18 '// エディタ NO.18「科目内訳項目ＣＤ)」
                    '・科目内訳項目（プロンプト）は他のコードと異なり、表示直後にコードの存在を保 証する必要がある。
                    If t_Enable Then

                        '▼2014/02/25 表示直後変更
                        With txtEditorStr_Cd

                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None    '半角スペース入力をFalse
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode

                            ' Always true inside this branch, so the editor ends up editable with
                            ' the side button shown.
                            If t_Enable Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If

                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 20 '// エディタ NO.20「数量」
                    If t_Enable Then
                        With txtEditorNum
                            ' Unlike data type 9, the minimum is 1, so zero and negative
                            ' quantities are outside the range.
                            .orgMinValue = CLng(1)
                            .orgMaxValue = CLng(9999999)
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")          '小数桁数を超えた場合からの四捨五入（数量は切り捨て）
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 22 '// エディタ NO.22「消費税区分」
                    If t_Enable Then
                        m_curEditor = cboEditor_Kazei
                    End If

            End Select

            ' Side button visibility changes per cell, so the drop rule from
            ' InitChildCtrlAllowDrop is applied again each time. AllowDrop is set to True while
            ' the side button is shown and back to False while it is hidden.
            If Object.ReferenceEquals(m_curEditor, txtEditorStr_Cd) OrElse Object.ReferenceEquals(m_curEditor, txtEditorStr_Nm) Then
                ' The count check keeps SideButtons(0) from being read when the editor has no side
                ' buttons; numeric and combo editors are not touched here.
                If CType(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 Then
                    If CType(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                        CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                    Else
                        CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                    End If
                End If
            End If

            If Not m_curEditor Is Nothing Then
                ' The data type is stored on the editor so later code, such as the data type 14
                ' check in ShowEditor, can tell which setup is active without looking at the cell
                ' again.
                m_curEditor.Tag = t_SpdDataType
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is SetEditor itself, so the warning names this
            ' method rather than the place where the failure started.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            t_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            If t_ErrMsg <> "" Then
                ' The error is reported but not rethrown, so ShowEditor goes on with whatever
                ' m_curEditor holds at that point.
                MessageBox.Show(t_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

End Class
