' Shows one editor control over the result spreadsheet cell being edited, loads the cell's value
' into it, and writes the value back when it is hidden. ShowEditor stores the target row and
' column and calls SetEditor to choose an editor from the cell's field index. It then calls
' EditorUpdateFromCell to load the value and ResizeEditor to place the editor over the cell.
' HideEditor runs CellUpdateFromEditor before it hides and clears the editor, and FncItiranKeyDown
' moves between cells by running HideEditor and then ShowEditor. The methods share m_curRow,
' m_curCol and m_curEditor, and the editor's Tag carries the field index from SetEditor to the
' write-back. Most methods catch their own exceptions and show the message, with the class and
' method name, in a message box.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001

#Region "変数/定数宣言"

#End Region

#Region "コントロール初期化関数"

    ''' <summary>
    ''' Clears the Modified flag on each recognised custom input control in the given containers,
    ''' recursing into Panel and GroupBox children so nested inputs are reset too. Matching uses the
    ''' TypeName string, so a control whose runtime class name differs from these five names is not
    ''' reset.
    ''' </summary>
    Private Overloads Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        Dim WalkingCtrl As Control

        For i As Integer = 0 To PI_Container.Length - 1

            For Each WalkingCtrl In PI_Container(i).Controls
                Select Case TypeName(WalkingCtrl)
                    Case "Ctl_GcColorText"
                        CType(WalkingCtrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(WalkingCtrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(WalkingCtrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(WalkingCtrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(WalkingCtrl, Ctl_GcCdBox).Modified = False

                    Case "Panel", "GroupBox"
                        If WalkingCtrl.HasChildren = True Then
                            ' The recursive call passes one container as a one-element ParamArray,
                            ' so the same loop handles the nested level.
                            Call InitChildCtrlModified(WalkingCtrl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns on AllowDrop for the drop-down of each Ctl_GcColorText whose first side button is
    ''' shown, recursing into Panel and GroupBox children. Unlike InitChildCtrlModified, it matches
    ''' with TypeOf, so derived types are included.
    ''' </summary>
    Private Overloads Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        Dim WalkingCtrl As Control

        For i As Integer = 0 To PI_Container.Length - 1

            For Each WalkingCtrl In PI_Container(i).Controls

                Select Case True
                    Case TypeOf WalkingCtrl Is Ctl_GcColorText

                        With CType(WalkingCtrl, Ctl_GcColorText)
                            ' The Count check keeps SideButtons(0) from being read on a control
                            ' that has no side buttons. A text box whose first button is NotShown
                            ' keeps its current AllowDrop setting.
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With

                    Case TypeOf WalkingCtrl Is Panel, TypeOf WalkingCtrl Is GroupBox

                        If WalkingCtrl.HasChildren = True Then
                            Call InitChildCtrlAllowDrop(WalkingCtrl)
                        End If
                End Select
            Next
        Next
    End Sub

#End Region

#Region "画面共通関数"

    ''' <summary>
    ''' Enables the F5 button after a real cell change, but only in Result2 mode and when
    ''' m_Kengen.Excute is true. If F5 is already enabled, nothing is done, so repeated edits do not
    ''' apply the state again.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        If m_Mode = MyMode.Result2 Then
            If m_Kengen.Excute AndAlso Me.btnF5.Enabled = False Then
                Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            End If
        End If
    End Sub


#End Region

#Region "スプレッド関連関数"

    ''' <summary>
    ''' エディターコントロール表示関数
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <param name="PI_EditorFocus"></param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True)

        Dim strErrMsg As String = ""

        Try
            ' Each record takes DanSuu spreadsheet rows, and row minus (row Mod DanSuu) gives the
            ' record's first row. With DanSuu = 2, rows 4 and 5 both give 4, so moving between
            ' them skips RefreshSyousai, while moving from 5 to 6 calls it. The comparison uses
            ' the old m_curRow, which is why it runs before the assignment below.
            If m_curRow - (m_curRow Mod m_SpdInfo.DanSuu) <> PI_Row - (PI_Row Mod m_SpdInfo.DanSuu) Then
                Call RefreshSyousai(PI_Row)
            End If

            m_curCol = PI_Col
            m_curRow = PI_Row
            ' Cleared first so that when SetEditor finds no editor for the cell, the load, resize
            ' and show steps below are skipped.
            m_curEditor = Nothing

            If PI_EditorFocus Then
                ' ShowSetumei is called only when focus will go to the editor.
                Call ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column skips activating the cell, and SetEditor then leaves
            ' m_curEditor as Nothing.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With Me.ResultSpread
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            ' SetEditor reads m_curRow and m_curCol, so it must run after they are assigned above.
            Call SetEditor()

            If m_curEditor IsNot Nothing Then

                ' The value is loaded and the editor sized before Show, so it first appears
                ' already holding the cell's content. BringToFront then puts it above the
                ' spreadsheet.
                Call EditorUpdateFromCell()
                Call ResizeEditor()

                m_curEditor.Show()
                m_curEditor.BringToFront()

                If PI_EditorFocus Then
                    m_curEditor.Focus()
                End If
            End If

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and method.
            Dim objST As New StackTrace
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objSF.GetMethod.ReflectedType.ToString & vbCrLf & objSF.GetMethod.Name

        Finally
            ' The message box is in Finally, so it shows after any caught exception, while
            ' strErrMsg stays empty on success.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディター選択関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        ' Only field indexes 8 (date), 9 (amount) and 10 (text) get an editor, and only when the
        ' cell is editable. Every other field, and every read-only cell, leaves m_curEditor as
        ' Nothing, so ShowEditor shows nothing.
        Dim strErrMsg As String = ""
        Dim intFldIdx, intFldSIdx As Integer
        Dim blnCellEditable As Boolean = False

        Try
            m_curEditor = Nothing
            If (m_curRow < 0 OrElse m_curCol < 0) Then Exit Sub

            'クリックされたセルであるスプレッド項目Idxを探す
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFldIdx, intFldSIdx)
            ' Editability is read from spd1_Main at the current row and column, not from the field
            ' definition.
            blnCellEditable = SpdComm.GetCellState_Editable(Me.spd1_Main, m_curRow, m_curCol)

            Select Case intFldIdx
                Case 8                                  '取引年月日

                    If blnCellEditable Then m_curEditor = Me.txtEditorYmd

                Case 9                                  '金額

                    If blnCellEditable Then
                        With Me.txtEditorNum
                            ' The amount editor accepts -9999999 to 9999999, and the 7 integer
                            ' digits passed to SetInputFields match that range. Decimal places
                            ' come from FK01.gKetaSUR_SYOSU_DISP, and the display uses comma
                            ' grouping. The side button and ReadOnly are set again on each
                            ' selection.
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                            m_curEditor = Me.txtEditorNum
                        End With
                    End If


                Case 10                                 '摘要

                    If blnCellEditable Then
                        With Me.txtEditorStr_Nm
                            ' The text editor is set again on each selection: no length limit,
                            ' left-aligned, no format, spaces not allowed and IME off.
                            .MaxLength = 0
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .ImeMode = Windows.Forms.ImeMode.Off
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                            m_curEditor = Me.txtEditorStr_Nm
                        End With
                    End If
            End Select

            If m_curEditor IsNot Nothing Then
                ' The field index is kept in Tag so that CellUpdateFromEditor can route the edited
                ' value back to the right column.
                m_curEditor.Tag = intFldIdx
            End If

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objSF As StackFrame = objST.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & objSF.GetMethod.ReflectedType.ToString & vbCrLf & objSF.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub



    ''' <summary>
    ''' セル→エディター更新関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditorUpdateFromCell()

        ' Copies the current cell's value into the editor according to the editor's type, then
        ' clears Modified. That way only changes made by the user afterwards cause
        ' CellUpdateFromEditor to write back.
        Dim strErrMsg As String = ""
        Dim intFldIdx, intFldSIdx As Integer     'スプレッド項目Idx

        Dim decNum As Decimal

        Dim MinusSign As ValueSignControl = ValueSignControl.Both

        Try
            If m_curEditor Is Nothing Then Exit Sub

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFldIdx, intFldSIdx)

            ' The editor is matched by its TypeName string, in the same way as
            ' CellUpdateFromEditor.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum"
                    decNum = SpdComm.GetCellValue_Decimal(Me.spd1_Main, m_curRow, m_curCol)

                    If intFldIdx = 9 Then               '金額
                        ' For the amount field, when m_DenkuUriHen(0).SUR_FUGO is -1 and the cell
                        ' is zero or negative, the editor accepts only negative values. For
                        ' example, a cell of -500 gives Negative, while 300 gives Both. Other
                        ' numeric fields keep the initial Both.
                        If m_DenkuUriHen(0).SUR_FUGO = -1 AndAlso decNum <= 0 Then
                            MinusSign = ValueSignControl.Negative
                        Else
                            MinusSign = ValueSignControl.Both
                        End If
                    End If

                    With CType(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = MinusSign
                        .Value = decNum
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        ' The date editor takes its text from the cell's date value read by
                        ' SpdComm.GetCellValue_Date.
                        .Text = SpdComm.GetCellValue_Date(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        ' A combo that is not DropDownList has its own text trimmed. A
                        ' DropDownList combo keeps its text as it is.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim idxCombo As Integer = .SelectedIndex
                            Dim tagCombo As String = CStr(.SelectedItem.Tag)
                            Dim textCombo As String = .SelectedItem.Text
                        Else
                            .Text = Trim(.Text)
                        End If
                        .Modified = False
                    End With
            End Select

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objSF As StackFrame = objST.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & objSF.GetMethod.ReflectedType.ToString & vbCrLf & objSF.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディター→セルサイズ調整関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()

        ' Places the editor over the current cell's rectangle. A Button fills the whole cell, and
        ' other editors are inset 2 pixels on each side; a cell at (100,40) sized 80x20 puts a
        ' text editor at (102,42) sized 76x16. This method has no handler, so exceptions reach the
        ' caller, and ShowEditor catches them.
        Dim rct As Drawing.Rectangle = Nothing

        If m_curEditor Is Nothing Then Exit Sub

        rct = SpdComm.GetCellRectangle(Me.ResultSpread, Me.spd1_Main, m_curRow, m_curCol)

        If TypeOf m_curEditor Is Button Then
            With m_curEditor
                .Width = rct.Width
                .Height = rct.Height
                .Left = rct.Left
                .Top = rct.Top
            End With
        Else
            With m_curEditor
                .Width = rct.Width - 4
                .Height = rct.Height - 4
                .Left = rct.Left + 2
                .Top = rct.Top + 2
            End With
        End If
    End Sub

    ''' <summary>
    ''' エディター非表示関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' Writes the editor's value back, hides the editor, optionally focuses the spreadsheet and
        ' then clears m_curEditor. The write-back must come first, because CellUpdateFromEditor
        ' exits when m_curEditor is Nothing. Called with no editor shown, it does nothing.
        Dim strErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Sub

            Call CellUpdateFromEditor()

            m_curEditor.Hide()

            ' Passing False leaves focus where the caller wants it, instead of moving it to the
            ' spreadsheet.
            If PI_SpdFocus Then
                Me.ResultSpread.Focus()
            End If

            m_curEditor = Nothing

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objSF.GetMethod.ReflectedType.ToString & vbCrLf & objSF.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディター→セル更新関数
    ''' </summary>
    ''' <param name="PI_NewFocusCtl">新しくフォーカスを取得するコントロール</param>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        ' Writes the editor's value into the spreadsheet when the editor reports Modified. The
        ' target cell is chosen by the field index in the editor's Tag, not by the type of the
        ' editor.
        Dim strErrMsg As String = ""
        Dim intFldIdx As Integer = -1           'スプレッド項目Idx

        Dim intcurBlkRow As Integer
        Dim blnModified As Boolean = False
        Dim strTmp As String = ""
        Dim decTmp As Decimal = 0
        Dim blnCellChanged As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Moving ActiveControl to btnF12 and back makes focus leave the editor before its
            ' value is read below. In Windows Forms, that raises the editor's Leave and Validating
            ' events.
            Me.ActiveControl = Me.btnF12

            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' The write goes to the record's first row plus the field's Dan offset, in column
            ' Retu. For example, with DanSuu = 2 and m_curRow = 5, the first row is 4, and a field
            ' with Dan 1 is written to row 5.
            intcurBlkRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Tag is set by SetEditor. A missing or non-numeric Tag leaves -1 and reports an error
            ' instead of writing.
            If IsNumeric(m_curEditor.Tag) Then
                intFldIdx = CInt(m_curEditor.Tag)
            End If

            If intFldIdx = -1 Then
                strErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If


            Select Case TypeName(m_curEditor)


                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        blnModified = .Modified
                        strTmp = Trim(.Text)
                    End With

                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        blnModified = .Modified
                        ' A cleared number editor, whose Value is Nothing, converts to 0.
                        decTmp = CDec(.Value)
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        blnModified = .Modified
                        ' An empty date leaves strTmp as "", so an empty string is written to the
                        ' cell.
                        If .Value IsNot Nothing Then
                            strTmp = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        blnModified = .Modified
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim comboIdx As Integer = .SelectedIndex
                            Dim comboTag As String = CStr(.SelectedItem.Tag)
                            Dim textCombo As String = .SelectedItem.Text
                        Else
                            strTmp = Trim(.Text)
                        End If
                    End With

            End Select

            ' An unmodified editor writes nothing, so passing through a cell leaves the cell and
            ' the F5 button unchanged.
            If blnModified Then

                Select Case intFldIdx

                    Case 8                                  '取引年月日

                        With m_SpdInfo.Fld(FieldId.KON_HENK_YMD)
                            ' The SetCellValue helpers set blnCellChanged to report whether the
                            ' stored value actually differs.
                            SpdComm.SetCellValue_Date(Me.spd1_Main, intcurBlkRow + .Dan, .Retu, strTmp, blnCellChanged)
                        End With


                    Case 9                                  '金額

                        With m_SpdInfo.Fld(FieldId.KON_HENK_SUR)
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, intcurBlkRow + .Dan, .Retu, decTmp, blnCellChanged)
                        End With

                        ' After an amount is written, the record's cell states are recalculated by
                        ' SpdSetCellState_OneLine. SpdInput_On_KonHenkSur runs only when the
                        ' amount really changed.
                        Call SpdSetCellState_OneLine(intcurBlkRow)

                        If blnCellChanged Then
                            Call SpdInput_On_KonHenkSur(intcurBlkRow)
                        End If

                    Case 10                                 '摘要
                        ' Field 10 is written to the KON_TUISEKI_CD column of the record.
                        With m_SpdInfo.Fld(FieldId.KON_TUISEKI_CD)
                            SpdComm.SetCellValue_String(Me.spd1_Main, intcurBlkRow + .Dan, .Retu, strTmp, blnCellChanged)
                        End With

                    Case Else
                        strErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                        Exit Sub
                End Select

                ' F5 is enabled only for a real change, not just because the editor was modified.
                If blnCellChanged Then
                    Call ChangeKosinBtnStateToCanUse()
                End If

            End If

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objSF.GetMethod.ReflectedType.ToString & vbCrLf & objSF.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ダイアログキー処理関数
    '''     エディター上でTabキーが押された時、スプレッドへフォーカスを移す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Mid is 1-based, so it takes characters 4 to 9 of the name. For txtEditorYmd these are
        ' "Editor", which marks the overlay editors; any other active control gets the base
        ' behaviour.
        If Mid(Me.ActiveControl.Name, 4, 6) <> "Editor" Then
            'エディター以外は基底クラスの処理を行う
            Return MyBase.ProcessDialogKey(keyData)
        End If

        ' Only a plain Tab matches, because Shift+Tab carries the Shift flag in keyData and goes
        ' to the base class. SelectNextControl starts after ResultSpread, moves forward over tab
        ' stops, includes nested controls and wraps. Returning True marks the key as consumed.
        If keyData = Keys.Tab Then
            'タブ押下時、スプレッドにフォーカスを移す
            Me.SelectNextControl(Me.ResultSpread, True, True, True, True)

        Else
            'それ以外は基底クラスの処理を行う
            Return MyBase.ProcessDialogKey(keyData)
        End If

        'キー処理済み
        Return True

    End Function

    ''' <summary>
    ''' 一覧KeyDownイベント(スプレッドセル移動関数)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        ' Handles Enter and the arrow keys in an editor only when no Ctrl, Alt or Shift is held.
        ' Each move follows the same order: find the target with SearchNextCell, stop if it is the
        ' current cell, mark the key handled, HideEditor (which writes back), set the active cell,
        ' then ShowEditor.
        Dim intNextRow As Integer
        Dim intNextCol As Integer
        Dim strErrMsg As String = ""

        Try
            ' While a custom control's drop-down is open, the key is left to the drop-down and no
            ' cell move happens.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode

                Case Keys.Enter     'Enterキー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Enter writes the value back before searching, so the edit is saved even
                        ' when there is no next editable cell and the editor stays.
                        Call CellUpdateFromEditor()
                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, _
                            SpdComm2.SearchDirection.NextEditableNoSkip, intNextRow, intNextCol)
                        ' When there is no move, the key is marked handled only for a Button
                        ' sender, and other editors keep their default Enter handling.
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then
                            'セルの移動がない場合は何もしない
                            If TypeOf sender Is Button Then
                                e.Handled = True
                            End If
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        Call ShowEditor(intNextRow, intNextCol)
                    End If

                Case Keys.Up     '↑キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番上の行なら何もしない
                        If m_curRow = 0 Then Exit Try

                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, _
                            SpdComm2.SearchDirection.Up, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        Call ShowEditor(intNextRow, intNextCol)
                    End If

                Case Keys.Down     '↓キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番下の行なら何もしない
                        If m_curRow = Me.spd1_Main.RowCount - 1 Then Exit Try

                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, _
                            SpdComm2.SearchDirection.Down, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then
                            Exit Try
                        End If
                        e.Handled = True

                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        Call ShowEditor(intNextRow, intNextCol)
                    End If

                Case Keys.Left     '←キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Left does nothing in the first column.
                        If m_curCol = 0 Then Exit Try

                        Dim gcTxtTmp As GrapeCity.Win.Editors.GcTextBox
                        Dim gcNumTmp As GrapeCity.Win.Editors.GcNumber

                        ' Left leaves the cell only when the editor is read-only or the caret is
                        ' at the start with no selection. With text "123" and the caret at 1, the
                        ' key just moves the caret.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            gcTxtTmp = CType(sender, GrapeCity.Win.Editors.GcTextBox)

                            If gcTxtTmp.ReadOnly OrElse
                           (gcTxtTmp.SelectionStart = 0 And gcTxtTmp.SelectionLength = 0) Then

                            Else
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            gcNumTmp = CType(sender, GrapeCity.Win.Editors.GcNumber)

                            If gcNumTmp.ReadOnly OrElse
                           (gcNumTmp.SelectionStart = 0 And gcNumTmp.SelectionLength = 0) Then

                            Else
                                Exit Try
                            End If
                        End If

                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, _
                            SpdComm2.SearchDirection.Left, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then
                            Exit Try
                        End If
                        e.Handled = True

                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        Call ShowEditor(intNextRow, intNextCol)
                    End If

                Case Keys.Right     '→キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Right does nothing in the last displayed column, ColCnt_Dsp - 1.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        Dim gcTxtTmp As GrapeCity.Win.Editors.GcTextBox
                        Dim gcNumTmp As GrapeCity.Win.Editors.GcNumber

                        ' Right leaves the cell only when the editor is read-only or the caret is
                        ' at the end with no selection. For "123", that means SelectionStart is 3.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            gcTxtTmp = CType(sender, GrapeCity.Win.Editors.GcTextBox)

                            If gcTxtTmp.ReadOnly OrElse
                           (gcTxtTmp.SelectionStart = gcTxtTmp.Text.Length And gcTxtTmp.SelectionLength = 0) Then

                            Else
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            gcNumTmp = CType(sender, GrapeCity.Win.Editors.GcNumber)

                            If gcNumTmp.ReadOnly OrElse
                           (gcNumTmp.SelectionStart = gcNumTmp.Text.Length And gcNumTmp.SelectionLength = 0) Then

                            Else
                                Exit Try
                            End If
                        End If

                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, _
                            SpdComm2.SearchDirection.Right, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then
                            Exit Try
                        End If
                        e.Handled = True

                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        Call ShowEditor(intNextRow, intNextCol)
                    End If

            End Select

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objSF.GetMethod.ReflectedType.ToString & vbCrLf & objSF.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Handled stays False when the key was not used for a cell move, so the caller's default
        ' key handling can still apply.
        Return e.Handled

    End Function


#End Region

End Class
