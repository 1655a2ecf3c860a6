Option Explicit On

Imports MiteRio.FK01
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "メンバー定数宣言"

#End Region
#Region "メンバー変数定義"
    'カレントセル情報
    'カレントエディター
#End Region

#Region "エディターを設定します"
    Private Sub SetEditor()
        Dim WW_CellEditable As Boolean
        Dim WW_ColIndex As Integer

        '-------------------------------------------------------------------------------
        '　セルがEditable
        '-------------------------------------------------------------------------------
        WW_CellEditable = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' Non-editable cells and unlisted columns leave m_curEditor as Nothing. HideEditor and
        ' CellUpdateFromEditor then do nothing.
        If WW_CellEditable Then
            WW_ColIndex = m_curCol
            Select Case WW_ColIndex
                Case 2
                    ' The code column gets an editor only when column 92 is empty. Otherwise
                    ' m_curEditor stays Nothing and no editor is shown for the cell.
                    If spdMaster.ActiveSheet.Cells(m_curRow, 92).Text = "" Then
                        m_curEditor = txtItiranCd
                    Else
                        m_curEditor = Nothing
                    End If
                Case 3
                    With txtNm1
                        ' Text columns share txtItiranStr and take the length, IME mode and format
                        ' of the matching single-record field. These must be reset for every
                        ' column, because the previous column's settings stay on the shared
                        ' editor.
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                    txtItiranKm.Text = ""
                    ' Reading output is appended, so txtItiranKm is cleared first. Otherwise the
                    ' reading from an earlier edit would be carried into this one. For column 3,
                    ' CellUpdateFromEditor adds this reading onto column 7.
                    ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))
                Case 4
                    With txtNm2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                    txtItiranKm.Text = ""
                    ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))
                Case 5
                    m_curEditor = cboItiranKeisyoNm
                Case 6
                    With txtRm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 7
                    With txtKm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 8
                    With txtPostNo
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 9
                    With txtAdr1
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 10
                    With txtAdr2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 11
                    With txtTelno
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 12
                    With txtFaxno
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 13
                    With txtMail
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 14
                    With txtUrl
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 15
                    With txtBikou
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 16
                    With txtBikou2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 17
                    With txtBikou3
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 18, 19, 20, 21, 22
                    With txtSirskKbn1
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 24 '取引区分
                    ' The list is rebuilt for this row and column before the combo is shown,
                    ' because one combo serves many columns.
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 25
                    ' orgTargetMaster selects which master the shared code box checks against. It
                    ' must be set before the box is shown for each column.
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 27
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 31
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 35
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 37
                    'スタイルコンボ
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 30, 44, 46, 48, 50, 52, 55, 58, 60, 81, 86, 89
                    'スタイルコンボ
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 53
                    With txtTkaKakeRate
                        ' Numeric columns share txtItiranNum and take their digit counts and
                        ' min/max from the matching single-record field.
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case 56
                    With txtTkaKakeRateRent
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case 61
                    With txtTegataSite
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case 62
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 64 '特殊仕入先
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    ' Only column 64 opens the code box with m_SeqSansyoGamen set to True. All
                    ' other code columns set it to False, so it must be reset each time.
                    txtItiranMstCd.m_SeqSansyoGamen = True
                    m_curEditor = txtItiranMstCd
                Case 66
                    m_curEditor = txtItiranYayoiHjo
                Case 67
                    m_curEditor = txtItiranDaijinHjo
                Case 68
                    m_curEditor = txtItiranBugyoTorisk
                    ' IME input is disabled on this editor every time column 68 is entered.
                    txtItiranBugyoTorisk.ImeMode = Windows.Forms.ImeMode.Disable
                Case 34, 70, 72, 84
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 73
                    With txtFbBankCd
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 74
                    With txtFbBankNm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 75
                    With txtFbBankkn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 76
                    With txtFbSitenCd
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 77
                    With txtFbSitenNm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 78
                    With txtFbSitenKn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 79
                    With txtFbKozaNo
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 82
                    With txtFbKozaKn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 87
                    With txtFbTesuryo
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case Else
                    'その他の場合
                    m_curEditor = Nothing
            End Select
        Else
            m_curEditor = Nothing
        End If
    End Sub
#End Region

#Region "エディターを隠します"
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim WW_ErrMSG As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' The edit is written back before hiding, otherwise the typed value would be lost.
            CellUpdateFromEditor()

            ' Focus moves to the grid before Hide, so the editor is not hidden while it has focus.
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If
            ' Clearing the editor makes a repeated call exit at the Nothing check.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            ' Frame 0 of a new StackTrace is this method, so the message names where the error was
            ' caught.
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "エディターの更新をSPREADに反映します"
    Private Sub CellUpdateFromEditor()
        Dim WW_ErrMSG As String = ""
        Dim WW_Update As Boolean = False
        Dim WW_Combo As GcComboBox
        Dim WW_Cnt As Integer

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'フォーカスを設定してLostFocusイベントを発生させる
            Me.ActiveControl = txtPostNo
            ' Focus moves to txtPostNo and back so the editor loses focus and runs its LostFocus
            ' handling before its Text is read. txtPostNo must stay a focusable control that is
            ' not one of the grid editors.
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                'コンボボックスの場合
                If TypeOf m_curEditor Is GcComboBox Then
                    WW_Combo = CType(m_curEditor, GcComboBox)

                    ' Column 37 is never written from the combo here. It changes only when column
                    ' 35 changes, through CreateSimeTypeString.
                    If m_curCol <> 37 Then
                        If m_curCol = 5 Then
                            '経称の場合
                            If .Cells(m_curRow, m_curCol).Text <> Trim(WW_Combo.Text) Then
                                WW_Update = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        Else
                            ' For list combos, the cell at m_curCol - 1 holds the code taken from
                            ' the selected item's Tag and m_curCol holds the shown text. A change
                            ' is detected on the code, not the text. With no item selected,
                            ' SelectedItem is Nothing and the resulting exception is reported
                            ' through the message box.
                            If .Cells(m_curRow, m_curCol - 1).Text <> CStr(WW_Combo.SelectedItem.Tag) Then
                                WW_Update = True

                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_curCol - 1).Text = CStr(WW_Combo.SelectedItem.Tag)
                            End If
                        End If
                    End If
                Else
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        '***このプログラム独自の条件
                        '初期行の場合、更新を行わない(CellValueChangedイベント内で更新)
                        If Not (m_curCol = 35 And .Cells(m_curRow, 92).Text = "" And .Cells(m_curRow, 2).Text = m_curEditor.Text) Then
                            'MSG410コードの値が見つからない場合、退避した名称で名称を上書きする
                            txtItiranMstCd.CdCheck()

                            ' For master code columns other than 35, the looked-up name goes into
                            ' the next column. Column 62 takes m_Nm1 and the rest take m_Rm, so
                            ' that column pairing must be kept.
                            If m_curCol <> 35 Then
                                If m_curCol = 62 Then
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Nm1
                                Else
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                                End If
                            End If
                        End If
                    End If

                    ' The comparison is on trimmed text, so padded values do not count as changed.
                    ' For example, "12" is stored as "  12" by PadLeft(4), and trims back to "12",
                    ' which equals the editor text. PadLeft leaves strings of 4 or more characters
                    ' unchanged.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        WW_Update = True
                        If m_curEditor Is txtItiranYayoiHjo Then
                            ' The Yayoi sub-code is stored exactly as typed, keeping spaces. Other
                            ' plain editors store trimmed text.
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        ElseIf m_curEditor Is txtItiranBugyoHjo Then
                            .Cells(m_curRow, m_curCol).Text = (m_curEditor.Text).PadLeft(4)
                        ElseIf m_curEditor Is txtItiranDaijinHjo Then
                            .Cells(m_curRow, m_curCol).Text = (m_curEditor.Text).PadLeft(4)
                        Else
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    End If
                End If


                If WW_Update Then
                    ' "1" in m_chgCol marks the row for saving, and the row header colour shows
                    ' the change.
                    .Cells(m_curRow, m_chgCol).Value = "1"           '更新フラグ
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    '関連項目の変更のある項目を判定する
                    Select Case m_curCol
                        Case 2
                            '------------------------------------------------------------------
                            '　他画面参照データの場合、外部マスタは参照専用のため、更新時
                            '------------------------------------------------------------------
                            If CType(.Cells(m_curRow, 33).Value, Integer) = 1 Then
                                .Cells(m_curRow, 35).Text = m_curEditor.Text
                            End If
                        Case 3
                            ' Copies the name into the m_rmCol column only when the name is
                            ' non-blank and that column is still blank, so an entered value is
                            ' never overwritten.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The new reading is appended to the existing column 7 text rather
                            ' than replacing it. For example, "AB" plus a reading of "C" gives
                            ' "ABC".
                            txtItiranKm.Text = .Cells(m_curRow, 7).Text + txtItiranKm.Text
                            .Cells(m_curRow, 7).Text = txtItiranKm.Text
                            ' Column 66 is defaulted from the name only while column 92 is empty.
                            ' This is the same test that decides whether column 2 gets an editor.
                            If .Cells(m_curRow, 92).Text = "" Then
                                txtYayoiHjo.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, 66).Text = txtYayoiHjo.Text
                            End If
                        Case 34
                            '　親入力制御
                            WW_Cnt = SetSpdCellLock_SihskIzon(m_curRow, m_curRow, WW_ErrMSG)
                            ' A negative count ends the update here. The update flag and row
                            ' colour are already set, but the row add, name lookup and mode change
                            ' are skipped. Any message the callee set in WW_ErrMSG is shown in
                            ' Finally.
                            If WW_Cnt < 0 Then
                                Exit Sub
                            End If

                            ' When column 33 is 0, the parent code, the special-supplier columns
                            ' and all bank columns are cleared, and column 87 is set to 0.
                            ' Otherwise the row becomes its own parent, with column 35 copied from
                            ' column 2. An empty column 33 converts to 0.
                            If CType(.Cells(m_curRow, 33).Value, Integer) = 0 Then
                                'Clear
                                spdMaster.ActiveSheet.Cells(m_curRow, 35).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 64).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 65).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 73).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 74).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 75).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 76).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 77).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 78).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 79).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 82).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Value = 0
                            Else
                                '親が指定された場合、親を設定する
                                spdMaster.ActiveSheet.Cells(m_curRow, 35).Text = spdMaster.ActiveSheet.Cells(m_curRow, 2).Text
                            End If
                        Case 35
                            ' A blank parent code skips the lookup, leaving dependent fields and
                            ' column 37 as they were.
                            If .Cells(m_curRow, 35).Text <> "" Then
                                WW_Cnt = ReadOyaIzonKoumoku(.Cells(m_curRow, 35).Text, m_curRow, WW_ErrMSG)
                                If WW_Cnt < 0 Then
                                    Exit Sub
                                End If

                                '表示形態の選択
                                .Cells(m_curRow, 37).Text = CreateSimeTypeString(m_curRow)
                            End If
                        Case 60
                            '　請求書入力制御
                            WW_Cnt = SetSpdCellLock_ByLine_Tesu(m_curRow, m_curRow, WW_ErrMSG)
                            If WW_Cnt < 0 Then
                                Exit Sub
                            End If

                            ' Turning the column 59 option to 0 clears the bank fields and resets
                            ' column 87. This runs after SetSpdCellLock_ByLine_Tesu has relocked
                            ' the row.
                            If CType(.Cells(m_curRow, 59).Value, Integer) = 0 Then
                                'Clear
                                spdMaster.ActiveSheet.Cells(m_curRow, 73).Text = "" 'FB銀行コード
                                spdMaster.ActiveSheet.Cells(m_curRow, 74).Text = "" 'FB銀行名
                                spdMaster.ActiveSheet.Cells(m_curRow, 75).Text = "" 'FB銀行カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 76).Text = "" 'FB支店コード
                                spdMaster.ActiveSheet.Cells(m_curRow, 77).Text = "" 'FB支店名
                                spdMaster.ActiveSheet.Cells(m_curRow, 78).Text = "" 'FB支店カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 79).Text = "" 'FB口座番号
                                spdMaster.ActiveSheet.Cells(m_curRow, 82).Text = "" 'FB口座カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Value = 0 'FB請求還元率
                            End If
                        Case 86
                            '　FB請求書入力制御
                            WW_Cnt = SetSpdCellLock_ByLine_FBTesu(m_curRow, m_curRow, WW_ErrMSG)
                            If WW_Cnt < 0 Then
                                Exit Sub
                            End If

                            ' Turning the column 85 option to 0 only resets column 87. The bank
                            ' fields are kept.
                            If CType(.Cells(m_curRow, 85).Value, Integer) = 0 Then
                                'Clear
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Value = 0 'FB請求還元率
                            End If
                    End Select

                    ' Editing the last row appends a new one, so a spare row stays after the last
                    ' edited row.
                    If m_curRow = .RowCount - 1 Then
                        Call SpdAddRow()
                    End If

                    '名称引き当て
                    If m_curCol = 2 Or m_curCol = 3 Or m_curCol = 4 Then
                        Call SetCurrentName(m_curRow)
                    End If

                    'テーブルへ反映する為に、更新された時だけタイマーを起動
                    Call SubChangeMode(MyMode.ItiranChanged)

                End If
            End With
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "スプレッド行背景色変更"
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        Dim WW_ErrMSG As String = ""
        Dim WW_RetCnt As Integer
        Dim WW_LockKoumoku As New List(Of Point)

        Dim WW_Sheet1 As SheetView
        Try
            WW_Sheet1 = spdMaster.ActiveSheet

            '削除された行の場合
            If CBool(WW_Sheet1.Cells(PI_Row, 1).Value) Then

                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, WW_Sheet1.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                WW_Sheet1.Cells(PI_Row, 2, PI_Row, WW_Sheet1.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                WW_Sheet1.RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
            Else
                ' Rows that are not deleted get their normal per-column lock state. A negative
                ' count stops here, and the callee's message is shown in Finally.
                WW_RetCnt = SetSpdCellLock(PI_Row, PI_Row, WW_ErrMSG)
                If WW_RetCnt < 0 Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

End Class
