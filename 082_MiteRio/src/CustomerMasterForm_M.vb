' Edits the customer master list in spdMaster directly in the grid, and colours rows by the flag
' in column 1. SetEditor picks one of a few shared editor controls for the cell at
' m_curRow/m_curCol. It copies length, IME, format or range settings onto that editor from the
' matching detail-view control. HideEditor then writes the value back through CellUpdateFromEditor
' and clears m_curEditor. CellUpdateFromEditor compares editor text with the cell; only on a real
' change does it mark the row in m_chgCol, fill dependent columns, possibly add a row and switch
' the form to MyMode.ItiranChanged. SetEditor has to run first, because the other two do nothing
' while m_curEditor is Nothing.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

#Region "メンバー変数"
#End Region

#Region "コントロール非表示関数"
    '********************************************************************************
    '処理概要：エディタの位置設定処理
    '関 数 名：SetEditor()
    '引    数：無し
    '戻 り 値：なし
    '処理説明：マスタ一覧のカレントセルに移動したとき、
    '　　　　　エディタをそのセルに配置する
    '********************************************************************************
    Private Sub SetEditor()

        Dim wkSheet As FarPoint.Win.Spread.SheetView
        Dim res As Boolean

        ' GetCellState_Editable decides whether the current cell can be edited, and the same sheet
        ' object is set back as ActiveSheet after the check.
        With spdMaster
            wkSheet = .ActiveSheet
            res = GetCellState_Editable(wkSheet, m_curRow, m_curCol)
            .ActiveSheet = wkSheet
        End With

        ' A cell that fails the check gets no editor, so a later HideEditor or
        ' CellUpdateFromEditor returns at once and leaves the cell untouched.
        If res = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Most text columns share txtItiranStr, and several cases below (65, 69, 70, 72, 75, 76)
        ' narrow AllowSpace from their detail box. Resetting it here stops that restriction from
        ' carrying over to the next column edited with the same control.
        txtItiranStr.AllowSpace = AllowSpace.Both

        Select Case m_curCol 'カレント列位置

            ' Column 2 is editable through txtItiranCd only while column 107 of the row is empty;
            ' otherwise no editor is shown.
            Case 2
                '一覧区分
                If spdMaster.ActiveSheet.Cells(m_curRow, 107).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            ' Each text column reuses txtItiranStr and copies MaxLength, ImeMode and Format from
            ' the detail-view control for the same field, so grid entry follows the same limits as
            ' the detail form.
            Case 3
                '金額表示名１
                With txtNm1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                ' txtItiranKm is emptied so that, in Append mode, it collects only the reading
                ' typed during this edit. For column 3, CellUpdateFromEditor puts it in column 7.
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New ReadingStringOutput(txtItiranKm, ReadingStringOutputMode.Append))
            Case 4
                '金額表示名２
                With txtNm2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New ReadingStringOutput(txtItiranKm, ReadingStringOutputMode.Append))
            ' Column 5 uses cboItiranKeisyoNm without copying any settings; CellUpdateFromEditor
            ' stores its trimmed display text rather than an item tag.
            Case 5
                '部門表示項目
                m_curEditor = cboItiranKeisyoNm


            Case 6
                '略称
                With txtRm
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 7
                'カナ
                With KanaNameBox
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 8
                '郵便番号
                With txtPostNo
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 9
                '住所１
                With txtAdr1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 10
                '住所２
                With txtAdr2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 11
                '電話
                With txtTelno
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 12
                'FAX
                With FaxNumberBox
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 13
                'Email
                With txtMail
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 14
                'URL
                With txtUrl
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 15
                '備考1
                With txtBikou
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 16
                '備考2
                With txtBikou2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 17
                '備考3
                With txtBikou3
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            ' All five columns 98 to 102 take their limits from txtTokskKbn1.
            Case 98, 99, 100, 101, 102
                '摘要コード1 - 5
                With txtTokskKbn1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr

            ' SetItiranCboList rebuilds the list of cboItiranCombo for this row and column before
            ' it becomes the editor, because the same combo serves several coded columns.
            Case 19
                '処理区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            ' txtItiranMstCd is shared by several code columns. orgTargetMaster selects the master
            ' type it works against. m_SeqSansyoGamen is set in every case that uses this control,
            ' because only column 60 sets it to True and the value would otherwise stay on the
            ' control.
            Case 96
                '得意先請求部門コード:請求先コード
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case 20
                '担当者コード
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case 94
                '回収地区
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case 24
                '請求先コード
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            ' Column 25 copies ImeMode and MaxLength from cboNyukinGrpKbn; like column 5, its
            ' trimmed text is stored directly instead of a tag.
            Case 25
                '入金グループ区分
                cboItiranNyukinGrpKbn.ImeMode = cboNyukinGrpKbn.ImeMode
                cboItiranNyukinGrpKbn.MaxLength = cboNyukinGrpKbn.MaxLength
                m_curEditor = cboItiranNyukinGrpKbn
            ' Column 27 gets a combo list, but CellUpdateFromEditor writes nothing back for it.
            ' Its text is set from CreateSimeTypeString after column 24 changes.
            Case 27
                '締区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 39, 41
                '日付 : 回収日１,回収日２
                m_curEditor = txtItiranDate
            ' Numeric columns reuse txtItiranNum. SetInputFields takes the integer and decimal
            ' digit counts of the detail box, and orgMaxValue/orgMinValue are copied with them so
            ' the grid accepts the same range.
            Case 40
                '累積残高有
                With txtYsn_t_gak
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            Case 42
                '売上残高有
                With txtYsn_r_gak
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            ' These combo columns keep a code in the column to their left. For example, column 44
            ' writes the selected item's Tag into column 43 (see CellUpdateFromEditor).
            Case 44, 46, 48, 50, 52, 54, 56, 83, 86, 89
                '手数料有 :摘要有 :回収入力動作1 :手形期間有 :入金率選択  : 現金割引 : 手形割引
                '請求額更新方法 : 端数処理区分 : 消費税計算方式
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 84
                '掛売上掛率
                With txtTkaKakeRate
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            Case 87
                '掛売上掛率(リロケ)
                With txtTkaKakeRateRent
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            Case 90
                '運賃区分
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Unsou
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case 92
                '送付先区分
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Soufu
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case 57
                '手形サイト
                With txtTegataSite
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            Case 58
                '振込先口座
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case 60
                '仕入先コード
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                    .m_SeqSansyoGamen = True
                End With
                m_curEditor = txtItiranMstCd
            Case 77, 78, 79, 80, 81
                '業態１-5
                With txtGotantou1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            ' Column 65 also copies AllowSpace, overriding the Both value set before the Select.
            Case 65
                '依頼人名
                With txtIraininNm
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 68
                '自動結果入力区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 69
                '自動結果入力銀行コード
                With txtJidoBankCd
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 70
                '自動結果入力銀行名
                With txtJidoBankNm
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 71
                '自動結果入力支店コード
                With txtJidoSitenCd
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            ' Unlike the bank fields around it, column 71 does not copy AllowSpace and keeps the
            ' Both value set at the top.
            Case 72
                '自動結果入力支店名
                With txtJidoSitenNm
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 74
                '自動結果入力摘要
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 75
                '自動結果入力口座番号
                With txtJidoKozaNo
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 76
                '自動結果入力名義人
                With txtJidoMeigi
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            ' Columns 62, 64 and 63 each have their own editor, with no settings copied. Text from
            ' txtItiranYayoiHjo (column 62) is later stored without trimming.
            Case 62
                '請求書出力表示名
                m_curEditor = txtItiranYayoiHjo
            Case 64
                '管掌部所
                m_curEditor = txtItiranDaijinHjo
            Case 63
                '担当部署
                m_curEditor = txtItiranBugyoTorisk
            ' Columns 23 and 104 share the generic combo. For column 23 the Tag lands in column
            ' 22, which CellUpdateFromEditor then tests to clear or fill columns 24, 60 and 61.
            Case 23, 104
                'コンボ共通
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            ' Column 66 assigns nothing, so m_curEditor keeps whatever value it had when SetEditor
            ' was entered.
            Case 66
                '雛型ファイル
            Case Else
                m_curEditor = Nothing
        End Select

    End Sub

    '********************************************************************************
    '処理概要：エディタの非表示処理
    '関 数 名：HideEditor()
    '引    数：なし
    '戻 り 値：なし
    '処理説明：エディタの非表示処理
    '********************************************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim wkErrMsg As String = ""

        Try
            ' With no active editor there is nothing to write back or hide.
            If m_curEditor Is Nothing Then Exit Try

            ' The value is copied to the cell before the editor is hidden, while the editor still
            ' holds the typed text.
            Call CellUpdateFromEditor()

            ' Focus moves to the grid before Hide, so the editor is no longer the active control
            ' when it is hidden.
            Me.ActiveControl = spdMaster

            m_curEditor.Hide()

            ' When PI_SpdFocus is False only this second assignment is skipped; the grid has
            ' already received focus above.
            If PI_SpdFocus Then
                Me.ActiveControl = spdMaster
            End If

            ' Clearing m_curEditor turns a repeated call into a no-op until SetEditor assigns a
            ' new editor.
            m_curEditor = Nothing

        Catch ex As Exception
            ' The error text is the exception message plus the type and name of the method in
            ' frame 0 of a stack trace taken here, which is HideEditor itself. m_curEditor stays
            ' set when this path is taken.
            Dim st As New StackTrace
            Dim sf As StackFrame

            sf = st.GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & _
                        vbCrLf & sf.GetMethod.Name
        Finally
            ' The message box appears only when the Catch block filled wkErrMsg.
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '********************************************************************************
    '処理概要：エディタ変更時セル更新処理
    '関 数 名：CellUpdateFromEditor()
    '引    数：なし
    '戻 り 値：なし
    '処理説明：エディタの入力値をセルに設定し、必要に応じて色戻し
    '********************************************************************************
    Private Sub CellUpdateFromEditor()
        ' wkErrMsg also receives messages from SetSpdCellLock_ByLine and ReadOyaIzonKoumoku below.
        ' Any non-empty value is shown in Finally, even after an Exit Sub inside the Try.
        Dim wkErrMsg As String = ""
        ' wkResult becomes True only when cell content actually changes. It gates the change mark,
        ' every column-specific follow-up, the row add and the mode switch.
        Dim wkResult As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Try
            ' Focus passes through txtPostNo and back to the editor, so the editor goes through a
            ' leave and re-enter before its text is read.
            Me.ActiveControl = txtPostNo
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                Select Case True

                    Case TypeOf m_curEditor Is GcComboBox
                        Dim wkCombo As GcComboBox = DirectCast(m_curEditor, GcComboBox)
                        ' Column 27's combo writes nothing back here.
                        If m_curCol <> 27 Then
                            ' Columns 5 and 25 compare and store the trimmed display text itself.
                            If m_curCol = 5 OrElse m_curCol = 25 Then
                                If .Cells(m_curRow, m_curCol).Text <> Trim(wkCombo.Text) Then
                                    wkResult = True
                                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                End If
                            Else
                                ' Other combo columns compare the selected item's Tag with the
                                ' cell one column to the left. On a difference, the Tag goes to
                                ' m_curCol - 1 and the trimmed text to m_curCol; for example,
                                ' column 68 puts its Tag into column 67.
                                If .Cells(m_curRow, m_curCol - 1).Text <> CStr(wkCombo.SelectedItem.Tag) Then
                                    wkResult = True
                                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                    .Cells(m_curRow, m_curCol - 1).Text = CStr(wkCombo.SelectedItem.Tag)
                                End If
                            End If
                        End If

                    Case TypeOf m_curEditor Is GcDateTime
                        ' Dates are compared with slashes removed from the cell text, and the new
                        ' value is written back formatted by Com06_DayFmt.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                            wkResult = True
                            .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                        End If
                    Case TypeOf m_curEditor Is GcNumber
                        ' Numbers are compared with thousands separators removed: a cell showing
                        ' 1,200 and editor text 1200 count as unchanged, so wkResult stays False.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                            wkResult = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    Case Else
                        ' CdCheck is skipped only when column 24 is being edited, column 107 is
                        ' empty and the code equals the row's column 2. Otherwise it runs even
                        ' when the code itself has not changed.
                        If m_curEditor Is txtItiranMstCd Then
                            If Not (m_curCol = 24 And .Cells(m_curRow, 107).Text = "" _
                                    And .Cells(m_curRow, 2).Text = m_curEditor.Text) Then

                                Call txtItiranMstCd.CdCheck()
                                ' The looked-up name goes into the column right after the code,
                                ' before the change test below, so it is refreshed even if the
                                ' code is unchanged. Column 58 takes m_Nm1, other columns take
                                ' m_Rm; for example, column 20 writes into column 21. Column 24's
                                ' name is not written here.
                                If m_curCol <> 24 Then
                                    '請求先コードの名称は別途セット
                                    If m_curCol = 58 Then
                                        .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Nm1
                                    Else
                                        .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                                    End If
                                End If
                            End If
                        End If
                        ' Plain text is compared trimmed on both sides. Only txtItiranYayoiHjo
                        ' keeps its leading and trailing spaces when stored.
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            wkResult = True
                            If m_curEditor Is txtItiranYayoiHjo Then
                                .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                            Else
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        End If
                End Select

                ' On a real change the row gets "1" in m_chgCol and a gcolorChangeRow header,
                ' before any column-specific follow-up runs.
                If wkResult Then
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    Select Case m_curCol
                        Case 2
                            ' A change in column 2 is copied to column 24 only when column 22
                            ' holds 1.
                            If CInt(.Cells(m_curRow, 22).Value) = 1 Then
                                .Cells(m_curRow, 24).Text = m_curEditor.Text
                            End If

                        Case 3
                            ' The column m_rmCol is filled from the new text only when it is
                            ' empty, so an existing value is kept. txtRm receives the same text.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If

                            ' The reading collected during this edit replaces the kana in column
                            ' 7, as the detail view's name box does. With no reading (nothing
                            ' typed through the IME), column 7 keeps its kana.
                            If txtItiranKm.Text = "" Then txtItiranKm.Text = .Cells(m_curRow, 7).Text
                            .Cells(m_curRow, 7).Text = txtItiranKm.Text

                            ' When column 107 is empty, column 62 also takes the new text through
                            ' AccountingCodeBox.
                            If .Cells(m_curRow, 107).Text = "" Then
                                AccountingCodeBox.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, 62).Text = AccountingCodeBox.Text
                            End If

                        Case 23
                            ' Column 23 has just written its Tag into column 22, so the row's
                            ' locks are refreshed first. A negative result ends the method,
                            ' skipping the row add and mode switch, and Finally shows wkErrMsg.
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, wkErrMsg) < 0 Then Exit Sub

                            '表示区分１がなしの場合・数値クリア
                            If CInt(.Cells(m_curRow, 22).Value) = 0 Then
                                ' A value of 0 in column 22 clears columns 24, 60 and 61; any
                                ' other value makes column 24 a copy of column 2.
                                spdMaster.ActiveSheet.Cells(m_curRow, 24).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 60).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 61).Text = ""
                            Else
                                spdMaster.ActiveSheet.Cells(m_curRow, 24).Text = spdMaster.ActiveSheet.Cells(m_curRow, 2).Text
                            End If
                        Case 24
                            ' An empty column 24 triggers nothing more. A non-empty one is passed
                            ' to ReadOyaIzonKoumoku, and column 27 is then rebuilt from
                            ' CreateSimeTypeString; this is the only place here where column 27 is
                            ' written.
                            If .Cells(m_curRow, 24).Text <> "" Then
                                '親項目読込
                                If ReadOyaIzonKoumoku(.Cells(m_curRow, 24).Text, m_curRow, wkErrMsg) < 0 Then Exit Sub
                                .Cells(m_curRow, 27).Text = CreateSimeTypeString(m_curRow)
                            End If

                        Case 68
                            '自動結果入力対象区分
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, wkErrMsg) < 0 Then Exit Sub

                            ' Column 68's Tag was stored in column 67. After the locks are
                            ' refreshed, 0 there clears the six fields in columns 69 to 72, 75 and
                            ' 76.
                            If CInt(.Cells(m_curRow, 67).Value) = 0 Then
                                '自動結果入力銀行コード・名・支店コード・支店名・口座番号・名義人をクリアする。
                                spdMaster.ActiveSheet.Cells(m_curRow, 69).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 70).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 71).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 72).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 75).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 76).Text = ""
                            End If
                    End Select
                    ' A change in the last row of the sheet calls SpdAddRow, so the row count
                    ' grows by the rows that method adds.
                    If m_curRow = .RowCount - 1 Then
                        Call SpdAddRow()
                    End If

                    ' Only changes in columns 2, 3 and 4 call SetCurrentName for the row.
                    If m_curCol = 2 Or m_curCol = 3 _
                                                Or m_curCol = 4 Then
                        Call Me.SetCurrentName(m_curRow)
                    End If
                    ' The mode switch comes last, after every cell write for this edit has been
                    ' made.
                    SubChangeMode(MyMode.ItiranChanged)
                End If

            End With

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame

            sf = st.GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & _
                        vbCrLf & sf.GetMethod.Name
        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "スプレッド背景色"
    '********************************************************************************
    '処理概要：行の背景色設定処理
    '関 数 名：SetLineBackColor()
    '引    数：PI_Row:行index
    '戻 り 値：なし
    '処理説明：死亡・進行区分による行の背景色設定
    '********************************************************************************
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim wkErrMsg As String = ""

        Try
            '死亡・進行区分による行の背景色設定

            With spdMaster.ActiveSheet
                ' A True value in column 1 sets every column from 2 to the last one to
                ' UnEditable_Skip, paints them spdDeathRowBackColor and gives the row header
                ' gcolorChangeRow; columns 0 and 1 keep their state. Otherwise SetSpdCellLock is
                ' applied to this single row, and a negative result leaves through Exit Sub with
                ' its message shown by Finally.
                If CBool(.Cells(PI_Row, 1).Value) Then
                    SetCellState(spdMaster.ActiveSheet, PI_Row, 2, _
                    PI_Row, .ColumnCount - 1, _
                    genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    '進行の場合は死亡・消込取消で背景色・ロック設定されている
                    If SetSpdCellLock(PI_Row, PI_Row, wkErrMsg) < 0 Then Exit Sub
                End If
            End With

        Catch ex As Exception
            ' As in the other methods, the error text names the method in frame 0, here
            ' SetLineBackColor.
            Dim st As New StackTrace
            Dim sf As StackFrame

            sf = st.GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & _
                        vbCrLf & sf.GetMethod.Name
        Finally
            ' A message box appears only when wkErrMsg was filled by the Catch block or by
            ' SetSpdCellLock.
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region


End Class
