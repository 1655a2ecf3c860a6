' Keeps one floating input control, m_curEditor, over the spread's current cell at m_curRow and
' m_curCol. EditorUpdateFromCell loads the control from the cell, or from a related field of the
' same record, and clears its Modified flag. ResizeEditor fits the control inside the cell.
' HideEditor writes the value back through CellUpdateFromEditor, hides the control and drops the
' reference. All three exit early while no editor is assigned, so one must be set before they do
' anything.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports Microsoft.Win32

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region


#Region "クラス変数定義"

#End Region


#Region "メソッド"

#Region "スプレッドのセル値を入力コントロールに設定する"
    ''' <summary>
    ''' Picks the loading rule by the editor's runtime type name, then by field index. Any exception
    ''' becomes a message box naming this class and method.
    ''' </summary>
    Private Sub EditorUpdateFromCell()
        Dim alMsg As String = ""
        Try
            Dim nCol As Integer
            Dim nRow As Integer
            Dim DenkuIdx As Integer
            Dim SelectedIdx As Integer = 0
            Dim fstr As String
            Dim fdec As Decimal
            Dim eSign As ValueSignControl 'Ctl_GcColorNumにセットする符号付き
            eSign = ValueSignControl.Default  'とりあえず初期化
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Turns the spread position into a field index (nCol) and a record row (nRow). Other
            ' fields of the same record are then read at nRow plus the field's Dan, in column
            ' Retu.
            Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, nCol, nRow)

            ' The field 31 value is looked up in m_DenkuUri. The resulting DenkuIdx drives both
            ' the sign rules below and the field 3 combo.
            With m_SpdInfo.Fld(31) '伝区
                fstr = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
            End With
            DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, fstr)

            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        ' Field 18 shows the value of field 42 from the same record instead of the
                        ' cell under the editor.
                        If nCol = 18 Then
                            Dim fld42 As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(42) '品名摘要_2
                            .Text = SpdComm.GetCellValue_String(spd1_Main, nRow + fld42.Dan, fld42.Retu)
                        Else
                            .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        End If
                        ' Clearing Modified after a load from code marks the shown value as not
                        ' changed by the user.
                        .Modified = False
                    End With
                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        fdec = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                        ' When DEN_NO equals 999999999, no sign rule is applied and eSign stays
                        ' Default.
                        If m_UriNew.DEN_NO <> 999999999 Then
                            Select Case nCol
                                Case 9      '数量
                                    ' The sign is Negative only when the flag is -1 and the value
                                    ' is zero or below. For example, SUR_FUGO -1 with fdec -5
                                    ' gives Negative, but fdec 3 gives Default.
                                    If m_DenkuUri(DenkuIdx).SUR_FUGO = -1 AndAlso fdec <= 0 Then
                                        eSign = ValueSignControl.Negative
                                    Else
                                        eSign = ValueSignControl.Default
                                    End If
                                Case 12, 14   '単価、金額
                                    If m_DenkuUri(DenkuIdx).TANKA_FUGO = -1 AndAlso fdec <= 0 Then
                                        eSign = ValueSignControl.Negative
                                    Else
                                        eSign = ValueSignControl.Default
                                    End If
                                Case 13, 15
                                    Dim Tanka_Suryo_Multi As Integer
                                    ' Multiplies the quantity and unit-price flags. For example,
                                    ' -1 * 1 = -1 allows Negative, and -1 * -1 = 1 gives Default.
                                    ' If either flag is 0, the product is 0 and KNG_FUGO is used
                                    ' instead.
                                    Tanka_Suryo_Multi = m_DenkuUri(DenkuIdx).SUR_FUGO * m_DenkuUri(DenkuIdx).TANKA_FUGO
                                    If Tanka_Suryo_Multi = 0 Then
                                        Tanka_Suryo_Multi = m_DenkuUri(DenkuIdx).KNG_FUGO
                                    End If
                                    If Tanka_Suryo_Multi = -1 AndAlso fdec <= 0 Then
                                        eSign = ValueSignControl.Negative
                                    Else
                                        eSign = ValueSignControl.Default
                                    End If
                            End Select
                        End If
                        ' For fields other than 9, 12, 13, 14 and 15, eSign is still the Default
                        ' set at the start.
                        .ValueSign = eSign
                        .Value = fdec
                        .Modified = False
                    End With
                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case "Ctl_GcColorCombo"
                    Select Case nCol
                        Case 3 '伝票区分
                            ' The combo index is taken straight from the m_DenkuUri index, so the
                            ' combo items are relied on to follow that array's order.
                            SelectedIdx = DenkuIdx
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = SelectedIdx
                                .Modified = False
                            End With
                        Case 8 '自品種
                            With m_SpdInfo.Fld(40)
                                fstr = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                            End With
                            ' The field 40 value is matched in m_Hinsyu to get the combo index.
                            SelectedIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, fstr, 0)
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = SelectedIdx
                                .Modified = False
                            End With
                        Case 10
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                ' Field 10 sets the combo by text, not by index.
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                        Case 22 '税区分
                            With m_SpdInfo.Fld(34)
                                fstr = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                            End With
                            ' The field 34 value is matched in m_KazeiUri to get the combo index.
                            SelectedIdx = FK07.FK07_GetKazeiIdx(m_KazeiUri, fstr)
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = SelectedIdx
                                .Modified = False
                            End With
                    End Select

            End Select
            ' Resets the per-line input holders after every load, so values gathered for an
            ' earlier cell are not carried over.
            m_MeisaiInput_JLineNo.Clear()
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_Souko.Initialize()
            m_MeisaiInput_Sirsk.Initialize()
        Catch ex As Exception
            ' Frame 0 is this method, so the message names EditorUpdateFromCell.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            alMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If alMsg <> "" Then
                MessageBox.Show(alMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "スプレッドの入力コントロールの位置と大きさを戻す"
    ''' <summary>
    ''' Places the editor 2 pixels inside each edge of the cell. For example, a 100x20 cell at
    ''' (50,30) gives a 96x16 editor at (52,32).
    ''' </summary>
    Private Sub ResizeEditor()
        Dim curBounds As Rectangle = New Rectangle()

        If m_curEditor Is Nothing Then Exit Sub

        curBounds = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

        With m_curEditor
            .Width = curBounds.Width - 4
            .Height = curBounds.Height - 4
            .Left = curBounds.Left + 2
            .Top = curBounds.Top + 2
        End With
    End Sub
#End Region


#Region "スプレッドの入力コントロールをクリアする"
    ''' <summary>
    ''' Writes the editor value back to the cell before hiding the editor. Setting PI_SpdFocus to
    ''' False leaves focus where it is instead of moving it to spd1.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim alMsg As String = ""

        Try

            If m_curEditor Is Nothing Then Exit Sub

            CellUpdateFromEditor(Nothing)

            m_curEditor.Hide()

            If PI_SpdFocus Then spd1.Focus()

            ' With the reference cleared, later calls to EditorUpdateFromCell, ResizeEditor and
            ' HideEditor exit at once until a new editor is assigned.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            alMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' The message is shown only when the catch block filled alMsg.
            If alMsg <> "" Then
                MessageBox.Show(alMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#End Region

End Class
