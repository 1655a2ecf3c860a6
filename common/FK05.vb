Imports FarPoint.Win.Spread

''' <summary>
''' 参照一覧: a modal list of rows (up to 10 columns of text) from which the user picks one, for
''' example the slips that share a slip number. The caller describes the columns
''' (gtypFK05ColStyles) and gives the rows (gtypFK05Data) in its own order.
''' </summary>
Public Module FK05

    ''' <summary>一覧の1列の書式</summary>
    Public Structure gtypFK05ColStyle
        ''' <summary>見出し</summary>
        Public Title As String
        ''' <summary>横位置</summary>
        Public HAlign As CellHorizontalAlignment
        ''' <summary>幅（ピクセル、0 は表示しない）</summary>
        Public Width As Integer
        ''' <summary>表示するか（False の列は使わない）</summary>
        Public Visible As Boolean

        ''' <summary>
        ''' Each default column is hidden: a caller must set Visible to True and a Width above 0,
        ''' because ShowSansyo shows a column only when both hold.
        ''' </summary>
        Public Sub Initialize()
            Title = ""
            HAlign = CellHorizontalAlignment.Left
            Width = 80
            Visible = False
        End Sub
    End Structure

    ''' <summary>一覧の列の書式（Col_0 ～ Col_9）と、横スクロールしない左端の列数</summary>
    Public Structure gtypFK05ColStyles
        ''' <summary>
        ''' Number of leftmost grid columns frozen against horizontal scrolling. ShowSansyo caps it
        ''' at the ten grid columns, and zero or a negative value freezes none.
        ''' </summary>
        Public FrozenColCnt As Integer
        Public Col_0 As gtypFK05ColStyle
        Public Col_1 As gtypFK05ColStyle
        Public Col_2 As gtypFK05ColStyle
        Public Col_3 As gtypFK05ColStyle
        Public Col_4 As gtypFK05ColStyle
        Public Col_5 As gtypFK05ColStyle
        Public Col_6 As gtypFK05ColStyle
        Public Col_7 As gtypFK05ColStyle
        Public Col_8 As gtypFK05ColStyle
        Public Col_9 As gtypFK05ColStyle

        Public Sub Initialize()
            FrozenColCnt = 0
            Col_0.Initialize() : Col_1.Initialize() : Col_2.Initialize() : Col_3.Initialize() : Col_4.Initialize()
            Col_5.Initialize() : Col_6.Initialize() : Col_7.Initialize() : Col_8.Initialize() : Col_9.Initialize()
        End Sub

        ''' <summary>
        ''' The ten column styles in fixed order Col_0 to Col_9, as copies of the structure values.
        ''' ShowSansyo adds all ten to the grid, hidden ones too, so grid column n always holds
        ''' Fld_n.
        ''' </summary>
        Friend Function Cols() As gtypFK05ColStyle()
            Return New gtypFK05ColStyle() {Col_0, Col_1, Col_2, Col_3, Col_4, Col_5, Col_6, Col_7, Col_8, Col_9}
        End Function
    End Structure

    ''' <summary>一覧の1行（Fld_n が列 Col_n の値）</summary>
    Public Structure gtypFK05Data
        Public Fld_0 As String
        Public Fld_1 As String
        Public Fld_2 As String
        Public Fld_3 As String
        Public Fld_4 As String
        Public Fld_5 As String
        Public Fld_6 As String
        Public Fld_7 As String
        Public Fld_8 As String
        Public Fld_9 As String

        Public Sub Initialize()
            Fld_0 = "" : Fld_1 = "" : Fld_2 = "" : Fld_3 = "" : Fld_4 = ""
            Fld_5 = "" : Fld_6 = "" : Fld_7 = "" : Fld_8 = "" : Fld_9 = ""
        End Sub

        ''' <summary>
        ''' Row values in the same order as Cols, so each of the ten values lands in the grid column
        ''' of the same number.
        ''' </summary>
        Friend Function Flds() As String()
            Return New String() {Fld_0, Fld_1, Fld_2, Fld_3, Fld_4, Fld_5, Fld_6, Fld_7, Fld_8, Fld_9}
        End Function
    End Structure

    ''' <summary>
    ''' Shows the rows PI_DataLst in a modal list over PI_Owner, titled "PI_Title 参照", the
    ''' first row selected. Double click, Enter or OK picks a row; Esc or the cancel button
    ''' closes without a pick. Returns 0 with the picked row's index in PO_SelIdx, 15 when
    ''' nothing was picked (or there are no rows), -255 on error (shown here).
    ''' </summary>
    Public Function ShowSansyo(ByVal PI_Owner As IWin32Window, ByVal PI_Title As String, ByVal PI_ColStyles As gtypFK05ColStyles,
                               ByVal PI_DataLst As List(Of gtypFK05Data), ByRef PO_SelIdx As Integer) As Integer
        Try
            ' An empty or missing list returns 15 before any window is built, and PO_SelIdx keeps
            ' whatever the caller had in it.
            If PI_DataLst Is Nothing OrElse PI_DataLst.Count = 0 Then Return 15
            ' Using disposes the form and every control on each way out, including the Returns
            ' inside the block.
            Using frm As New Form, grd As New DataGridView, pnl As New FlowLayoutPanel, btnOk As New Button, btnCancel As New Button
                frm.Text = PI_Title & " 参照"
                frm.StartPosition = FormStartPosition.CenterParent
                frm.ShowInTaskbar = False
                frm.MinimizeBox = False
                frm.MaximizeBox = False
                frm.KeyPreview = True

                With grd
                    .Dock = DockStyle.Fill
                    .ReadOnly = True
                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False
                    .AllowUserToResizeRows = False
                    .MultiSelect = False
                    ' With full-row selection and no multi-select, CurrentRow is the single row
                    ' the user picked.
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .RowHeadersVisible = False
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                End With
                Dim udtCols() As gtypFK05ColStyle = PI_ColStyles.Cols()
                Dim intWidth As Integer = 0
                ' Only shown columns add to the width total: for example, visible widths of 80 and
                ' 120 with eight hidden columns give intWidth 200.
                For c As Integer = 0 To udtCols.Length - 1
                    Dim col As New DataGridViewTextBoxColumn With {
                        .HeaderText = If(udtCols(c).Title, ""),
                        .SortMode = DataGridViewColumnSortMode.NotSortable,
                        .Visible = udtCols(c).Visible AndAlso udtCols(c).Width > 0}
                    If col.Visible Then
                        col.Width = udtCols(c).Width
                        intWidth += udtCols(c).Width
                    End If
                    ' Cell text follows the caller's alignment, while headers are always centred.
                    col.DefaultCellStyle.Alignment = ToAlignment(udtCols(c).HAlign)
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    grd.Columns.Add(col)
                Next
                ' For example, FrozenColCnt 3 freezes grid columns 0 to 2, counting hidden ones,
                ' and 15 freezes all ten.
                For c As Integer = 0 To Math.Min(PI_ColStyles.FrozenColCnt, grd.Columns.Count) - 1
                    grd.Columns(c).Frozen = True
                Next
                For Each udtData As gtypFK05Data In PI_DataLst
                    grd.Rows.Add(udtData.Flds().Cast(Of Object)().ToArray())
                Next

                btnOk.Text = "OK"
                btnOk.DialogResult = DialogResult.OK
                btnCancel.Text = "キャンセル"
                btnCancel.DialogResult = DialogResult.Cancel
                ' Right-to-left flow with Cancel added first puts Cancel at the right edge and OK
                ' just left of it.
                pnl.FlowDirection = FlowDirection.RightToLeft
                pnl.Dock = DockStyle.Bottom
                pnl.Height = btnOk.Height + 12
                pnl.Controls.Add(btnCancel)
                pnl.Controls.Add(btnOk)
                ' In this order the bottom button panel takes its strip first and the grid fills
                ' the remaining space, so the last rows are not hidden behind the buttons.
                frm.Controls.Add(grd)
                frm.Controls.Add(pnl)
                frm.AcceptButton = btnOk
                frm.CancelButton = btnCancel
                ' The width is the visible total plus 24, kept between 320 and 1000: 200 gives 320
                ' and 1200 gives 1000. The height allows one spare row height and is capped at
                ' 560, after which the grid scrolls.
                frm.ClientSize = New Size(Math.Max(320, Math.Min(intWidth + 24, 1000)),
                                          Math.Min(560, grd.ColumnHeadersHeight + grd.RowTemplate.Height * (PI_DataLst.Count + 1) + pnl.Height + 8))
                AddHandler grd.CellDoubleClick, Sub(sender As Object, e As DataGridViewCellEventArgs)
                                                    ' A header double click has RowIndex -1 and is
                                                    ' ignored. Setting DialogResult closes the modal
                                                    ' form.
                                                    If e.RowIndex >= 0 Then frm.DialogResult = DialogResult.OK
                                                End Sub
                AddHandler grd.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                            If e.KeyCode = Keys.Enter Then
                                                ' Marking the key handled stops the grid moving down
                                                ' a row first, so the row where Enter was pressed
                                                ' stays current.
                                                e.Handled = True
                                                frm.DialogResult = DialogResult.OK
                                            End If
                                        End Sub
                grd.Rows(0).Selected = True

                ' Cancel, Esc or closing by the title bar all give 15, as does a grid with no
                ' current row.
                If frm.ShowDialog(PI_Owner) <> DialogResult.OK OrElse grd.CurrentRow Is Nothing Then Return 15
                ' Rows went in in list order and no column can be sorted, so the grid index is the
                ' list index: the third row shown gives 2.
                PO_SelIdx = grd.CurrentRow.Index
                Return 0
            End Using
        Catch ex As Exception
            ' The error is shown here with the module and function name, so the caller only sees
            ' -255.
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "FK05" & vbCrLf & "ShowSansyo", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End Try
    End Function

    Private Function ToAlignment(ByVal PI_HAlign As CellHorizontalAlignment) As DataGridViewContentAlignment
        ' Maps the spread alignment to a vertically centred grid alignment. Every value other than
        ' Center and Right becomes left.
        Select Case PI_HAlign
            Case CellHorizontalAlignment.Center
                Return DataGridViewContentAlignment.MiddleCenter
            Case CellHorizontalAlignment.Right
                Return DataGridViewContentAlignment.MiddleRight
            Case Else
                Return DataGridViewContentAlignment.MiddleLeft
        End Select
    End Function

End Module
