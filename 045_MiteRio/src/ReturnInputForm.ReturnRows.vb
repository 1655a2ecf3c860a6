' Loads the in-memory detail list g_UriBd and its header list g_UriHd into the return-entry grid
' spd1_Main, keeps those rows and the list in step, and fills the detail panel spd2_Main for one
' selected row. Each grid row stores its g_UriBd index in the hidden BdLstIdx column when it is
' loaded, and every later method finds a row's list entry through that value. The bulk set and
' clear methods change g_UriBd first, then RefreshSpdFromList copies the return date and quantity
' back into the grid and calls the per-row quantity handler for each row whose quantity changed.
' SetSpdFromList has to run before the others, because they read BdLstIdx and assume there is one
' grid row per list entry. The functions return -255 on failure and 0 on success; errors go either
' to an out message or to a warning box.
Imports FarPoint.Win.Spread

Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------
    '   【 定数 】
    '   【 スタイル名 】

    '------------------------------------------------------------------------------------------------------
    '   【 変数 】
    '   【 権限構造体 】
    '   【 フォーム変数 】
    '   スプレッドシート用

    '権限

    '   【 コントロール 】

    '----------------------------------------------------------------------------------------
    Private Function SetSpdFromList(ByRef PO_ErrMsg As String,
                                    Optional PI_MeiSeq As Integer = 0) As Integer
        ' RtnInt starts at -255, so an exception that skips the final assignment makes the
        ' function report failure.
        Dim RtnInt As Integer = -255
        ' wCurRow stays -1 unless a loaded detail's MEI_SEQ matches PI_MeiSeq; a match later moves
        ' focus to that row instead of the first editable row.
        Dim wCurRow As Integer = -1

        Try

            ' The message is cleared first, so the caller can treat any non-empty text as an error
            ' description.
            PO_ErrMsg = ""

            '***********************************************************************************
            '   スプレッドの初期化
            '***********************************************************************************
            '-------------------------------------------------------------------
            '   行数クリア
            '-------------------------------------------------------------------
            spd1_Main.RowCount = 0
            ' With no details the grid is left at zero rows and 0 is returned, so no cell states,
            ' focus or editor are set up.
            If g_UriBd.Count = 0 Then
                '   【 明細 】
                RtnInt = 0
                ' Exit Try skips to the end of the Try and keeps RtnInt at 0, so the empty case
                ' counts as success.
                Exit Try
            End If
            ' There is one grid row per g_UriBd entry, and row Ri is filled from entry Ri.
            spd1_Main.RowCount = g_UriBd.Count

            '***********************************************************************************
            '   【 明細 】
            '***********************************************************************************
            '-------------------------------------------------------------------
            '   新規行可フラグを初期化
            '-------------------------------------------------------------------
            With m_SpdInfo
                ' Each field's whole column, from row 0 to the last row, gets one state. The two
                ' If results are combined with Or: CanEditAsNewRow picks between Editable_Skip and
                ' UnEditable_Skip, and IsSkip picks between UnEditable_Skip and UnEditable_NoSkip.
                ' The combined state is the bitwise union of the two genmCellState values.
                For Ci As Integer = 0 To .FldCnt_All - 1
                    SpdComm.SetCellState(spd1_Main, 0, .Fld(Ci).Retu _
                                            , spd1_Main.RowCount - 1, .Fld(Ci).Retu _
                                            , If(.Fld(Ci).CanEditAsNewRow, SpdComm.genmCellState.Editable_Skip, SpdComm.genmCellState.UnEditable_Skip) _
                                                Or If(.Fld(Ci).IsSkip, SpdComm.genmCellState.UnEditable_Skip, SpdComm.genmCellState.UnEditable_NoSkip))
                Next Ci
            End With
            '--------------------------------------------------------------
            '   行数分ループ
            '--------------------------------------------------------------
            With m_SpdInfo
                ' Header-level columns (slip number, direct-ship name, DATA_NO) come from
                ' g_UriHd(g_UriBd(Ri).HdIdx), so details that share a header show the same values.
                ' The hidden BdLstIdx cell gets Ri itself, and the other methods rely on it.
                For Ri As Integer = 0 To g_UriBd.Count - 1
                    '行
                    '表示
                    '売上日付
                    SpdComm.SetCellValue_Date(spd1_Main, Ri, .Fld(FieldId.MEI_END_YMD).Retu, g_UriBd(Ri).MEI_END_YMD, False)
                    '伝票№
                    SpdComm.SetCellValue_Integer(spd1_Main, Ri, .Fld(FieldId.DEN_NO).Retu, g_UriHd(g_UriBd(Ri).HdIdx).DEN_NO, False)
                    '直送先名
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.TOKSK_RM).Retu, g_UriHd(g_UriBd(Ri).HdIdx).TOKSK_RM, False)
                    '商品コード
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.HIN_CD).Retu, g_UriBd(Ri).HIN_CD, False)
                    '商品名
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.HIN_NM1).Retu, g_UriBd(Ri).HIN_NM1, False)
                    '規格
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.KIKAKU).Retu, g_UriBd(Ri).KIKAKU, False)
                    '数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, Ri, .Fld(FieldId.SUR).Retu, g_UriBd(Ri).SUR, False)
                    '返却残数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, Ri, .Fld(FieldId.HENK_ZAN_SUR).Retu, g_UriBd(Ri).HENK_ZAN_SUR, False)

                    '変動
                    '今回返却日
                    SpdComm.SetCellValue_Date(spd1_Main, Ri, .Fld(FieldId.KON_HENK_YMD).Retu, g_UriBd(Ri).KON_HENK_YMD, False)
                    '今回返却数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, Ri, .Fld(FieldId.KON_HENK_SUR).Retu, g_UriBd(Ri).KON_HENK_SUR, False)
                    '今回返却追跡コード
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.KON_TUISEKI_CD).Retu, g_UriBd(Ri).KON_TUISEKI_CD, False)

                    '非表示
                    '行データ№
                    SpdComm.SetCellValue_Integer(spd1_Main, Ri, .Fld(FieldId.BdLstIdx).Retu, Ri, False)
                    '伝票データNo
                    SpdComm.SetCellValue_Integer(spd1_Main, Ri, .Fld(FieldId.DATA_NO).Retu, g_UriHd(g_UriBd(Ri).HdIdx).DATA_NO, False)
                    '明細SEQ
                    SpdComm.SetCellValue_Decimal(spd1_Main, Ri, .Fld(FieldId.MEI_SEQ).Retu, g_UriBd(Ri).MEI_SEQ, False)
                    '商品追跡フラグ
                    SpdComm.SetCellValue_Decimal(spd1_Main, Ri, .Fld(FieldId.Hin_TUISEKI_FL).Retu, g_UriBd(Ri).Hin_TUISEKI_FL, False)
                    '出荷追跡コード
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.Syukka_TUISEKI_CD).Retu, g_UriBd(Ri).Syukka_TUISEKI_CD, False)
                    '返却追跡コード
                    SpdComm.SetCellValue_String(spd1_Main, Ri, .Fld(FieldId.Henk_TUISEKI_CD).Retu, g_UriBd(Ri).Henk_TUISEKI_CD, False)

                    ' A PI_MeiSeq of 0 (the default) or less never matches. If several details
                    ' share the sequence number, the last one in the loop sets wCurRow.
                    If PI_MeiSeq > 0 AndAlso g_UriBd(Ri).MEI_SEQ = PI_MeiSeq Then
                        wCurRow = Ri
                    End If

                Next Ri
            End With

            '***********************************************************************************
            '   先頭列の表示(グリッドの表示は毎回先頭行から表示する)
            '***********************************************************************************
            If spd1_Main.RowCount > 0 Then
                '----------------------------------------------
                '   アクティブセル設定
                '----------------------------------------------
                With Me.ResultSpread
                    '初期状態のフォーカスセット
                    Dim wRow As Integer = 0
                    ' The starting cell skips frozen rows and columns. For example, FrozenRowCount
                    ' 1 and FrozenColumnCount 2 give active cell (1, 2).
                    Dim wCol As Integer = 0
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            '   凍結行がある場合
                            wRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            '   凍結列がある場合
                            wCol = .FrozenColumnCount
                        End If
                        ' Setting this cell first and scrolling it to the top left puts the grid
                        ' at its first scrollable position before the editable cell is searched
                        ' for.
                        .SetActiveCell(wRow, wCol)
                    End With
                    '----------------------------------------------------
                    '   ３．スクロール位置の設定
                    '----------------------------------------------------
                    .ShowActiveCell(
                        FarPoint.Win.Spread.VerticalPosition.Top,
                        FarPoint.Win.Spread.HorizontalPosition.Left)

                    'フォーカスセットは、スプレッドタイトル行数と同じ行の
                    'フォーカスがセットできる項目へ
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip,
                                        m_curRow, m_curCol)

                    ' SearchNextCell, starting from (0, 0), fills m_curRow and m_curCol with the
                    ' first editable non-skip cell. A matching MEI_SEQ row replaces only the row
                    ' and keeps the searched column.
                    If wCurRow > -1 Then
                        m_curRow = wCurRow
                    End If
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' A second scroll is needed because the active cell may now be the matched
                    ' row, which could lie below the visible area.
                    .ShowActiveCell(
                        FarPoint.Win.Spread.VerticalPosition.Top,
                        FarPoint.Win.Spread.HorizontalPosition.Left)
                End With   'ResultSpread

                ' The editor is shown for the final current cell, so it matches the grid's active
                ' cell.
                ShowEditor(m_curRow, m_curCol, False)

            End If

            ' Success is reached only after the loop and the focus handling finish without an
            ' exception.
            RtnInt = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message adds the declaring
            ' type and method name to the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        SetSpdFromList = RtnInt

    End Function

    ''' <summary>
    ''' Handles a change to the current return quantity in the row starting at PI_FirstRow: it
    ''' re-applies the tracking-code cell state and stores the grid quantity into the matching
    ''' g_UriBd entry. Cells are addressed as PI_FirstRow plus each field's Dan offset, in column
    ''' Retu.
    ''' </summary>
    Private Sub SpdInput_On_KonHenkSur(ByVal PI_FirstRow As Integer)
        Dim wStr As String = ""
        Dim wKonHenkSur As Decimal
        Dim wMeiIndex As Integer
        Dim wBd As DetailRow
        wBd = New DetailRow()

        Try
            With m_SpdInfo
                wKonHenkSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FieldId.KON_HENK_SUR).Dan, .Fld(FieldId.KON_HENK_SUR).Retu)
                ' Fld(BdLstIdx) holds the g_UriBd index written at load time, so the grid row is mapped
                ' back to its list entry through that hidden value, not through the grid row
                ' number.
                wMeiIndex = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(FieldId.BdLstIdx).Dan, .Fld(FieldId.BdLstIdx).Retu)
            End With
            ' SpdSetCellState_OneLine reads the quantity cell itself, so it sees the same value
            ' that was just read into wKonHenkSur.
            SpdSetCellState_OneLine(PI_FirstRow)
            ' The entry is read into a local, changed, and stored back by index. The store-back is
            ' what puts the new quantity into g_UriBd when DetailRow is a structure.
            wBd = g_UriBd(wMeiIndex)
            wBd.KON_HENK_SUR = wKonHenkSur
            g_UriBd(wMeiIndex) = wBd
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The warning box appears only when the Catch filled wStr. Callers get no error result
            ' and continue after the box.
            If wStr <> "" Then
                MessageBox.Show(wStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets whether the row's current tracking-code cell can be edited. It is unlocked only when
    ''' the return quantity is nonzero and the item's tracking flag is Need. For example, quantity 3
    ''' with flag Need unlocks it, and quantity 0 locks it whatever the flag.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        Dim wStr As String = ""
        Dim wKonHenkSur As Decimal
        Dim wTuisekiFl As FKDef.genmTuisekiFl

        Try
            With m_SpdInfo
                wKonHenkSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FieldId.KON_HENK_SUR).Dan, .Fld(FieldId.KON_HENK_SUR).Retu)
                ' The integer cell value is assigned straight to the genmTuisekiFl enum and
                ' compared with Need below.
                wTuisekiFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(FieldId.Hin_TUISEKI_FL).Dan, .Fld(FieldId.Hin_TUISEKI_FL).Retu)
            End With

            ' A nonzero quantity with a flag other than Need leaves the cell's state unchanged.
            ' Only a zero quantity locks it explicitly.
            If wKonHenkSur <> 0 Then
                If wTuisekiFl = FKDef.genmTuisekiFl.Need Then

                    With m_SpdInfo
                        '編集可
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KON_TUISEKI_CD).Dan, .Fld(FieldId.KON_TUISEKI_CD).Retu, True)
                    End With

                End If
            Else
                With m_SpdInfo
                    '編集不可
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KON_TUISEKI_CD).Dan, .Fld(FieldId.KON_TUISEKI_CD).Retu, False)
                End With

            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If wStr <> "" Then
                MessageBox.Show(wStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected row's details into fixed cells of spd2_Main: the period at (0,1), the
    ''' note at (0,3), the names and address at (1,1) to (3,1), the delivery spec at (0,5), the
    ''' completion date at (1,5), and, under the handy option, the shipping tracking code at (4,1)
    ''' and the button cell at (4,4).
    ''' </summary>
    Private Function RefreshSyousai(ByVal PI_FirstRow As Integer) As Integer
        Dim RtnInt As Integer = -255
        Dim wStr As String = ""

        Try
            '===================================================================================
            '   初期化
            '===================================================================================
            Dim wMeiIndex As Integer
            Dim wStr2 As String

            With m_SpdInfo
                '行データ№取得
                wMeiIndex = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(FieldId.BdLstIdx).Dan, .Fld(FieldId.BdLstIdx).Retu)
            End With

            ' The period text is KIKAN cut to 8 characters, then the header's START_YMD and the
            ' detail's MEI_END_YMD inside full-width brackets. For example, a blank start and a
            ' set end give the cut KIKAN, then "（", ten spaces, "～", the slash-formatted end date
            ' and "）".
            With g_UriBd(wMeiIndex)
                '期間(先頭と最後を表示)
                wStr2 = Com06_StrCut(g_UriHd(.HdIdx).KIKAN, 8, "L", True)
                wStr2 = wStr2 & "（"
                ' A blank date becomes ten spaces instead of a formatted date, which keeps the
                ' text after it in the same column.
                If g_UriHd(.HdIdx).START_YMD.Trim() = "" Then
                    wStr2 = wStr2 & Space(10)
                Else
                    wStr2 = wStr2 & ToYMDFormat(g_UriHd(.HdIdx).START_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                wStr2 = wStr2 & "～"
                If .MEI_END_YMD.Trim() = "" Then
                    wStr2 = wStr2 & Space(10)
                Else
                    wStr2 = wStr2 & ToYMDFormat(.MEI_END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                wStr2 = wStr2 & "）"

                SpdComm.SetCellValue_String(spd2_Main, 0, 1, wStr2, False)

                '備考（明細）
                SpdComm.SetCellValue_String(spd2_Main, 0, 3, .BIKOU, False)
            End With
            ' The destination cells use the header reached through the detail's HdIdx. Each joins
            ' two name or address parts with one space.
            With g_UriHd(g_UriBd(wMeiIndex).HdIdx)
                '直送先
                SpdComm.SetCellValue_String(
                    spd2_Main _
                    , 1 _
                    , 1 _
                    , .TOKSK_NM1 & " " & .TOKSK_NM2 _
                    , False
                )
                '納入先
                SpdComm.SetCellValue_String(
                    spd2_Main _
                    , 2 _
                    , 1 _
                    , .NOUNYU_NM1 & " " & .NOUNYU_NM2 _
                    , False
                )
                '納入先住所
                SpdComm.SetCellValue_String(
                    spd2_Main _
                    , 3 _
                    , 1 _
                    , .ADR1 & " " & .ADR2 _
                    , False
                )

                '配達指定
                If .HAIT_YMD.Trim() = "" Then
                    ' The delivery spec is the date or ten spaces, a space, the time cut to 5
                    ' characters, then the category name cut to 4 characters inside 【】.
                    wStr2 = Space(10)
                Else
                    wStr2 = ToYMDFormat(.HAIT_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                wStr2 = wStr2 & " "
                wStr2 = wStr2 & Com06_StrCut(.HAIT_TIME.Trim(), 5, "L", True)
                wStr2 = wStr2 & "【" & Com06_StrCut(.HAIT_KBN_NM.Trim(), 4, "L", True) & "】"
                SpdComm.SetCellValue_String(spd2_Main, 0, 5, wStr2, False)

                '配達完了
                If g_UriBd(wMeiIndex).MEI_END_YMD.Trim() = "" Then
                    ' The delivery completion cell uses the detail's MEI_END_YMD, the same date
                    ' that closes the period text.
                    wStr2 = Space(10)
                Else
                    wStr2 = ToYMDFormat(g_UriBd(wMeiIndex).MEI_END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                wStr2 = wStr2 & " "
                SpdComm.SetCellValue_String(spd2_Main, 1, 5, wStr2, False)
            End With

            '出荷追跡コード
            If gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                ' These cells are written only when gunyHANDY_OPTION is Ari; otherwise this method
                ' leaves row 4 of the panel untouched. Cell (4,4) becomes an editable button only
                ' for set-parent details (Oya); every other detail gets a locked text cell.
                With g_UriBd(wMeiIndex)
                    SpdComm.SetCellValue_String(spd2_Main, 4, 1, .Syukka_TUISEKI_CD, False)
                    'セット親子フラグによりスタイル設定
                    If .SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
                        spd2_Main.Cells(4, 4).StyleName = C_STYLENAME_BTN_KOSEI
                        SpdComm.SetCellState_Editable(spd2_Main, 4, 4, True)
                    Else
                        spd2_Main.Cells(4, 4).StyleName = C_STYLENAME_TEXT
                        SpdComm.SetCellState_Editable(spd2_Main, 4, 4, False)
                    End If
                End With
            End If

            ' An exception skips this line, so -255 is returned after the warning box has been
            ' shown here.
            RtnInt = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If wStr <> "" Then
                MessageBox.Show(wStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        RefreshSyousai = RtnInt

    End Function
    ''' <summary>
    ''' Fills every detail with a return date and its whole remaining quantity, pushes those values
    ''' into the grid, syncs the editor, and enables the update button. For example, a remaining
    ''' quantity of 5 sets the current return quantity to 5.
    ''' </summary>
    Private Function SetKonHenk_AllRow() As Integer

        '   * 主な処理項目
        'データセット（行モード）
        Dim RtnInt As Integer = -255
        Dim wErrMsg As String = ""
        Dim wB As DetailRow
        wB = New DetailRow()

        Try
            For wMeiIndex As Integer = 0 To g_UriBd.Count - 1
                wB = g_UriBd(wMeiIndex)

                ' A blank date box means each entry gets the server time from
                ' gcnnMain.GetSvrTime(True). Otherwise the box text is copied exactly as typed.
                If txtHenYmdSet.Text.Trim() = "" Then
                    wB.KON_HENK_YMD = gcnnMain.GetSvrTime(True)
                Else
                    wB.KON_HENK_YMD = txtHenYmdSet.Text
                End If
                wB.KON_HENK_SUR = wB.HENK_ZAN_SUR

                ' The changed local is stored back by index so that g_UriBd holds the new date and
                ' quantity.
                g_UriBd(wMeiIndex) = wB

            Next

            ' If the refresh fails, its message is already in wErrMsg. Exit Try then skips the
            ' editor sync and the button change, and the Finally block shows the message.
            If RefreshSpdFromList(wErrMsg) <> 0 Then
                Exit Try
            End If

            '   スプレッド → EDITOR
            EditorUpdateFromCell()

            '更新ボタンの状態を「使用可」にする
            ChangeKosinBtnStateToCanUse()

            RtnInt = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        SetKonHenk_AllRow = RtnInt
    End Function
    ''' <summary>
    ''' Blanks the return date and sets the quantity to 0 on every detail, then refreshes the grid
    ''' and the editor. Any row whose quantity changes goes through SpdInput_On_KonHenkSur, which
    ''' locks its tracking-code cell. Unlike the set-all method, it leaves the update button as it
    ''' is.
    ''' </summary>
    Private Function ClearKonHenk_AllRow() As Integer

        '   * 主な処理項目
        'データセット（行モード）
        Dim RtnInt As Integer = -255
        Dim wErrMsg As String = ""
        Dim wB As DetailRow
        wB = New DetailRow()

        Try
            For wMeiIndex As Integer = 0 To g_UriBd.Count - 1
                wB = g_UriBd(wMeiIndex)

                wB.KON_HENK_YMD = ""
                wB.KON_HENK_SUR = 0

                g_UriBd(wMeiIndex) = wB
            Next

            ' A refresh failure returns -255 and shows its message through the Finally block,
            ' skipping the editor sync.
            If RefreshSpdFromList(wErrMsg) <> 0 Then
                Exit Try
            End If

            '   スプレッド → EDITOR
            EditorUpdateFromCell()

            RtnInt = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ClearKonHenk_AllRow = RtnInt
    End Function
    ''' <summary>
    ''' Copies only the current return date and quantity from g_UriBd into the grid. Grid row Ri
    ''' reads its list index from its own BdLstIdx cell, so it stays matched to the right entry.
    ''' This assumes the grid still has one row per g_UriBd entry.
    ''' </summary>
    Private Function RefreshSpdFromList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer = -255

        ' wIsChangeSur is passed as the last argument when each quantity is written and is read
        ' afterwards as whether that cell's value changed.
        Dim wIsChangeSur As Boolean
        Dim wRowIndex As Integer
        Try

            PO_ErrMsg = ""

            With m_SpdInfo
                '--------------------------------------------------------------
                '   行数分ループ
                '--------------------------------------------------------------
                For Ri As Integer = 0 To g_UriBd.Count - 1
                    '行データ№取得
                    wRowIndex = SpdComm.GetCellValue_Integer(
                        spd1_Main, Ri + .Fld(FieldId.BdLstIdx).Dan, .Fld(FieldId.BdLstIdx).Retu)
                    '   変動

                    '今回返却日
                    SpdComm.SetCellValue_Date(
                        spd1_Main, Ri, .Fld(FieldId.KON_HENK_YMD).Retu, g_UriBd(wRowIndex).KON_HENK_YMD, False)

                    '今回返却数量
                    SpdComm.SetCellValue_Decimal(
                        spd1_Main, Ri, .Fld(FieldId.KON_HENK_SUR).Retu, g_UriBd(wRowIndex).KON_HENK_SUR, wIsChangeSur)
                    ' Only a changed quantity triggers the row handler. It re-evaluates the
                    ' tracking-code state and writes the same quantity back to g_UriBd.
                    If wIsChangeSur Then
                        SpdInput_On_KonHenkSur(Ri)
                    End If

                Next Ri
            End With
            ' An exception leaves RtnInt at -255, and the message goes to the caller instead of a
            ' box.
            RtnInt = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        RefreshSpdFromList = RtnInt
    End Function

    ''' <summary>
    ''' Opens the history dialog for the current grid row after logging the action with the slip
    ''' number and product code. When the dialog returns OK, it reloads that row's remaining
    ''' quantity from g_UriBd and enables the update button.
    ''' </summary>
    Private Sub SubShowRireki()
        Dim wStr As String = ""
        Dim wFrm As FRM_D13_002 = Nothing

        Try
            '--------------------------------------------------------------------------------------
            '   変数定義
            '--------------------------------------------------------------------------------------
            '対象行の行データ№を取得
            Dim wMeiIndex As Integer = SpdComm.GetCellValue_Integer(
                        spd1_Main, m_curRow _
                        , m_SpdInfo.Fld(FieldId.BdLstIdx).Retu)

            ' The log's slip number is read from the grid cell, and the product code from the list
            ' entry at the row's BdLstIdx.
            FK01_WriteOpeLog(
                "履歴表示" _
                , "売上No: " & SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_SpdInfo.Fld(FieldId.DEN_NO).Retu) _
                    & ", 商品コード: " & g_UriBd(wMeiIndex).HIN_CD.Trim()
            )
            '--------------------------------------------------------------------------------------
            '   履歴画面のインスタンス生成
            '--------------------------------------------------------------------------------------
            wFrm = New FRM_D13_002(m_Kengen.Excute, wMeiIndex)

            '--------------------------------------------------------------------------------------
            '   履歴画面表示
            '--------------------------------------------------------------------------------------
            wFrm.ShowDialog(Me)

            ' Any result other than OK leaves the grid and the button unchanged; the Finally block
            ' still disposes the dialog.
            If wFrm.DialogResult <> DialogResult.OK Then
                Exit Try
            End If

            wFrm.Dispose()
            ' Clearing wFrm after disposal stops the Finally block from disposing the dialog a
            ' second time.
            wFrm = Nothing

            '選択行の残計算数量再設定
            SpdComm.SetCellValue_Decimal(
                        spd1_Main, m_curRow _
                        , m_SpdInfo.Fld(FieldId.HENK_ZAN_SUR).Retu, g_UriBd(wMeiIndex).HENK_ZAN_SUR, False)

            '更新ボタンの状態を「使用可」にする
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' This disposes the dialog on cancel or error. The inner Try ignores disposal errors
            ' so the warning below can still be shown.
            If wFrm IsNot Nothing Then
                Try
                    wFrm.Dispose()
                    wFrm = Nothing
                Catch ex As Exception
                End Try
            End If
            If wStr <> "" Then
                MessageBox.Show(wStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

End Class
