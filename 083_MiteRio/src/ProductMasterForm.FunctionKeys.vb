'------------------------------------------------------------------------------
' プロジェクト名　: FKHB
' ファイル名　　　: ProductMasterForm.vb
' 処理名　　　　　: ProductMasterForm  クラスモジュール
'------------------------------------------------------------------------------

Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Loads, edits, copies and deletes product master records on a form with two views, a
    ''' spreadsheet list and a single-record detail panel, picked by m_curTaisyo. When the load
    ''' worker finishes, its handler fills the grid from m_hinData, styles and locks the cells,
    ''' appends a blank entry row and sets the list mode. F5 validates the current view and starts
    ''' the update worker. F6 clears the view, F8 switches views, F9 deletes the shown code, F10
    ''' shows options and F11 copies a row or code. Most handlers treat btnF5.Enabled as unsaved
    ''' changes and collect errors in strMsg, which Finally shows.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strMsg As String

        ' An empty strMsg means no error box: Finally shows one only when the text is not empty.
        strMsg = ""

        Try
            ' A negative worker result means loading failed. CInt on a Nothing result gives 0, so
            ' that case counts as success. strMsg is still empty when FK01_FncToTopGamenEx is
            ' called, so after Exit Sub the Finally restores the form without showing a box.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                FK01_FncToTopGamenEx(Handle, strMsg)
                Exit Sub
            End If

            '一覧表示
            With spdMaster.ActiveSheet
                ' The grid gets one row per loaded record. SpdAddRow below adds the blank entry
                ' row after them, so a load of 3 records leaves 4 rows.
                .RowCount = m_hinData.Count

                ' With zero records, styling, filling and locking are all skipped, because every
                ' range below ends at RowCount - 1, which would be -1.
                If .RowCount <> 0 Then
                    .Cells(0, 2, .RowCount - 1, 2).StyleName = C_STYLENAME_DELCHK   '選択チェック
                    ' The broad text style covers column 3 through the last column, and the
                    ' single-column styles after it overwrite parts of that range. A new
                    ' column-specific style must therefore come after this line, or this line
                    ' would replace it.
                    .Cells(0, 3, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 19, .RowCount - 1, 19).StyleName = C_STYLENAME_TEXT_MULTILINE
                    .Cells(0, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_JUR
                    .Cells(0, 46, .RowCount - 1, 46).StyleName = C_STYLENAME_IRISUR
                    .Cells(0, 47, .RowCount - 1, 47).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 61, .RowCount - 1, 61).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 62, .RowCount - 1, 62).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 48, .RowCount - 1, 48).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, 49, .RowCount - 1, 49).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 50, .RowCount - 1, 50).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 52, .RowCount - 1, 52).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, 53, .RowCount - 1, 53).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 54, .RowCount - 1, 54).StyleName = C_STYLENAME_TEXT_RIGHT
                    ' Columns 63 to 91 are 29 columns. They take the 29 *_TNK_* values assigned in
                    ' the loop, from HGEN_TNK_NUKI through ZAIKO_TNK_NUKI.
                    .Cells(0, 63, .RowCount - 1, 91).StyleName = C_STYLENAME_TANKA
                    .Cells(0, 100, .RowCount - 1, 100).StyleName = C_STYLENAME_INTEGER

                    '一覧にデータを設定する
                    For i As Integer = 0 To m_hinData.Count - 1
                        .Cells(i, 1).Value = m_hinData(i).denCount
                        .Cells(i, 3).Text = Trim(m_hinData(i).CD)
                        .Cells(i, 4).Text = Trim(m_hinData(i).NM1)
                        .Cells(i, 5).Text = Trim(m_hinData(i).NM2)
                        .Cells(i, 6).Text = Trim(m_hinData(i).KM)
                        .Cells(i, 7).Text = Trim(m_hinData(i).RM)
                        .Cells(i, 8).Text = Trim(m_hinData(i).HIN_SYU_CD)
                        .Cells(i, 9).Text = Trim(m_hinData(i).HIN_SYU_RM)
                        .Cells(i, 10).Text = Trim(m_hinData(i).HIN_BNR_CD1)
                        .Cells(i, 11).Text = Trim(m_hinData(i).HIN_BNR_NM1)
                        .Cells(i, 12).Text = Trim(m_hinData(i).HIN_BNR_CD2)
                        .Cells(i, 13).Text = Trim(m_hinData(i).HIN_BNR_NM2)
                        .Cells(i, 14).Text = Trim(m_hinData(i).HIN_BNR_CD3)
                        .Cells(i, 15).Text = Trim(m_hinData(i).HIN_BNR_NM3)
                        .Cells(i, 16).Text = Trim(m_hinData(i).TANI_NM)
                        .Cells(i, 17).Value = m_hinData(i).TANI_JUR
                        .Cells(i, 18).Text = Trim(m_hinData(i).GAZO_PATH)
                        .Cells(i, 19).Text = Trim(m_hinData(i).COMMENT)
                        .Cells(i, 20).Text = Trim(m_hinData(i).HIN_KBN1)
                        .Cells(i, 21).Text = Trim(m_hinData(i).HIN_KBN2)
                        .Cells(i, 22).Text = Trim(m_hinData(i).HIN_KBN3)
                        .Cells(i, 23).Text = Trim(m_hinData(i).HIN_KBN4)
                        .Cells(i, 24).Text = Trim(m_hinData(i).HIN_KBN5)
                        .Cells(i, 25).Text = Trim(m_hinData(i).JIGYOU_CD)
                        .Cells(i, 26).Text = Trim(m_hinData(i).JIGYOU_RM)
                        .Cells(i, 27).Text = CStr(m_hinData(i).HAN_BNR_FL)
                        ' Coded fields fill two columns: the raw code as text, then its display
                        ' name looked up in the matching value list. For example, HAN_BNR_FL goes
                        ' to 27 and its name from m_listHanBnrFl goes to 28.
                        .Cells(i, 28).Text = MstDef.GetValListNm(m_listHanBnrFl, m_hinData(i).HAN_BNR_FL)
                        .Cells(i, 29).Text = CStr(m_hinData(i).ZAIKO_YOUHI)
                        .Cells(i, 30).Text = MstDef.GetValListNm(m_listZaikoYouhi, m_hinData(i).ZAIKO_YOUHI)
                        .Cells(i, 31).Text = CStr(m_hinData(i).TUISEKI_FL)
                        .Cells(i, 32).Text = CStr(m_hinData(i).TUISEKI_FL)
                        .Cells(i, 33).Text = MstDef.GetValListNm(m_listTuisekiFl, m_hinData(i).TUISEKI_FL)
                        ' The assignments are not in column order; columns 42 to 45 are set here
                        ' before 34 to 41. Only the index decides where a value lands.
                        .Cells(i, 42).Text = Trim(m_hinData(i).KAZEI_URICD)
                        .Cells(i, 43).Text = Trim(m_hinData(i).KAZEI_URIRM)
                        .Cells(i, 44).Text = Trim(m_hinData(i).KAZEI_SIRCD)
                        .Cells(i, 45).Text = Trim(m_hinData(i).KAZEI_SIRRM)
                        .Cells(i, 34).Text = CStr(m_hinData(i).KNG_HSU_FL)
                        .Cells(i, 35).Text = MstDef.GetValListNm(m_listKngHsuFl, m_hinData(i).KNG_HSU_FL)
                        .Cells(i, 36).Text = CStr(m_hinData(i).KAKERITU_YOUHI)
                        .Cells(i, 37).Text = MstDef.GetValListNm(m_listKakerituYouhi, m_hinData(i).KAKERITU_YOUHI)
                        .Cells(i, 38).Text = CStr(m_hinData(i).GENKA_HOU)
                        .Cells(i, 39).Text = MstDef.GetValListNm(m_listGenkaHou, m_hinData(i).GENKA_HOU)
                        .Cells(i, 40).Text = CStr(m_hinData(i).TANA_HOU)
                        .Cells(i, 41).Text = MstDef.GetValListNm(m_listTanaHou, m_hinData(i).TANA_HOU)
                        .Cells(i, 48).Value = m_hinData(i).SYOKEIHI_FL
                        .Cells(i, 49).Text = Trim(m_hinData(i).BUGYO_KARI_KMK)
                        .Cells(i, 50).Text = Trim(m_hinData(i).DAIJIN_KARI_KMK)
                        .Cells(i, 51).Text = Trim(m_hinData(i).YAYOI_KARI_KMK)
                        .Cells(i, 52).Value = m_hinData(i).YAYOI_KARI_HJO_FL
                        .Cells(i, 53).Text = Trim(m_hinData(i).BUGYO_KARI_HJO)
                        .Cells(i, 54).Text = Trim(m_hinData(i).DAIJIN_KARI_HJO)
                        .Cells(i, 55).Text = Trim(m_hinData(i).YAYOI_KARI_HJO)
                        .Cells(i, 56).Text = Trim(m_hinData(i).TOKSK_CD)
                        .Cells(i, 57).Text = Trim(m_hinData(i).TOKSK_RM)
                        .Cells(i, 58).Text = Trim(m_hinData(i).SIRSK_CD)
                        .Cells(i, 59).Text = Trim(m_hinData(i).SIRSK_RM)
                        .Cells(i, 46).Value = m_hinData(i).HIRI_SUR
                        .Cells(i, 47).Value = m_hinData(i).LEAD_TIME
                        ' Only SYUTOKU_YMD passes through Com06_DayFmt. TRK_YMD and MNT_YMD
                        ' further down are written to columns 97 and 98 unchanged.
                        .Cells(i, 60).Text = Com06_DayFmt(m_hinData(i).SYUTOKU_YMD)
                        .Cells(i, 61).Value = m_hinData(i).SYUTOKU_KIN
                        .Cells(i, 62).Value = m_hinData(i).TAIYO_NENSU
                        .Cells(i, 63).Value = m_hinData(i).HGEN_TNK_NUKI
                        .Cells(i, 64).Value = m_hinData(i).HURI_TNK_NUKI
                        .Cells(i, 65).Value = m_hinData(i).HURI_TNK_KOMI
                        .Cells(i, 66).Value = m_hinData(i).URI_TNK1_NUKI
                        .Cells(i, 67).Value = m_hinData(i).URI_TNK1_KOMI
                        .Cells(i, 68).Value = m_hinData(i).URI_TNK2_NUKI
                        .Cells(i, 69).Value = m_hinData(i).URI_TNK2_KOMI
                        .Cells(i, 70).Value = m_hinData(i).URI_TNK3_NUKI
                        .Cells(i, 71).Value = m_hinData(i).URI_TNK3_KOMI
                        .Cells(i, 72).Value = m_hinData(i).URI_TNK4_NUKI
                        .Cells(i, 73).Value = m_hinData(i).URI_TNK4_KOMI
                        .Cells(i, 74).Value = m_hinData(i).HSIR_TNK_NUKI
                        .Cells(i, 75).Value = m_hinData(i).HSIR_TNK_KOMI
                        .Cells(i, 76).Value = m_hinData(i).HGEN_TNK_NUKI_RENT
                        .Cells(i, 77).Value = m_hinData(i).HURI_TNK_NUKI_RENT
                        .Cells(i, 78).Value = m_hinData(i).HURI_TNK_KOMI_RENT
                        .Cells(i, 79).Value = m_hinData(i).URI_TNK1_NUKI_RENT
                        .Cells(i, 80).Value = m_hinData(i).URI_TNK1_KOMI_RENT
                        .Cells(i, 81).Value = m_hinData(i).URI_TNK2_NUKI_RENT
                        .Cells(i, 82).Value = m_hinData(i).URI_TNK2_KOMI_RENT
                        .Cells(i, 83).Value = m_hinData(i).URI_TNK3_NUKI_RENT
                        .Cells(i, 84).Value = m_hinData(i).URI_TNK3_KOMI_RENT
                        .Cells(i, 85).Value = m_hinData(i).URI_TNK4_NUKI_RENT
                        .Cells(i, 86).Value = m_hinData(i).URI_TNK4_KOMI_RENT
                        .Cells(i, 87).Value = m_hinData(i).HSIR_TNK_NUKI_RENT
                        .Cells(i, 88).Value = m_hinData(i).HSIR_TNK_KOMI_RENT
                        .Cells(i, 89).Value = m_hinData(i).MESSON_TNK_NUKI
                        .Cells(i, 90).Value = m_hinData(i).MESSON_TNK_KOMI
                        .Cells(i, 91).Value = m_hinData(i).ZAIKO_TNK_NUKI
                        .Cells(i, 94).Text = Trim(m_hinData(i).BIKOU)
                        .Cells(i, 95).Text = Trim(m_hinData(i).BIKOU2)
                        .Cells(i, 96).Text = Trim(m_hinData(i).BIKOU3)
                        .Cells(i, 92).Text = CStr(m_hinData(i).SIYO_KBN)
                        .Cells(i, 93).Text = MstDef.GetValListNm(m_listSiyoKbn, m_hinData(i).SIYO_KBN)
                        .Cells(i, 97).Text = m_hinData(i).TRK_YMD
                        .Cells(i, 98).Text = m_hinData(i).MNT_YMD
                        .Cells(i, 99).Text = m_hinData(i).INPMAN
                        .Cells(i, 100).Value = m_hinData(i).CNTER
                    Next i

                    'セルのロックを設定する
                    If SetSpdCellLock(0, .RowCount - 1, strMsg) < 0 Then
                        Exit Sub
                    End If
                End If
            End With

            '明細の最後の行に新規行を追加する
            If SpdAddRow() < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'プログレス画像終了
            Ani_ProgressRev1.EndDsp()

            SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)

            ' Activating column 5 at top-left scrolls the grid to its top-left corner. Moving to
            ' column 2 with Nearest then keeps that scroll and puts focus and the editor on the
            ' check column of row 0.
            spdMaster.ActiveSheet.SetActiveCell(0, 5)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ShowEditor(0, 2)

            ' The list mode is set last, only after the grid is filled and positioned. Any earlier
            ' Exit Sub skips this line.
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method, so the message names the class
            ' and the method where the error happened.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            ' Finally runs on every path, including the early Exit Sub calls, so the form is
            ' always enabled again and the progress display stopped.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'プログレス画像終了
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the current view and then starts bgWorkerKousin. bStart records whether the worker
    ''' was started. If so, Finally leaves the form disabled and the progress display running. After
    ''' a failed check or an exception, Finally restores both here.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String

        strMsg = ""

        Dim bStart As Boolean = False

        Try
            HideEditor(True)

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            ' The check depends on the current view. For any other m_curTaisyo value, neither
            ' check runs and the worker is started anyway.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    ' Exit Try with bStart still False makes Finally re-enable the form and stop
                    ' the progress display.
                    If FncErrCheckItiran() < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.Detail
                    If FncErrCheckKobetu() < 0 Then
                        Exit Try
                    End If
            End Select

            '更新処理実行
            bStart = True
            ' bStart is set before the worker starts, so a launched worker is never followed by
            ' the form being re-enabled here.
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            If bStart = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the current view after a discard confirmation whenever btnF5 is enabled. The list is
    ''' emptied down to one blank row, and the detail panel is reset and set to KobetuInit mode.
    ''' Answering No puts focus back where the user was.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim strMsg As String

        strMsg = ""

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    'データが変更されている状態かの確認
                    HideEditor(True)

                    If btnF5.Enabled = True Then
                        ' The default button here is Button1, so Enter confirms the discard. F8
                        ' defaults to Button2, so Enter there keeps the input.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                            ' A negative m_curRow means no cell is remembered, so the editor falls
                            ' back to row 0, column 3.
                            If m_curRow < 0 Then
                                ShowEditor(0, 3)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If

                            Exit Try
                        End If
                    End If

                    ' Setting RowCount to 0 removes every row, including the old blank row.
                    ' SpdAddRow then creates a single new blank row.
                    spdMaster.ActiveSheet.RowCount = 0

                    '明細の最後の行に新規行を追加する
                    SpdAddRow()

                    ' Same scroll-then-focus order as after loading: scroll to top-left, then put
                    ' focus and the editor on column 2 of row 0.
                    spdMaster.ActiveSheet.SetActiveCell(0, 5)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    spdMaster.ActiveSheet.SetActiveCell(0, 2)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    ShowEditor(0, 2)

                    lblSetumei.Text = ""
                    lblCurrentName.Text = ""

                    txtJoken.Text = ""
                    ' txtJoken is cleared above and then takes focus, so typing starts from an
                    ' empty field.
                    ActiveControl = txtJoken

                    SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Detail

                    'データが変更されている状態かの確認
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                            ' After declining, focus returns to txtNm1 and the detail fields stay
                            ' as they are.
                            ActiveControl = txtNm1
                            Exit Try
                        End If
                    End If

                    ' The detail controls are reset first, then focus moves to txtCd, and the mode
                    ' is set to KobetuInit last.
                    KobetuInitContorl()

                    ActiveControl = txtCd

                    SubChangeMode(MyMode.KobetuInit)

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'プログレス画像終了
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' Switches between the list and the detail panel. Unsaved changes need confirmation, with No
    ''' as the default. From the list, the detail panel opens for the code in column 3 of the
    ''' remembered row; from the detail panel, the list is shown again.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        Dim strMsg As String

        strMsg = ""

        Try
            'データが変更されている状態かの確認
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ' After declining in the list, the editor reopens on the active cell.
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Detail
                            ' After declining in the detail view, focus goes to txtCd when it is
                            ' editable, and otherwise to txtNm1.
                            If txtCd.ReadOnly = False Then
                                ActiveControl = txtCd
                            Else
                                ActiveControl = txtNm1
                            End If
                    End Select

                    Exit Try
                End If
            End If

            If m_curTaisyo = enmTaisyo.Itiran Then
                HideEditor(True)

                ' Only an m_curRow from 0 to RowCount - 1 is read. With 5 rows, rows 0 to 4 pass
                ' their column-3 text, while -1 or 5 opens the panel with an empty code.
                If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                    ShowKobetuPanel(SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 3))
                Else
                    ShowKobetuPanel("")
                End If
            Else
                ShowItiranPanel()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'プログレス画像終了
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the product whose code is in txtCd after a confirmation that defaults to No. The
    ''' form is disabled during the delete. When FncDelete succeeds, the detail panel is reloaded
    ''' with an empty code.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim strMsg As String

        strMsg = ""

        Try
            If MessageBox.Show("表示中の商品を削除してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                ActiveControl = txtNm1
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The operation log is written before the delete is tried, so a failed delete still
            ' leaves a log entry.
            FK01_WriteOpeLog("削除", "商品コード: " & txtCd.Text)

            ' A negative result skips the panel refresh. Finally then restores the form and shows
            ' any text left in strMsg.
            If _productData.FncDelete(txtCd.Text, True, strMsg) < 0 Then
                Exit Try
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'プログレス画像終了
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens ProductOptionsDialog modally and marks the F10 button InUse while it is open. The
    ''' dialog is disposed and the button set back to CanUse after it closes.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim frmOption As New ProductOptionsDialog

        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)

        frmOption.ShowDialog(Me)

        frmOption.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' Copies data. In the list, the active record's columns 3 to 93 go into the blank last row,
    ''' which becomes a changed row, and a new blank row is added. In the detail view, a dialog
    ''' prefilled with the current code supplies the new code, and the other fields on screen are
    ''' kept for a new record.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String
        Dim frmNewHin As NewProductDialog = Nothing

        strMsg = ""

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet
                        '選択行が新規行の場合は処理を実行しない
                        If .ActiveRowIndex = .RowCount - 1 Then
                            Exit Try
                        End If

                        HideEditor(True)

                        '一覧の最後の行にコピーを追加
                        Dim newRow As Integer = .RowCount - 1
                        ' Example: with 6 rows and row 2 active, newRow is 5, row 2 is copied into
                        ' row 5, and SpdAddRow makes row 6 the new blank row.
                        Dim curRow As Integer = .ActiveRowIndex

                        ' Only columns 3 to 93 are copied. Columns 94 to 100, which hold BIKOU to
                        ' BIKOU3, TRK_YMD, MNT_YMD, INPMAN and CNTER, and columns 1 and 2 are left
                        ' as the blank row had them.
                        For iCol As Integer = 3 To 93
                            .Cells(newRow, iCol).Value = .Cells(curRow, iCol).Value
                        Next

                        '明細の最後の行に新規行を追加する
                        If SpdAddRow() < 0 Then
                            Exit Try
                        End If

                        '背景色設定
                        .RowHeader.Rows(newRow).BackColor = FK01.gcolorChangeRow

                        spdMaster.ActiveSheet.SetActiveCell(newRow, 5)
                        spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                        spdMaster.ActiveSheet.SetActiveCell(newRow, 2)
                        spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        ' The editor opens on column 3 of the copy, the code column, and
                        ' ShowSetumei is called for that same cell.
                        ShowEditor(newRow, 3)
                        ShowSetumei(newRow, 3)

                    End With

                    ' The list mode changes only after the copy and the new blank row both
                    ' succeed. An Exit Try above skips it.
                    SubChangeMode(MyMode.ItiranChanged)
                Case enmTaisyo.Detail
                    '明細から行コピー
                    frmNewHin = New NewProductDialog

                    ' The dialog starts with the current code, and its text box supplies the new
                    ' code when the user presses OK.
                    frmNewHin.txtNewHinCd.Text = txtCd.Text

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)

                    If frmNewHin.ShowDialog(Me) <> DialogResult.OK Then
                        frmNewHin.Dispose()
                        frmNewHin = Nothing

                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        ' Exit Sub still runs Finally. frmNewHin is already Nothing here, so it is not
                        ' disposed twice.
                        Exit Sub
                    End If

                    '登録モードに変更
                    lblMode.Text = "新規"
                    ' Only the mode label, the code and the maintenance labels change. The other
                    ' detail fields keep the copied product's values for the new record.
                    lblMode.BackColor = FK01.gcolorModeNew

                    '新規行の商品コード設定
                    txtCd.Text = frmNewHin.txtNewHinCd.Text

                    'テキストボックスの設定を初期化
                    MaintenanceDateLabel.Text = ""
                    lblInpman.Text = ""
                    ' The maintenance date and the input person are cleared, and the update count
                    ' is shown as 0回.
                    lblCnter.Text = "0回"

                    ExpenseFlagCheck.Enabled = True
                    ExpenseFlagCheck.BackColor = Color.Transparent
                    ' The CheckedChanged handler is called directly with Nothing arguments, so its
                    ' logic runs for the current check state without a user click.
                    chkSyokeihiFl_CheckedChanged(Nothing, Nothing)

                    frmNewHin.Dispose()
                    frmNewHin = Nothing

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ActiveControl = txtNm1

                    ' Focus goes to txtNm1, and the detail view is set to KobetuAdd mode last.
                    SubChangeMode(MyMode.KobetuAdd)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            ' Unlike the other handlers, this Finally does not re-enable the form, because F11
            ' never disables it.
            If strMsg <> "" Then MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' frmNewHin is still set here only when an exception happened while the dialog was in use. The
            ' normal paths already disposed it and set it to Nothing.
            If Not frmNewHin Is Nothing Then
                frmNewHin.Dispose()
                frmNewHin = Nothing
            End If
        End Try
    End Sub

End Class
