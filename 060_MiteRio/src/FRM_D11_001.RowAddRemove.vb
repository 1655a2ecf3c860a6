' Adds, removes and marks detail rows in the spd1_Main grid, where each detail occupies
' m_SpdInfo.DanSuu physical rows and every cell is found as block start row + Fld(id).Dan with
' column Fld(id).Retu. SpdAddNewRow and SpdAddNewRow_SetKo insert a block and fill its default or
' set-child values, and SpdRemoveRow removes one. SpdInput_On_DelChk reacts to a delete-check
' toggle: it spreads the mark from a set parent to the following blocks that share its
' SET_OYA_MEI_KEY, then renumbers and refreshes totals. SpdInput_On_SyukkaKenpinFl folds per-row
' shipping-inspection flags into one screen label, and SameOyaHenkUmuCheck scans a detail list for
' set children with a HENK_YMD_Max value.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------
    '   定数定義 
    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   変数定義 
    '------------------------------------------------------------------------------------------

    Private Function SameOyaHenkUmuCheck(ByVal PI_Bd As List(Of CLS_D11_Uri.gtypUriBd), ByVal PI_bdIndex As Integer) As Boolean

        ' Returns True when any child (Ko) detail of the set that PI_Bd(PI_bdIndex) belongs to has
        ' a non-empty HENK_YMD_Max, and False otherwise. There is no Try here, so an index outside
        ' the list throws back to the caller.
        Dim RtnVal As Boolean = False
        Dim WW_SetMeiSeq As Integer = 0

        ' A parent identifies its set by its own MEI_SEQ, and a child points to the parent through
        ' SET_MEI_SEQ. For example, parent MEI_SEQ 3 and its children with SET_MEI_SEQ 3 all
        ' resolve to key 3.
        If PI_Bd.Item(PI_bdIndex).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
            WW_SetMeiSeq = PI_Bd.Item(PI_bdIndex).MEI_SEQ
        Else
            WW_SetMeiSeq = PI_Bd.Item(PI_bdIndex).SET_MEI_SEQ
        End If

        ' Scans the whole list, not just the rows next to the index, so children count wherever
        ' they sit. If the given row is itself a child, it is also checked here.
        For pr_Cnt As Integer = 0 To PI_Bd.Count - 1
            If PI_Bd.Item(pr_Cnt).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko Then
                If PI_Bd.Item(pr_Cnt).SET_MEI_SEQ = WW_SetMeiSeq Then
                    If Not PI_Bd.Item(pr_Cnt).HENK_YMD_Max = "" Then
                        RtnVal = True
                        ' The first match is enough to decide the result.
                        Exit For
                    End If
                End If
            End If
        Next

        Return RtnVal
    End Function

#Region "Spreadセル操作関連"

    '------------------------------------------------------------------------------------------
    '   Spread明細行追加
    '------------------------------------------------------------------------------------------
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        ' Stays empty unless the Catch runs, and the Finally block shows a message only when it is
        ' non-empty.
        Dim WW_Err As String = ""
        Try
            With m_SpdInfo
                ' Inserts a blank block at PI_RowPos; every cell write below is relative to this
                ' block's first row.
                Call SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")     '・・・・グレーにする範囲は都度手動設定

                ' New rows default to the voucher-type entry at m_nInitDenkuIdx in m_DenkuUri, and
                ' both its code and short name are copied.
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, m_DenkuUri(m_nInitDenkuIdx).DENKU_CD, False)   '伝区NO.
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_DenkuUri(m_nInitDenkuIdx).DENKU_RM, False)   '伝区略称
                If m_Target.JDATA_NO <> 0 Then
                    ' The order-number cell is opened for input only when m_Target carries a
                    ' non-zero JDATA_NO.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu, True)       '得意先CD
                End If

                '行番号列 検索中は、削除を非表示する
                If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < (spd1_Main.RowCount - .DanSuu) Then
                    ' The delete check is offered only with row-delete permission and only outside
                    ' the last DanSuu rows. For example, with RowCount 10 and DanSuu 2, a block
                    ' starting at row 8 stays locked.
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)
                Else
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)
                End If
            End With
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method alongside the exception text.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WW_Err = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
            ' Exit Sub inside Catch still runs the Finally block below, which is where the warning
            ' is shown.
            Exit Sub
        Finally
            If WW_Err <> "" Then
                Dim msgRc As MsgBoxResult
                msgRc = MessageBox.Show(WW_Err, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    '   Spread明細行追加（子伝票）
    '------------------------------------------------------------------------------------------
    Private Sub SpdAddNewRow_SetKo(ByVal PI_RowPos As Integer,
                                   ByVal PI_SetOyaDenkuCd As String, ByVal PI_SetOyaSur As Decimal, ByVal PI_SetOyaHinSyuCd As String, ByVal PI_SetOyaHinSyuBnr As FKDef.genmHinSyuBnr, ByVal PI_SetOyaMeiSeq As Integer, ByVal PI_SetOyaMeiKey As Integer)
        Dim WW_Err As String = ""

        Try
            With m_SpdInfo
                ' Builds the block the same way as SpdAddNewRow, then fills it as a set child of
                ' the parent passed in.
                Call SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")     '・・・・グレーにする範囲は都度手動設定

                ' The voucher type is fixed to the m_DenkuUri entry that FK07_GetDenkuIdx returns
                ' for code "591", looked up once for the code and again for the short name, and
                ' both cells are made read-only.
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, m_DenkuUri(FK07.FK07_GetDenkuIdx(m_DenkuUri, "591")).DENKU_CD, False)     '伝区NO.
                SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_DenkuUri(FK07.FK07_GetDenkuIdx(m_DenkuUri, "591")).DENKU_RM, False)     '伝区略称
                SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, False)
                ' The literal 2 is written as the set parent/child flag of the new row.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, 2, False)            'セット子フラグ
                ' The parent's voucher type, quantity, product code, branch number, detail SEQ and
                ' detail key are copied onto the child. SpdInput_On_DelChk later groups rows by
                ' SET_OYA_MEI_KEY.
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYA_DENKU_CD).Dan, .Fld(fldId.SET_OYA_DENKU_CD).Retu, PI_SetOyaDenkuCd, False)   'セット親伝票番号（伝区）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYA_SUR).Dan, .Fld(fldId.SET_OYA_SUR).Retu, PI_SetOyaSur, False)                  'セット親数量
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYA_HIN_SYU_CD).Dan, .Fld(fldId.SET_OYA_HIN_SYU_CD).Retu, PI_SetOyaHinSyuCd, False)  'セット親品種コード
                ' The enum branch value is stored as its Integer form.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYA_HIN_SYU_BNR).Dan, .Fld(fldId.SET_OYA_HIN_SYU_BNR).Retu, CInt(PI_SetOyaHinSyuBnr), False)  'セット親品種枝番
                SpdComm.SetCellValue_Integer(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYA_MEI_SEQ).Dan, .Fld(fldId.SET_OYA_MEI_SEQ).Retu, PI_SetOyaMeiSeq, False)      'セット親明細SEQ
                SpdComm.SetCellValue_Integer(spd1_Main, PI_RowPos + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu, PI_SetOyaMeiKey, False)      'セット親明細キー

                '行番号列 検索中は、削除を非表示する
                If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < (spd1_Main.RowCount - .DanSuu) Then
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)
                Else
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)
                End If

            End With

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WW_Err = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
            Exit Sub
        Finally
            If WW_Err <> "" Then
                Dim msgRc As MsgBoxResult
                msgRc = MessageBox.Show(WW_Err, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    '   Spread明細行削除
    '-----------------------------------------------------------------------------
    Private Sub SpdRemoveRow(ByVal PI_RowPos As Integer)
        Dim WW_Err As String = ""
        Try

            ' All row removal is delegated to SpdComm2.RemoveRow; failures only produce a warning
            ' box.
            Call SpdComm2.RemoveRow(m_SpdInfo, spd1_Main, PI_RowPos)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WW_Err = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
            Exit Sub
        Finally
            If WW_Err <> "" Then
                Dim msgRc As MsgBoxResult
                msgRc = MessageBox.Show(WW_Err, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    '''   Spread削除の場合のコントロール表示設定
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim WW_Err As String = ""
        Dim WW_MaxRow As Integer
        Dim WW_ChkSetOyakoFl As FKDef.genmSetOyakoFl
        Dim WW_ChkSetOyakoFl_add As FKDef.genmSetOyakoFl
        Dim WW_ChkMeiKey As Integer
        Dim WW_ChkMeiKey_add As Integer

        Try
            With m_SpdInfo
                '削除行が親の場合、子も削除対象とする　***
                WW_MaxRow = spd1_Main.RowCount - 1
                If m_GamenKyoka.RowAdd = True Then
                    WW_MaxRow -= m_SpdInfo.DanSuu
                End If

                ' Reads the delete check as it stands after the toggle, together with the row's
                ' parent/child flag and set key, from the block at PI_FirstRow.
                Dim WW_Val_Chk As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)           'om_Del状態チェック
                WW_ChkSetOyakoFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu)         'セット親子フラグ
                WW_ChkMeiKey = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu)         'セット親明細キー

                If WW_Val_Chk = True Then

                    If WW_ChkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                        ' Walks block by block from the clicked parent while SET_OYA_MEI_KEY
                        ' matches the parent's, so the parent is handled on the first pass. The
                        ' walk stops at the first block of another set. For example, RowCount 10,
                        ' DanSuu 2 and RowAdd on gives WW_MaxRow 7, so blocks 0, 2, 4 and 6 are
                        ' candidates.
                        For WW_row As Integer = PI_FirstRow To WW_MaxRow - 1 Step .DanSuu
                            WW_ChkSetOyakoFl_add = SpdComm.GetCellValue_Integer(spd1_Main, WW_row + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu)         'セット親子フラグ
                            WW_ChkMeiKey_add = SpdComm.GetCellValue_Integer(spd1_Main, WW_row + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu)         'セット親明細キー

                            ' Children are assumed to follow their parent directly. A different
                            ' key ends the set.
                            If WW_ChkMeiKey <> WW_ChkMeiKey_add Then Exit For

                            ' Every block in the set is marked for deletion together with the
                            ' parent.
                            SpdComm.SetCellValue_Boolean(spd1_Main, WW_row + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, True, True)
                            If WW_ChkSetOyakoFl_add = FKDef.genmSetOyakoFl.Ko Then
                                ' A child's own check is locked, so it cannot be unticked on its
                                ' own while the parent is marked.
                                spd1_Main.Cells(WW_row + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = True      'hidden
                                SpdComm.SetCellState_Editable(spd1_Main, WW_row + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, False)       '編集状態
                            End If

                            ' In each physical row of the block, every column to the right of the
                            ' delete check up to ColCnt_Dsp - 1 is made non-editable.
                            For WW_row2 As Integer = WW_row To WW_row + .DanSuu - 1
                                For WW_dan As Integer = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                                    SpdComm.SetCellState_Editable(spd1_Main, WW_row2, WW_dan, False)
                                Next
                            Next
                            spd1_Main.Cells(WW_row + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu).Locked = True        '品種
                            spd1_Main.Cells(WW_row + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu).Locked = True                '品種

                            ' Paints from the parent's first row through the end of the current
                            ' block, so the coloured area grows with each child found.
                            With spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, WW_row + .DanSuu - 1, .ColCnt_Dsp - 1)
                                .BackColor = SpdComm.spdDeathRowBackColor
                            End With

                        Next
                    Else
                        ' A non-parent row is disabled and painted alone, and other rows are left
                        ' unchanged.
                        For WW_row2 As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                            For WW_dan As Integer = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                                SpdComm.SetCellState_Editable(spd1_Main, WW_row2, WW_dan, False)
                            Next
                        Next
                        With spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1)
                            .BackColor = SpdComm.spdDeathRowBackColor
                        End With
                    End If

                Else    '削除をキャンセル

                    ' Unticking a parent restores the whole set, again stopping at the first block
                    ' whose key differs. This walk runs to RowCount - 1 without trimming the
                    ' trailing rows.
                    If WW_ChkSetOyakoFl = FKDef.genmSetOyakoFl.Oya Then
                        For WW_row As Integer = PI_FirstRow To spd1_Main.RowCount - 1 Step .DanSuu
                            WW_ChkSetOyakoFl_add = SpdComm.GetCellValue_Integer(spd1_Main, WW_row + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu)         'セット親子フラグ
                            WW_ChkMeiKey_add = SpdComm.GetCellValue_Integer(spd1_Main, WW_row + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu)         'セット親明細キー

                            If WW_ChkMeiKey <> WW_ChkMeiKey_add Then Exit For

                            ' Clears the delete mark on every block of the set.
                            SpdComm.SetCellValue_Boolean(spd1_Main, WW_row + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, False, True)

                            ' Children get their own delete check back only when the screen allows
                            ' row deletion.
                            If m_GamenKyoka.RowDel = True Then
                                If WW_ChkSetOyakoFl_add = FKDef.genmSetOyakoFl.Ko Then
                                    spd1_Main.Cells(WW_row + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = False      'hidden
                                    SpdComm.SetCellState_Editable(spd1_Main, WW_row + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, True)       '編集状態
                                End If
                            End If
                            With spd1_Main.Cells(WW_row, .Fld(fldId.DelChk).Retu + 1, WW_row + .DanSuu - 1, .ColCnt_Dsp - 1)
                                .BackColor = CtlDef.lockedBackColor
                            End With
                            ' Runs after the background is reset, so whatever
                            ' SpdSetCellState_OneLine sets for the block is what remains.
                            Call SpdSetCellState_OneLine(WW_row)
                        Next
                    Else
                        With spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1)
                            .BackColor = CtlDef.lockedBackColor
                        End With
                        Call SpdSetCellState_OneLine(PI_FirstRow)

                    End If



                End If
            End With

            ' Runs after either branch but only when no exception occurred, so numbering and
            ' totals reflect the new delete marks.
            Call SpdReNumber()
            Call RefreshTotal(PI_FirstRow)
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WW_Err = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
            Exit Sub
        Finally
            If WW_Err <> "" Then
                Dim msgRc As MsgBoxResult
                msgRc = MessageBox.Show(WW_Err, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    '''   出荷検品fl チェック 
    ''' </summary>
    ''' <remarks>
    '''全部済→画面を済にする（全部チェックはずされたら未
    '''一部チェックがはずされている→画面を未にする
    ''' </remarks>
    Private Sub SpdInput_On_SyukkaKenpinFl()

        Dim WW_Err As String = ""

        Dim WW_MaxRow As Integer

        Dim WW_eigyou As String
        Dim WW_bumon As String
        Dim WW_souko_kbn As FKDef.genmSoukoKbn
        Dim WW_ChkSetOyakoFl As FKDef.genmSetOyakoFl
        Dim WW_Skfl As Boolean

        Dim WW_Chk As Boolean = True
        Try
            With m_SpdInfo
                ' Without the handy option the method returns at once and the label keeps its
                ' current text. Finally still runs, but with no error message.
                If FK01.gunyHANDY_OPTION <> FKDef.genmHandyOption.Ari Then Exit Sub

                ' When row adding is allowed, the trailing DanSuu rows are excluded from the scan.
                WW_MaxRow = spd1_Main.RowCount - 1

                '削除行チェックと新規追加処理が重なる場合は、除く
                If m_GamenKyoka.RowAdd = True Then
                    WW_MaxRow -= m_SpdInfo.DanSuu
                End If

                ' Advances two physical rows per step from row 0. On an empty range WW_Chk stays
                ' True, so the label reads "済".
                For pr_Cnt As Integer = 0 To WW_MaxRow Step 2

                    Dim WW_Val_Chk As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, pr_Cnt + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)           'om_Del状態チェック
                    WW_eigyou = SpdComm.GetCellValue_String(spd1_Main, pr_Cnt + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    WW_bumon = SpdComm.GetCellValue_String(spd1_Main, pr_Cnt + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                    WW_souko_kbn = SpdComm.GetCellValue_Integer(spd1_Main, pr_Cnt + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu)
                    WW_ChkSetOyakoFl = SpdComm.GetCellValue_Integer(spd1_Main, pr_Cnt + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu)         'セット親子フラグ
                    WW_Skfl = SpdComm.GetCellValue_Boolean(spd1_Main, pr_Cnt + .Fld(fldId.MEI_SYUKKA_KENPIN_FL).Dan, .Fld(fldId.MEI_SYUKKA_KENPIN_FL).Retu)                   '出荷検品fl

                    ' Rows marked for deletion never affect the result.
                    If WW_Val_Chk = False Then
                        ' Only rows whose voucher-type code is one of the listed literals are
                        ' considered.
                        If WW_eigyou = "510" OrElse WW_eigyou = "513" OrElse WW_eigyou = "520" OrElse WW_eigyou = "523" _
                            OrElse WW_eigyou = "530" OrElse WW_eigyou = "533" OrElse WW_eigyou = "591" Then

                            ' A row forces "未" when it has a warehouse code and a non-zero
                            ' warehouse kind, is not a set parent, and has its inspection flag
                            ' off. For example, a child row meeting all of this makes the label
                            ' "未" even if every other row is done.
                            If WW_bumon <> "" AndAlso Not WW_souko_kbn = 0 _
                                AndAlso Not WW_ChkSetOyakoFl = FKDef.genmSetOyakoFl.Oya AndAlso WW_Skfl = False Then
                                '全部チェックがはずされている
                                WW_Chk = False
                                ' One pending row decides the result, so the scan stops here.
                                Exit For
                            End If

                        End If
                    End If
                Next


                '全てチェックされたので、済表示（00は未）
                lblSyukkaKenpinFl.Text = If(WW_Chk = True, "済", "未")
                '画面の色変更
                lblSyukkaKenpinFl.BackColor = If(WW_Chk = True, FK01.gcolorModeEdt, FK01.gcolorModeDel)

            End With
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WW_Err = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
            Exit Sub
        Finally
            If WW_Err <> "" Then
                Dim msgRc As MsgBoxResult
                msgRc = MessageBox.Show(WW_Err, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region


End Class
