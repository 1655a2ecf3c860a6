' Partial form class holding the slip-detail grid's "move row down" menu command, the input-hint
' dialog, the F5 to F11 key handlers overridden from FRM_COM01_001, and setup of header controls,
' fixed combo lists and grid named styles. The grid handlers work in blocks of m_SpdInfo.DanSuu
' sheet rows, read the parent/child flag and detail number from fields 58 and 64, and keep
' m_curRow in step with the moved block before refreshing the editor. The F5 handler dispatches on
' m_Mode, and F10 copies header values from m_UriOld and m_Toksk into g_CopySetting before a modal
' copy dialog. Setup helpers return -255 until they finish and 0 on success, with the error text
' in PO_ErrMsg. UI handlers instead build a message in Catch and show it from Finally.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数定義"
    '-----------------------------------------

    '-----------------------------------------
    '画面表示用のスタイル名　※フォームニマタガってるのでコンスト

    '一般
#End Region

#Region "メンバー変数"
    'アクティプセル保持用

#End Region

#Region "プロパティ"
#End Region

#Region "menu実行メソッド"
    ''' <summary>
    ''' Moves the logical row holding the active cell down by one position and keeps a parent with
    ''' its children. A parent swaps places with the whole next group (or next row) below its
    ''' children. A row flagged 0 sinks past the consecutive child rows that follow it. Any other
    ''' row swaps with the next block. m_curRow is then advanced by the number of blocks the current
    ''' row actually moved, so the editor reopens on the same data.
    ''' </summary>
    Private Sub mnuRowDown_Click(sender As System.Object, e As System.EventArgs) Handles mnuRowDown.Click
        Dim strMsg As String = ""
        Dim curBaseRow As Integer
        Dim EditMode As FKDef.genmSetOyakoFl
        Dim EditMeisaiNo As Integer
        Dim OyaRowLimit As Integer = 0
        Dim SaveRow As Integer = 0
        Dim celldataSaveRow As Integer = 0
        ' Counts blocks that were moved past the current row, so m_curRow can be shifted by DanSuu
        ' times this at the end.
        Dim movedRow As Integer = 0 '入れ替えた行数
        Dim LastRow As Integer
        Try
            ' Rounds down to the first sheet row of the block; with DanSuu = 2 and m_curRow = 5
            ' this gives 5 - (5 Mod 2) = 4.
            curBaseRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            LastRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                ' When row adding is allowed, the last block is excluded from the search, so
                ' nothing is ever swapped with it.
                LastRow = LastRow - m_SpdInfo.DanSuu
            End If
            ' Field 58 holds the parent/child flag and field 64 the detail number; each field's
            ' Dan is an offset inside the block and Retu its column.
            EditMode = SpdComm.GetCellValue_Integer(spd1_Main, curBaseRow + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu)
            EditMeisaiNo = SpdComm.GetCellValue_Integer(spd1_Main, curBaseRow + m_SpdInfo.Fld(64).Dan, m_SpdInfo.Fld(64).Retu)

            If EditMode = FKDef.genmSetOyakoFl.Oya Then
                '子行がある場合
                For i As Integer = curBaseRow + m_SpdInfo.DanSuu To LastRow Step m_SpdInfo.DanSuu
                    If SpdComm.GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu) _
                            <> FKDef.genmSetOyakoFl.Ko Then
                        OyaRowLimit = i
                        Exit For
                    End If
                Next
                '下に移動できる行がない場合は何もしない
                If OyaRowLimit = 0 Then
                    ' No non-child block exists up to LastRow, so the grid is left untouched;
                    ' Finally still runs, but renumbering and the editor refresh are skipped.
                    Exit Try
                End If
                ' From here EditMode and EditMeisaiNo describe the block just below the current
                ' group, not the current row.
                EditMode = SpdComm.GetCellValue_Integer(spd1_Main, OyaRowLimit + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu)
                EditMeisaiNo = SpdComm.GetCellValue_Integer(spd1_Main, OyaRowLimit + m_SpdInfo.Fld(64).Dan, m_SpdInfo.Fld(64).Retu)

                '移動する親子の最終行を保存
                celldataSaveRow = OyaRowLimit

                'OyaRowLimitに無事値が入っていれば、親行を入れ替える
                If EditMode = FKDef.genmSetOyakoFl.Oya Then
                    ' Next block is another parent: its whole group (same detail number) is pulled
                    ' above the current group one block at a time, each landing at SaveRow.
                    SaveRow = curBaseRow
                    'まず、子行をチェックしながら下の親の位置を三番目に持っていく
                    For i As Integer = OyaRowLimit To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                        '明細番号が替わっていたらやめる
                        Dim int_for_checkMeisaiNo As Integer = 0
                        ' Each moved block is taken from position i, so the block now at i is
                        ' always the next unmoved one to check.
                        int_for_checkMeisaiNo = SpdComm.GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(64).Dan, m_SpdInfo.Fld(64).Retu)
                        If EditMeisaiNo <> int_for_checkMeisaiNo Then
                            Exit For
                        End If

                        '入れ替える行数をカウントする
                        '下に入れて上をコピーして、上に上書き（上書き前に上段の親が隠れないように注意）
                        For y As Integer = i To SaveRow + m_SpdInfo.DanSuu Step m_SpdInfo.DanSuu * -1

                            ' Swapping neighbouring blocks from the bottom upward carries block i
                            ' to SaveRow without changing the order of the rows it passes.
                            spd1_Main.SwapRange(y, -1, _
                                                y - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1)
                        Next

                        SaveRow = SaveRow + m_SpdInfo.DanSuu
                        movedRow = movedRow + 1
                    Next


                ElseIf EditMode = 0 Then
                    '子行が並ぶ場合
                    '並んでいる子行の先頭の行を探す
                    'その行と、その一つ前の行を入れ替えていき、最後に親が出たら、一つ上のoyarowlimitに持っていく
                    '一旦親子の先頭行の位置を保存
                    SaveRow = celldataSaveRow
                    '上にまわっていき、親をみつけたら、上の子の行数を数えて、その行の位置に子を持っていく
                    For i As Integer = celldataSaveRow - m_SpdInfo.DanSuu To 0 Step m_SpdInfo.DanSuu * -1
                        ' Trace with DanSuu = 1, parent at 0, children at 1 and 2, flag-0 block X
                        ' at 3: X swaps to 2, then 1, then with the parent at 0, giving X, parent,
                        ' child, child, so the whole group moves down one block.
                        If SpdComm.GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu) _
                                <> FKDef.genmSetOyakoFl.Ko Then

                            spd1_Main.SwapRange(SaveRow, -1, _
                                                i, -1, m_SpdInfo.DanSuu, -1)
                            ' The swap with the parent is the last one; the parent ends just above
                            ' its children again.
                            Exit For
                        End If
                        '下に入れて上をコピーして、上に上書き（上書き前に上段の親が隠れないように注意）
                        spd1_Main.SwapRange(SaveRow, -1, _
                                            i, -1, m_SpdInfo.DanSuu, -1)
                        SaveRow = i
                    Next

                    ' The current parent group moves down exactly one block in this case, whatever
                    ' the number of its children.
                    movedRow = movedRow + 1

                Else
                    '子行がない場合
                    spd1_Main.SwapRange(celldataSaveRow, -1, celldataSaveRow - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1)
                End If
                '1行以上移動している場合は、入れ替えた行数を足してあげる
                m_curRow = m_curRow + m_SpdInfo.DanSuu * movedRow

                '子だった場合、親を探して、親+明細番号が変わるまで全部下に移動
            ElseIf EditMode = 0 Then
                ''子行の場合
                '親行まで遡り、入れ替えた行数を記録
                SaveRow = curBaseRow
                ' Current row (flag 0) first swaps with the block directly below it, with no check
                ' against LastRow.
                spd1_Main.SwapRange(curBaseRow, -1, _
                                   SaveRow + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1)
                movedRow = movedRow + 1
                '両隣にらいます行を移動し、行数をカウント　親行が来たら移動をストップ
                SaveRow = SaveRow + m_SpdInfo.DanSuu
                ' Then keeps swapping it downward past each following child block; the first
                ' non-child block stops the walk.
                For i As Integer = SaveRow + m_SpdInfo.DanSuu To LastRow Step m_SpdInfo.DanSuu
                    If SpdComm.GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu) _
                                <> FKDef.genmSetOyakoFl.Ko Then
                        Exit For
                    End If
                    spd1_Main.SwapRange(SaveRow, -1, i, -1, m_SpdInfo.DanSuu, -1)
                    SaveRow = i
                    movedRow = movedRow + 1
                Next
                ' Example with DanSuu = 2 and two child blocks passed after the first swap:
                ' movedRow = 3, so m_curRow grows by 6.
                m_curRow = m_curRow + m_SpdInfo.DanSuu * movedRow

            Else
                '親行でも子行でもない場合
                spd1_Main.SwapRange(curBaseRow, -1, curBaseRow + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1)
                ' Any other row moves down one block and takes the active cell with it.
                m_curRow = m_curRow + m_SpdInfo.DanSuu
            End If
            ' After any completed move, rows are renumbered and the editor is rebuilt on the new
            ' position; the update button is then enabled.
            SpdReNumber()
            HideEditor(True)
            ShowEditor(m_curRow, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            ' Frame 0 of a trace taken here names this handler, not where the exception was
            ' thrown.
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetFrame(0).GetMethod.Name

        Finally
            ' Any caught error is shown only after the Try has finished, with the screen name as
            ' caption.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows a fixed help text about the detail columns and the row keyboard shortcuts; it changes
    ''' no state.
    ''' </summary>
    Private Sub mnuHint_Click(sender As System.Object, e As System.EventArgs) Handles mnuHint.Click
        Dim msg As String

        msg = "【受注No/受注行No】" & vbCrLf & _
              "  ・伝票機能(売上)の「受注Noを明細単位で入力する」がONで、且つ" & vbCrLf & _
              "　　ヘッダの受注Noを入力した場合のみ、この列が表示されます。" & vbCrLf & _
              "  ・直接手入力はできません。入力したい場合は Space もしくは F4 キーで" & vbCrLf & _
              "    受注明細検索画面から選択して下さい。" & vbCrLf & _
              "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf & _
              vbCrLf & _
              "【倉庫】" & vbCrLf & _
              "  ・直接手入力はできません。" & vbCrLf & _
              "  ・商品入力時に商品マスタで登録している倉庫が自動セットされますので、" & vbCrLf & _
              "    変更したい場合は Space もしくは F4 キーで倉庫参照画面から選択して" & vbCrLf & _
              "    下さい。" & vbCrLf & _
              "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf & _
              vbCrLf & _
              "【仕入先】" & vbCrLf & _
              "  ・直接手入力はできません。" & vbCrLf & _
              "  ・商品入力時に商品マスタで登録している仕入先が自動セットされますので、" & vbCrLf & _
              "  　変更したい場合は Space もしくは F4 キーで仕入先参照画面から選択して" & vbCrLf & _
              "    下さい。" & vbCrLf & _
              "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf & _
              vbCrLf & _
              "【前行コピー】" & vbCrLf & _
              "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、" & vbCrLf & _
              "  　一つ上の行の内容をコピー入力できます。" & vbCrLf & _
              vbCrLf & _
              "【行の挿入】" & vbCrLf & _
              "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf & _
              "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf & _
              vbCrLf & _
              "【行を上に移動】" & vbCrLf & _
              "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf & _
              "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf & _
              vbCrLf & _
              "【行を下に移動】" & vbCrLf & _
              "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf & _
              "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。"

        MessageBox.Show(msg, "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

#End Region

#Region "function key"
    ''' <summary>
    ''' Update key: runs the insert, update or delete that matches the confirmed mode; any other
    ''' mode does nothing.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()        '更新処理
        Select Case m_Mode

            Case MyMode.Add_2
                SubDataInsert()

            Case MyMode.Edit_2
                ' A loaded slip whose DEN_NO equals 999999999 is routed to the IkkatuZei variant
                ' of update and of delete.
                If m_UriOld.DEN_NO = 999999999 Then
                    Call SubDataUpdate_IkkatuZei()
                Else
                    SubDataUpdate()
                End If

            Case MyMode.Delete_2
                If m_UriOld.DEN_NO = 999999999 Then
                    Call SubDataDelete_IkkatuZei()
                Else
                    SubDataDelete()
                End If

            Case Else

        End Select
    End Sub

    Protected Overrides Sub SubF6Syori()        'キャンセル処理
        SubModeInit()

    End Sub

    ''' <summary>
    ''' F8 and F9 below share SubModeEdit_1 and differ only in the mode they pass.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()        '新規ボタン
        SubModeAdd_1()

    End Sub

    Protected Overrides Sub SubF8Syori()        '修正ボタン
        SubModeEdit_1(MyMode.Edit_1)

    End Sub

    Protected Overrides Sub SubF9Syori()        '削除ボタン
        SubModeEdit_1(MyMode.Delete_1)

    End Sub

    ''' <summary>
    ''' Line-copy key: fills g_CopySetting with the loaded slip's values plus the current customer,
    ''' runs the copy dialog and, on OK, switches to copy-add mode.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()       '行複写ボタン
        Dim strMsg As String = ""
        Dim frmCopy As FRM_D11_004 = Nothing

        Try
            With g_CopySetting
                .Old_DATA_NO = m_UriOld.DATA_NO
                .Old_TOKSK_CD = m_UriOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_UriOld.TOKSK_NM1
                .Old_TOKSK_NM2 = m_UriOld.TOKSK_NM2
                .Old_TAX_PROC_FL = m_UriOld.TAX_PROC_FL
                .Old_GENKAKE_FL = m_UriOld.GENKAKE_FL
                .Old_SIME_TYPE = m_UriOld.SIME_TYPE
                .Old_SEQSK_CD = m_UriOld.SEQSK_CD


                ' Only the customer code, tax processing flag and GENKAKE_FL come from m_Toksk;
                ' names and SIME_TYPE are taken over from the loaded slip.
                .New_TOKSK_CD = m_Toksk.CD.Trim
                .New_TOKSK_NM1 = m_UriOld.TOKSK_NM1      '元、先の客先名でもよい
                .New_TOKSK_NM2 = m_UriOld.TOKSK_NM2
                .New_TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                .New_GENKAKE_FL = m_Toksk.GENKAKE_FL
                .New_SIME_TYPE = m_UriOld.SIME_TYPE

            End With

            frmCopy = New FRM_D11_004(m_clsToksk)
            frmCopy.ShowDialog(Me)          'マスター検索画面を起動

            ' Exit Sub inside Try still runs Finally, which disposes the dialog on cancel.
            If frmCopy.DialogResult <> Windows.Forms.DialogResult.OK Then
                Exit Sub            'キャンセルなどでＯＫ以外が返ってきたら終了
            End If

            ' Disposed and cleared before SubModeCopyAdd_2, so Finally skips a second Dispose on
            ' the success path.
            frmCopy.Dispose()
            frmCopy = Nothing

            SubModeCopyAdd_2()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetFrame(0).GetMethod.Name

        Finally
            If frmCopy IsNot Nothing Then
                Try
                    ' Errors from Dispose here are swallowed, so they cannot hide the original
                    ' message.
                    frmCopy.Dispose()
                    frmCopy = Nothing
                Catch ex As Exception

                End Try
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String = ""

        Try
            ' Toggles the header panel.
            grpHd.Visible = Not grpHd.Visible

            If grpHd.Visible = True Then

                ' Only in the three confirmed modes is the header shrunk when it is shown again.
                If m_Mode = MyMode.Add_2 OrElse _
                        m_Mode = MyMode.Delete_2 OrElse _
                        m_Mode = MyMode.Edit_2 Then

                    ShrinkHeaderPanel(strMsg)
                End If
                ' The grid's Enter handler is called directly, with no sender or event arguments.
                spd1_Enter(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "データ設定"
    ''' <summary>
    ''' Sets input formats, IME modes, maximum lengths and date ranges on the header controls; every
    ''' date box accepts 1901/01/01 to 2999/12/31.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtJyuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With txtTokskCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        txtTokskNm1.MaxLength = 100
        txtTokskNm2.MaxLength = 100

        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtKaisyuYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        txtSiyoNittei.MaxLength = 40

        With txtStartYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            ' The four schedule dates also show the weekday after the date.
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With
        With txtKikanEndYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With
        With txtHaitYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With
        With txtEndYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With

        txtHaitJoken.MaxLength = 40

        txtHenkJoken.MaxLength = 40

        txtTanCd.MaxLength = 4

        With cboGotantou
            .Padding = New Padding(1, 1, 1, 1)
            .MaxLength = 20
        End With

        With txtNounyuCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        txtNounyuNm1.MaxLength = 100
        txtNounyuNm2.MaxLength = 100
        txtPostNo.MaxLength = 8
        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtTelNo.MaxLength = 15

        txtTikuCd.MaxLength = 4

        txtTokskTno.MaxLength = 20
        txtKenmei.MaxLength = 40

        txtTekiCd.MaxLength = 7
        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20

        txtTorihikiHou.MaxLength = 40

        With txtZeiSum
            ' Tax total accepts up to 11 digits on either side of zero.
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With


        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


        ' Drag-and-drop setup is applied to the child controls of the key and header groups.
        Me.InitChildCtrlAllowDrop(New Control() {grpKey})
        Me.InitChildCtrlAllowDrop(New Control() {grpHd})

    End Sub

    ''' <summary>
    ''' Fills the tax processing and shipment combos with fixed items; returns 0 on success,
    ''' otherwise -255 with the error text in PO_ErrMsg.
    ''' </summary>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The order of these four items is the index order used by
            ' SetSelectedIndex_CboTaxProcFl, so the two must change together.
            With cboTaxProcFl
                .Items.Clear()
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With
            With cboEditor_Syukka
                .Items.Clear()
                .AddList("全数", FKDef.genmSyukkaFl.All)
                .AddList("一部", FKDef.genmSyukkaFl.Itibu)
            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Maps a tax processing flag to the combo index set by SetStaticCombo; Nasi and any unlisted
    ''' value both select index 3.
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(PI_TaxProcFl As FKDef.genmTaxProcFl)

        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                cboTaxProcFl.SelectedIndex = 0
            Case FKDef.genmTaxProcFl.DenSoto
                cboTaxProcFl.SelectedIndex = 1
            Case FKDef.genmTaxProcFl.DenUti
                cboTaxProcFl.SelectedIndex = 2
            Case Else
                cboTaxProcFl.SelectedIndex = 3
        End Select

    End Sub
#End Region

#Region "スプレッドコントロールの設定"
    ''' <summary>
    ''' Registers each named cell style on spd1 in turn. The first helper that returns non-zero
    ''' exits the Try, leaving -255, its message in PO_ErrMsg and the later styles unregistered.
    ''' Only when every style is added does the function return 0.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""


            If SpdComm.AddNamedStyle_CheckBox(Me.spd1, C_STYLENAME_CHK, PO_ErrMsg, False, _
                            FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, _
                            PO_ErrMsg, 255, True, _
                            FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_MID, _
                            PO_ErrMsg, 255, True, _
                            FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_RIGHT, _
                            PO_ErrMsg, 255, True, _
                            FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_DateTime(Me.spd1, C_STYLENAME_YMD, PO_ErrMsg, _
                            FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, _
                            FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' Amount style: no decimals and a range of plus or minus 99,999,999,999.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_KIN, _
                                   0, _
                                   -99999999999.0, 99999999999.0, True, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, _
                                   0, _
                                   -999999999.0, 999999999.0, False, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try


            ' Same range as the integer style above, but with the eighth argument False and
            ' LeadingZero.Yes instead of UseRegional.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER_HIDE_ZERO, _
                                   0, _
                                   -999999999.0, 999999999.0, False, _
                                   PO_ErrMsg, False, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            ' Decimal places for the quantity, unit and both price styles come from the FK01
            ' display settings; the others use 0.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_SUR, _
                                   FK01.gKetaSUR_SYOSU_DISP, _
                                   -9999999.0, 9999999.0, True, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_JUR, _
                                   FK01.gKetaJUR_SYOSU_DISP, _
                                   -9999999.0, 9999999.0, True, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_TANKA, _
                                   FK01.gKetaTANKA_SYOSU_DISP, _
                                   -999999999.0, 999999999.0, True, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GENKA, _
                                   0, _
                                   -99999999999.0, 99999999999.0, True, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try


            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GEN_TANKA, _
                                   FK01.gKetaTANKA_SYOSU_DISP, _
                                   -999999999.0, 999999999.0, True, _
                                   PO_ErrMsg, True, True, True, _
                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                   FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn

    End Function


#End Region

End Class
