' Moves the in-cell editor of the result spreadsheet in response to Enter, arrow, Home and End
' keys, fills staff combo boxes from the staff master table, opens a map search for the selected
' row's address, and keeps the period range ordered. Key navigation reads the current cell from
' m_curRow and m_curCol, closes the active editor with HideEditor and then opens one at the target
' cell with ShowEditor. Each handler catches its own exceptions and builds a message naming the
' failing method. The message is shown from Finally only when one was set.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet

Partial Public Class DeliveryListForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Values are fixed explicitly, starting with 0 for InitErr.
    ''' </summary>
    Private Enum MyMode

        InitErr = 0
        Init = 1
        Hyoji = 2

    End Enum

    ''' <summary>
    ''' Members are numbered from 0 in declaration order and used directly as spreadsheet column
    ''' indices, so inserting or reordering a member shifts every column after it. For example,
    ''' HaisoNm is 22 and HaisoAdr is 23. ListEnd is 27, one past the last data column.
    ''' </summary>
    Private Enum enmCol
        HenkoFlg
        HaiHikiKbn
        NewKbn
        DataNo
        OutInKbn
        Ymd
        DenBnrCd
        OutInNm
        HaihenKbn
        DenSyu
        DenNo
        HaisoYmd
        HaisoNo
        HaisoSortNo
        HaisoTime
        HaisoTanCd
        HaisoTanRm
        HaisoMemo1
        HaisoMemo2
        Hyoji

        HaitYmd
        HenkYmd

        HaisoNm
        HaisoAdr
        TokskNm
        Kenmei
        TanRm

        ListEnd

    End Enum

    ''' <summary>
    ''' スプレッドキー操作
    ''' </summary>
    ''' <returns></returns>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs) As Boolean

        ' Target cell passed to ShowEditor; each key case sets both before the call.
        Dim ROW As Integer
        Dim COL As Integer

        'デリゲートエラー対応(20190522)
        Dim strMSG As String = ""

        Try
            ' While the sender's drop-down list is open, the key is left unhandled so the list
            ' itself can use the arrows and Enter.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            Select Case e.KeyCode

                Case Keys.Enter
                    ' Only unmodified key presses navigate; any Ctrl, Alt or Shift combination
                    ' falls through with e.Handled unchanged.
                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then


                        e.Handled = True
                        ' The current editor is closed before the next one is opened, for every
                        ' key that moves.
                        Call HideEditor(True)

                        ' The ROW and COL passed here are then used as the target, so the
                        ' next-cell rule lives entirely in SubSearchNextCell.
                        Call SpdComm.SubSearchNextCell(ResultSpread.ActiveSheet, m_curRow, m_curCol, ROW, COL)

                        Call ShowEditor(ROW, COL)

                    End If

                Case Keys.Up

                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then


                        ' On the first row the key is not consumed and no editor change happens.
                        If m_curRow = 0 Then
                            Exit Try
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        ROW = m_curRow - 1
                        COL = m_curCol
                        Call ShowEditor(ROW, COL)

                    End If

                Case Keys.Down

                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then

                        ' On the last row the key is not consumed, so the caller sees False.
                        If m_curRow = ResultSpread.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        ROW = m_curRow + 1
                        COL = m_curCol
                        Call ShowEditor(ROW, COL)
                    End If

                Case Keys.Left

                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then

                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        ' Inside a text or number editor, Left only leaves the cell when the caret
                        ' sits at position 0 with nothing selected; otherwise the key moves the
                        ' caret within the text.
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If (.SelectionStart = 0 And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If (.SelectionStart = 0 And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        ROW = m_curRow
                        COL = m_curCol
                        ' Walks left to the nearest visible column. For example, from column 5
                        ' with 4 and 3 hidden and 2 visible, COL becomes 2. If every column to the
                        ' left is hidden, COL stays m_curCol and the editor reopens in the same
                        ' cell.
                        For I As Integer = m_curCol - 1 To 0 Step -1
                            If ResultSpread.ActiveSheet.Columns(I).Visible = True Then
                                COL = I
                                Exit For
                            End If
                        Next
                        Call ShowEditor(ROW, COL)

                    End If

                Case Keys.Right

                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then

                        If m_curCol = ResultSpread.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)

                                ' Right only leaves the cell when the caret is after the last
                                ' character with no selection.
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        ROW = m_curRow
                        COL = m_curCol
                        ' Mirror of the Left search. It stops at the first visible column to the
                        ' right, or keeps the current column if none is visible.
                        For I As Integer = m_curCol + 1 To ResultSpread.ActiveSheet.Columns.Count - 1
                            If ResultSpread.ActiveSheet.Columns(I).Visible = True Then
                                COL = I
                                Exit For
                            End If
                        Next
                        Call ShowEditor(ROW, COL)

                    End If

                Case Keys.Home

                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then

                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If (.SelectionStart = 0 And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If (.SelectionStart = 0 And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        ROW = m_curRow
                        ' Home jumps straight to column 0 without checking column visibility,
                        ' unlike the Left search.
                        COL = 0
                        Call ShowEditor(ROW, COL)

                    End If


                Case Keys.End

                    If e.Control = False _
                        And e.Alt = False _
                        And e.Shift = False Then

                        If m_curCol = ResultSpread.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) = False Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        ROW = m_curRow
                        ' End targets the sheet's last column index directly, again without a
                        ' visibility check.
                        COL = ResultSpread.ActiveSheet.ColumnCount - 1
                        Call ShowEditor(ROW, COL)

                    End If

            End Select

        Catch ex As Exception
            'デリゲートエラー対応(20190522)
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a freshly built stack trace is this method itself, so the message ends
            ' with this class's type name and this method's name.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' True tells the caller the key was consumed and the editor moved. It is False when the
        ' key was ignored or an exception occurred before e.Handled was set.
        Return e.Handled

    End Function


    ''' <summary>
    ''' Returns Com01Err.Ok on success, Com01Err.Inv when the query reports no rows, and
    ''' Com01Err.Ers for a query failure or exception, with PO_ErrMsg holding the reason. Every
    ''' combo in PO_CboBox gets the same list.
    ''' </summary>
    Public Function SetCombo_Tanto(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim objDs As DataSet = Nothing
        Dim intRowCnt As Integer
        Dim I As Integer
        Dim strSQL As String
        Dim FncRtn As Com01Def.Com01Err
        Dim cbo As Ctl_GcColorCombo
        Dim UBound_PO_CboBox As Integer

        Dim ComNO As Integer = Com01Def.Com01Err.Ers

        Try
            PO_ErrMsg = ""

            ' For an empty PO_CboBox, UBound gives -1, so both combo loops are skipped but the
            ' query still runs.
            UBound_PO_CboBox = UBound(PO_CboBox)

            For I = 0 To UBound_PO_CboBox
                ' Each argument must be a Ctl_GcColorCombo. Any other type throws here, is caught,
                ' and returns Ers.
                cbo = CType(PO_CboBox(I), Ctl_GcColorCombo)
                ' Combos are cleared and the optional blank entry is added before querying. On
                ' failure they are left holding only that entry, or nothing.
                cbo.Items.Clear()
                If PI_FirstBlank Then
                    cbo.AddList("未設定", "")
                End If
            Next

            strSQL = ""
            strSQL &= "SELECT"
            strSQL &= " A.TAN_CD, A.TAN_RM "
            strSQL &= "FROM"
            strSQL &= " M29_TANTO AS A "
            strSQL &= "WHERE"
            strSQL &= " A.SIYO_KBN =" & FKDef.genmSiyoKbn.SiyoOn & "  AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            strSQL &= " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL &= "ORDER BY"
            strSQL &= " A.TAN_CD"

            objDs = New DataSet
            FncRtn = gcnnMain.ExecuteAdapter(strSQL, objDs, "")

            ' Negative results mean the read failed; ComNO keeps its initial Ers value.
            If FncRtn < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf FncRtn = Com01Def.Com01Err.Inv Then
                ComNO = Com01Def.Com01Err.Inv
                PO_ErrMsg = "担当者マスタにデータが登録されていません。"
                Exit Try
            End If

            Dim myItemArry(objDs.Tables(0).Rows.Count - 1) As SubItem

            For I = 0 To UBound_PO_CboBox
                cbo = CType(PO_CboBox(I), Ctl_GcColorCombo)

                For intRowCnt = 0 To objDs.Tables(0).Rows.Count - 1
                    ' Display text is the trimmed TAN_RM and the value is the trimmed TAN_CD,
                    ' added in TAN_CD order.
                    cbo.AddList(objDs.Tables(0).Rows(intRowCnt)("TAN_RM").ToString.Trim,
                                                        objDs.Tables(0).Rows(intRowCnt)("TAN_CD").ToString.Trim)
                Next

                ' 初期表示
                cbo.SelectedIndex = 0

            Next
            ' Reached only after every combo is filled, so Ok is never returned for a partial run.
            ComNO = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally

            Try
                If (Not (objDs Is Nothing)) Then
                    ' Disposal errors are swallowed so they cannot replace the result or message
                    ' set above.
                    objDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return ComNO

    End Function
    '20220125 地図表示
    Private Sub btnTizu_Click(sender As Object, e As EventArgs) Handles btnTizu.Click
        'デリゲートエラー対応(20190522)
        Dim strMSG As String = ""

        Try
            ' Does nothing while the result spreadsheet is hidden.
            If ResultSpread.Visible = False Then
                Return
            End If
            Dim stradr As String
            ' Prefers the address column of the active row and falls back to the name column. If
            ' both are blank, the user is told and nothing opens.
            If spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.HaisoAdr).Text.Trim() <> "" Then
                stradr = spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.HaisoAdr).Text.Trim()
            ElseIf spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.HaisoNm).Text.Trim() <> "" Then
                stradr = spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.HaisoNm).Text.Trim()
            Else
                MessageBox.Show("現在選択されている行は配送/引取先住所、配送/引取先名が空白のため表示できません", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The search text is URL-encoded so spaces and non-ASCII characters survive as a query
            ' parameter.
            Dim url As String = "http://maps.google.co.jp/maps?hl=ja&q=" + System.Web.HttpUtility.UrlEncode(stradr) + "&lr=lang_ja&um=1&ie=UTF-8&sa=N&tab=wl&z=15"
            ' The operation log is written before the browser launch, so it is recorded even if
            ' Process.Start then throws.
            FK01_WriteOpeLog("地図表示", "現場: " + stradr)
            ' Passing a URL to Process.Start opens it with the system's default handler for that
            ' scheme.
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            'デリゲートエラー対応(20190522)
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub txtKikanFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        Dim objTxtFr As Ctl_GcColorDate
        objTxtFr = Me.txtKikanFr
        Dim objTxtTo As Ctl_GcColorDate
        objTxtTo = Me.txtKikanTo

        ' Both dates are compared as trimmed text, so the ordering holds only while both use the
        ' same fixed-width format.
        Dim strKikanFr As String = Trim(objTxtFr.Text)
        Dim strKikanTo As String = Trim(objTxtTo.Text)
        ' If the end date sorts before the start date, it is overwritten with the start date. An
        ' empty end date sorts before any non-empty start, so it is filled in as well.
        If strKikanTo < strKikanFr Then
            objTxtTo.Text = objTxtFr.Text
        End If


    End Sub
End Class
