' Handles in-place editing of the spdMaster grid for the product master screen. SetEditor picks
' one shared editor control for the active cell (m_curRow, m_curCol) and copies input limits onto
' it from the matching detail-view control. HideEditor first writes the editor's value back
' through CellUpdateFromEditor, then hides the editor and clears m_curEditor. CellUpdateFromEditor
' compares the editor with the cell, writes any change, flags and colours the row, and appends a
' row when the last row was edited. SetLineBackColor locks and colours a row whose column 2 value
' is true, or unlocks it otherwise. SetEditor must run before the other two, because they act only
' on the editor it leaves in m_curEditor.
Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

    ''' <summary>
    ''' スプレッドのセル選択/押されたキーに応じたエディタコントロールを表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        With spdMaster
            ' ActiveSheet is read before the editability check and assigned back after it, so the
            ' grid ends with the same active sheet it had before the check.
            Dim sav As FarPoint.Win.Spread.SheetView = .ActiveSheet
            Dim flg As Boolean = SpdComm.GetCellState_Editable(sav, m_curRow, m_curCol)
            .ActiveSheet = sav
            ' A cell that fails the editability check leaves m_curEditor as Nothing, so HideEditor
            ' and CellUpdateFromEditor do nothing for that cell.
            If flg = False Then
                m_curEditor = Nothing
                Return
            End If

            Select Case m_curCol
                Case 3 'コード
                    ' The code column can be edited only while column 97 of the row is empty. Any
                    ' text in column 97 blocks the edit, as the inline comment on the Else branch
                    ' marks.
                    If spdMaster.ActiveSheet.Cells(m_curRow, 97).Text = "" Then
                        m_curEditor = txtItiranCd
                    Else        '廃品種
                        m_curEditor = Nothing
                        Return
                    End If

                Case 4      '名称

                    ' txtItiranStr is shared by many text columns (4 to 7, 18, 20 to 24 and 94 to
                    ' 96). Each case that uses it sets MaxLength, ImeMode and Format from its own
                    ' detail-view control. This stops the limits of the previously edited column
                    ' from carrying over.
                    Dim modelEditor As Ctl_GcColorText = txtNm1

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format


                    m_curEditor = txtItiranStr
                    txtItiranKm.Text = ""

                    ' Only the column 4 edit sends its IME reading to txtItiranKm. The box is
                    ' cleared first so a reading from an earlier edit is not put in column 6 on
                    ' write-back.
                    ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm))

                Case 5      '名称

                    Dim modelEditor As Ctl_GcColorText = txtNm2

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format

                    m_curEditor = txtItiranStr

                Case 6      'カナ名称

                    Dim modelEditor As Ctl_GcColorText = Account

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format


                    m_curEditor = txtItiranStr

                Case 7      '略称

                    Dim modelEditor As Ctl_GcColorText = txtRm

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format


                    m_curEditor = txtItiranStr

                Case 9      '原価
                    ' SetItiranCboList fills the shared combo for this row and column. On
                    ' write-back, a combo edit also stores the selected item's Tag in the column
                    ' to the left. For example, editing column 9 puts the display text in column 9
                    ' and the Tag in column 8.
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo

                Case 10     '品番
                    ' The part number is split over columns 10, 12 and 14, each with its own box.
                    ' Opening one box reloads the other two from the row, so all three reflect the
                    ' current row. On a change, write-back puts the edited box's m_Rm into the
                    ' column just right of it (11, 13 or 15).
                    txtItiranHinBnr2.Text = spdMaster.ActiveSheet.Cells(m_curRow, 12).Text
                    txtItiranHinBnr3.Text = spdMaster.ActiveSheet.Cells(m_curRow, 14).Text
                    m_curEditor = txtItiranHinBnr1

                Case 12     '品番
                    txtItiranHinBnr1.Text = spdMaster.ActiveSheet.Cells(m_curRow, 10).Text
                    txtItiranHinBnr3.Text = spdMaster.ActiveSheet.Cells(m_curRow, 14).Text
                    m_curEditor = txtItiranHinBnr2

                Case 14     '品番
                    txtItiranHinBnr1.Text = spdMaster.ActiveSheet.Cells(m_curRow, 10).Text
                    txtItiranHinBnr2.Text = spdMaster.ActiveSheet.Cells(m_curRow, 12).Text
                    m_curEditor = txtItiranHinBnr3

                Case 18     '画像ファイル名

                    Dim modelEditor As Ctl_GcColorText = txtGazoPath

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format


                    m_curEditor = txtItiranStr


                Case 19     'コメント

                    Dim modelEditor As Ctl_GcColorText = txtComment

                    txtItiranMultiLine.MaxLength = modelEditor.MaxLength
                    txtItiranMultiLine.ImeMode = modelEditor.ImeMode

                    m_curEditor = txtItiranMultiLine


                ' Column 16 uses its own combo and skips SetItiranCboList. Its write-back compares
                ' and stores only the text, with no Tag column.
                Case 16
                    m_curEditor = cboItiranTaniNm
                Case 17     '単位

                    Dim modelEditor As Ctl_GcColorNum = txtTaniJur

                    ' txtItiranNum is the shared numeric editor. Every numeric case sets its
                    ' integer digits, decimal digits, maximum and minimum from a detail-view
                    ' control, so limits never leak from one column to another.
                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue


                    m_curEditor = txtItiranNum

                Case 20, 21, 22, 23, 24

                    Dim modelEditor As Ctl_GcColorText = txtHinKbn1

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format

                    m_curEditor = txtItiranStr

                Case 26 '品群1
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 43, 45 '最小発注単位
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo

                Case 46     '在庫数

                    Dim modelEditor As Ctl_GcColorNum = txtHiriSur

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum

                Case 47     'リードタイム

                    Dim modelEditor As Ctl_GcColorNum = txtLeadTime

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum

                Case 30, 33, 35, 37, 39, 41

                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo

                Case 28 'リース期間
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo

                Case 49         '部門・借方科目
                    Dim modelEditor As Ctl_GcColorText = DeptDebitAccount

                    txtItiranBugyoKmk.MaxLength = modelEditor.MaxLength
                    txtItiranBugyoKmk.ImeMode = modelEditor.ImeMode
                    txtItiranBugyoKmk.Format = modelEditor.Format

                    m_curEditor = txtItiranBugyoKmk

                Case 50         '代人・借方科目
                    Dim modelEditor As Ctl_GcColorText = txtDaijinKariKmk

                    txtItiranDaijinKmk.MaxLength = modelEditor.MaxLength
                    txtItiranDaijinKmk.ImeMode = modelEditor.ImeMode
                    txtItiranDaijinKmk.Format = modelEditor.Format

                    m_curEditor = txtItiranDaijinKmk

                Case 51         '本社・借方科目
                    Dim modelEditor As Ctl_GcColorText = YayoiDebitAccount

                    txtItiranYayoiHjo.MaxLength = modelEditor.MaxLength
                    txtItiranYayoiHjo.ImeMode = modelEditor.ImeMode
                    txtItiranYayoiHjo.Format = modelEditor.Format

                    m_curEditor = txtItiranYayoiHjo

                Case 53         '部門・借方補助
                    Dim modelEditor As Ctl_GcColorText = DeptDebitSubsidiary

                    txtItiranBugyoHjo.MaxLength = modelEditor.MaxLength
                    txtItiranBugyoHjo.ImeMode = modelEditor.ImeMode
                    txtItiranBugyoHjo.Format = modelEditor.Format

                    m_curEditor = txtItiranBugyoHjo

                Case 54         '代人・借方補助
                    Dim modelEditor As Ctl_GcColorText = ExecDebitSubsidiary

                    txtItiranDaijinHjo.MaxLength = modelEditor.MaxLength
                    txtItiranDaijinHjo.ImeMode = modelEditor.ImeMode
                    txtItiranDaijinHjo.Format = modelEditor.Format

                    m_curEditor = txtItiranDaijinHjo

                Case 55         '本社・借方補助
                    Dim modelEditor As Ctl_GcColorText = YayoiDebitSubsidiary

                    txtItiranYayoiHjo.MaxLength = modelEditor.MaxLength
                    txtItiranYayoiHjo.ImeMode = modelEditor.ImeMode
                    txtItiranYayoiHjo.Format = modelEditor.Format

                    m_curEditor = txtItiranYayoiHjo

                Case 56         '特殊項目1
                    ' Columns 56 and 58 share txtItiranMstCd and differ only in orgTargetMaster.
                    ' On a change, write-back calls CdCheck and stores the box's m_Rm in the next
                    ' column (57 or 59).
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    m_curEditor = txtItiranMstCd

                Case 58         '特殊項目2
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                    m_curEditor = txtItiranMstCd

                Case 60         '最終入庫日
                    ' The date editor takes no settings from a model control. Its write-back
                    ' reformats the cell with Com06_DayFmt.
                    m_curEditor = txtItiranDate

                Case 61         '取得金額
                    Dim modelEditor As Ctl_GcColorNum = txtSyutokuKin

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum

                Case 62         '耐用年数
                    Dim modelEditor As Ctl_GcColorNum = txtTaiyoNensu

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum

                ' Each of the three ranges takes its limits from one model control for every
                ' column in it: 63 to 75, 76 to 88, then 89 to 91.
                Case 63 To 75       '貸手—角度月ライン台帳

                    Dim modelEditor As Ctl_GcColorNum = txtHgenTnkNuki

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum
                Case 76 To 88       '貸手­—角度月再リース

                    Dim modelEditor As Ctl_GcColorNum = txtHgenTnkNukiRent

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum

                Case 89 To 91       'メッソン按分単価

                    Dim modelEditor As Ctl_GcColorNum = txtMessonTnkNuki

                    txtItiranNum.SetInputFields(modelEditor.orgInputIntKeta, modelEditor.orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = modelEditor.orgMaxValue
                    txtItiranNum.orgMinValue = modelEditor.orgMinValue

                    m_curEditor = txtItiranNum
                Case 94     '備考１

                    Dim modelEditor As Ctl_GcColorText = txtBikou

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format

                    m_curEditor = txtItiranStr

                Case 95     '備考２

                    Dim modelEditor As Ctl_GcColorText = txtBikou2

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format

                    m_curEditor = txtItiranStr

                Case 96     '備考３

                    Dim modelEditor As Ctl_GcColorText = txtBikou3

                    txtItiranStr.MaxLength = modelEditor.MaxLength
                    txtItiranStr.ImeMode = modelEditor.ImeMode
                    txtItiranStr.Format = modelEditor.Format

                    m_curEditor = txtItiranStr
                Case 93         'メッソン対象

                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 48, 52 '不採用

                Case Else
                    m_curEditor = Nothing
            End Select

        End With
    End Sub

    ''' <summary>
    ''' スプレッドのセル選択/押されたキーに応じたエディタコントロールを隠す
    ''' </summary>
    ''' <param name="PI_SpdFocus"></param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Errors are turned into a message in wMsg and shown once by the Finally block. They are
        ' not rethrown, so a failure before the last step leaves m_curEditor set.
        Dim wMsg As String = ""

        Try
            ' With no editor open there is nothing to write back or hide.
            If m_curEditor Is Nothing Then
                Return
            End If

            ' The write-back must run while the editor still holds its value, before it is hidden
            ' and m_curEditor is cleared.
            Call CellUpdateFromEditor()         '変更していたら行の書式を変更してセルに入力値を設定
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()

            If PI_SpdFocus = True Then Me.ActiveControl = Me.spdMaster
            ' Clearing m_curEditor makes later calls to this method and to CellUpdateFromEditor
            ' return at once, until SetEditor chooses a new editor.
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this type and
            ' method under the exception text.
            Dim wFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & wFrame.GetMethod().ReflectedType.ToString & vbNewLine & wFrame.GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディタの最新値をスプレッドセルに格納
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        Dim wMsg As String = ""
        ' wChgFlg becomes True only when a branch finds the cell differs from the editor. It gates
        ' the flag, colour, new-row and mode steps at the end.
        Dim wChgFlg As Boolean = False
        Try

            If m_curEditor Is Nothing Then
                Return
            End If

            '20090910 スペースの挙動が２箇所（ネームエディトとtxtItiranStr)に存在して（ネームエディトおよびtxtItiranStrにフォーカスが行った状態で一覧にフォーカスが行くと前者と後者でスペースの値の挙動が異なてしまいいうため）
            '（変換前のスペース数と変換後のスペース数が異なる）一覧にフォーカスを行ってもスペースが表示されない事象が発生する為
            '最後にペイントメソッドで作成した課目略称と変換前の課目略称で比較し課目略称が格納されていない場合、課目略称のスペースを消滅させるというロジックになっていたため
            'スプレッドの内容が元に戻ってしまう現象が発生する。一度一覧にフォーカスを行い再度ネームエデットにカーソルを持っていくとスプレッドの内容が一覧のものにもどる。の状態を作る為
            Me.ActiveControl = txtRm
            Me.ActiveControl = m_curEditor
            '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            With Me.spdMaster.ActiveSheet

                ' Select Case True runs the first branch whose TypeOf test matches. Combos,
                ' numbers and dates each get their own comparison, and all other editors,
                ' including the code boxes, fall to Case Else.
                Select Case True
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox

                        Dim wCbo As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)

                        If m_curCol = 16 Then
                            If .Cells(m_curRow, m_curCol).Text <> Trim(wCbo.Text) Then
                                wChgFlg = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        Else
                            ' The change test uses the Tag stored in the column to the left, not
                            ' the display text. If no item is selected, reading SelectedItem.Tag
                            ' raises an exception, which the Catch below reports.
                            If .Cells(m_curRow, m_curCol - 1).Text <> CStr(wCbo.SelectedItem.Tag) Then
                                wChgFlg = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_curCol - 1).Text = CStr(wCbo.SelectedItem.Tag)
                            End If
                        End If
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber

                        ' Commas are stripped from the cell before comparing, so a cell showing
                        ' 1,200 and an editor holding 1200 count as unchanged.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                            wChgFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If

                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime

                        ' The cell is first rewritten without slashes so it compares digit for
                        ' digit with the editor text. Both outcomes run the value through
                        ' Com06_DayFmt, so the cell always ends formatted, but only a real
                        ' difference sets wChgFlg.
                        .Cells(m_curRow, m_curCol).Text = Replace(.Cells(m_curRow, m_curCol).Text.Trim, "/", "")
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            wChgFlg = True
                            .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                        Else
                            .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(.Cells(m_curRow, m_curCol).Text)
                        End If

                    Case Else

                        ' CdCheck runs before the comparison. The m_Rm written to the next column
                        ' further down comes from this same box.
                        If m_curEditor.Name = "txtItiranMstCd" Then
                            txtItiranMstCd.CdCheck()
                        End If

                        ' Text editors compare trimmed values, so a change in leading or trailing
                        ' spaces alone is not written back.
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            wChgFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                            ' When the name cell changes and the abbreviation cell is empty, the
                            ' new name fills both txtRm and the abbreviation cell. An existing
                            ' abbreviation is never overwritten here.
                            If m_curCol = m_nmCol Then
                                If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                    txtRm.Text = Trim(m_curEditor.Text)
                                    .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                                End If
                                ' The IME reading collected in txtItiranKm while column 4 was
                                ' edited replaces the kana in column 6, as the detail view's name
                                ' box does. With no reading (nothing typed through the IME),
                                ' column 6 keeps its kana. This runs only when the name cell
                                ' actually changed.
                                If txtItiranKm.Text = "" Then txtItiranKm.Text = .Cells(m_curRow, 6).Text
                                .Cells(m_curRow, 6).Text = txtItiranKm.Text
                            End If

                            ' Part-number and code boxes carry a second value in m_Rm. It goes
                            ' into the cell right of the edited one, and only when the main cell
                            ' changed.
                            Select Case m_curEditor.Name
                                Case "txtItiranHinBnr1"
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranHinBnr1.m_Rm
                                Case "txtItiranHinBnr2"
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranHinBnr2.m_Rm
                                Case "txtItiranHinBnr3"
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranHinBnr3.m_Rm
                                Case "txtItiranMstCd"
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                            End Select
                        End If
                End Select


                If wChgFlg = True Then
                    ' Column m_chgCol holds "1" for rows edited in the grid, and the row header
                    ' takes the changed-row colour.
                    .Cells(m_curRow, m_chgCol).Value = "1"      '変更フラグを立てる

                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
                    ' RowCount - 1 is the last row index. With 10 rows, an edit to row 9 calls
                    ' SpdAddRow, so a blank row always follows the last edited one.
                    If m_curRow = .RowCount - 1 Then    '最終行の場合、新しい行追加
                        SpdAddRow()
                    End If

                    ' Only the code and the two name columns (3, 4, 5) refresh the current name
                    ' through SetCurrentName.
                    If m_curCol = 3 Or m_curCol = 4 Or m_curCol = 5 Then
                        SetCurrentName(m_curRow)
                    End If


                    ' The screen mode switches to ItiranChanged only after a real change, so just
                    ' opening and closing an editor leaves the mode as it was.
                    SubChangeMode(MyMode.ItiranChanged)
                End If
            End With
        Catch ex As Exception
            Dim wFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & wFrame.GetMethod().ReflectedType.ToString & vbNewLine & wFrame.GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッド１行の背景色設定
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        Dim wMsg As String = ""

        Try
            With Me.spdMaster.ActiveSheet

                ' The column 2 cell value is read as a Boolean, and an empty value converts to
                ' False. True locks and colours every cell from column 3 to the last column.
                If .Cells(PI_Row, 2).Value Then
                    ' UnEditable_Skip is applied over the whole range from column 3 to ColumnCount
                    ' - 1, the same range that gets the row colour on the next line.
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 3, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 3, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    'ラインをアクティブにする
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    ' A negative result from SetSpdCellLock returns early. Finally still runs on
                    ' that Return, so whatever text wMsg holds by then is shown.
                    If SetSpdCellLock(PI_Row, PI_Row, wMsg) < 0 Then Return     '廃品種チェックが無いのであればCol.IDからDELフラグまでのセルをアンロック
                End If
            End With

        Catch ex As Exception
            Dim wFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & wFrame.GetMethod().ReflectedType.ToString & vbNewLine & wFrame.GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
