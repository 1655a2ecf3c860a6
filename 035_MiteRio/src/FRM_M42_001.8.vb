Imports FarPoint.Win.Spread

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Runs on the UI thread after the display worker finishes. It fills the grid from
    ''' m_sirskData, one row per record, and then appends a blank entry row.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim errMsg As String = ""
        Dim hdlFrm As IntPtr
        Dim sprSheet As SheetView
        Dim i As Integer

        Try
            'DBアクセス中にエラーが発生した場合
            If CInt(e.Result) < 0 Then
                ' A negative worker result means the database read failed. The screen goes
                ' into the init-error state and returns to the top screen, and no message box
                ' is shown here because errMsg stays empty.
                SubChangeMode(MyMode.InitErr)
                hdlFrm = Me.Handle
                FK01.FK01_FncToTopGamenEx(hdlFrm, errMsg)
                Exit Try
            End If

            sprSheet = spdMaster.ActiveSheet
            With sprSheet
                .RowCount = m_sirskData.Count

                If .RowCount <> 0 Then
                    '削除レコードの表示を設定する.
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                    ' The text style covers columns 2 to the last column and must be applied
                    ' first. The numeric and right-aligned styles below overwrite single
                    ' columns of it, so reversing the order would turn them back into text.
                    .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    ' These column numbers are fixed positions in the sheet layout and must
                    ' match the cell assignments in the loop.
                    .Cells(0, 61, .RowCount - 1, 61).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 53, .RowCount - 1, 53).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 56, .RowCount - 1, 56).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 87, .RowCount - 1, 87).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 91, .RowCount - 1, 91).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 95, .RowCount - 1, 95).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 68, .RowCount - 1, 68).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 67, .RowCount - 1, 67).StyleName = C_STYLENAME_TEXT_RIGHT

                    For i = 0 To m_sirskData.Count - 1
                        .Cells(i, 2).Text = Trim(m_sirskData(i).CD)
                        .Cells(i, 3).Text = Trim(m_sirskData(i).NM1)
                        .Cells(i, 4).Text = Trim(m_sirskData(i).NM2)
                        .Cells(i, 5).Text = Trim(m_sirskData(i).KEISYO_NM)
                        .Cells(i, 6).Text = Trim(m_sirskData(i).RM)
                        .Cells(i, 7).Text = Trim(m_sirskData(i).KM)
                        .Cells(i, 8).Text = Trim(m_sirskData(i).POST_NO)
                        .Cells(i, 9).Text = Trim(m_sirskData(i).ADR1)
                        .Cells(i, 10).Text = Trim(m_sirskData(i).ADR2)
                        .Cells(i, 11).Text = Trim(m_sirskData(i).TELNO)
                        .Cells(i, 12).Text = Trim(m_sirskData(i).FAXNO)
                        .Cells(i, 13).Text = Trim(m_sirskData(i).MAIL)
                        .Cells(i, 14).Text = Trim(m_sirskData(i).URL)
                        .Cells(i, 15).Text = Trim(m_sirskData(i).BIKOU)
                        .Cells(i, 16).Text = Trim(m_sirskData(i).BIKOU2)
                        .Cells(i, 17).Text = Trim(m_sirskData(i).BIKOU3)
                        '仕入先区分(1-5)
                        .Cells(i, 18).Text = Trim(m_sirskData(i).SIRSK_KBN1)
                        .Cells(i, 19).Text = Trim(m_sirskData(i).SIRSK_KBN2)
                        .Cells(i, 20).Text = Trim(m_sirskData(i).SIRSK_KBN3)
                        .Cells(i, 21).Text = Trim(m_sirskData(i).SIRSK_KBN4)
                        .Cells(i, 22).Text = Trim(m_sirskData(i).SIRSK_KBN5)
                        ' 事業区分(23-24)
                        .Cells(i, 23).Text = Trim(m_sirskData(i).JIGYOU_CD)
                        .Cells(i, 24).Text = Trim(m_sirskData(i).JIGYOU_RM)
                        .Cells(i, 25).Text = Trim(m_sirskData(i).SIRSK_BNR_CD)
                        .Cells(i, 26).Text = Trim(m_sirskData(i).SIRSK_BNR_NM)
                        '営業担当区分(27-28)
                        .Cells(i, 27).Text = Trim(m_sirskData(i).EIG_TNT_CD)
                        .Cells(i, 28).Text = Trim(m_sirskData(i).EIG_TNT_RM)
                        '仕入先種別(29-30)
                        .Cells(i, 29).Text = m_sirskData(i).SIRSK_SYUBETU
                        ' Code and display name sit in adjacent columns, with the code on the
                        ' left and the name from the value list on the right. The same pairing
                        ' is used for the other flag columns.
                        .Cells(i, 30).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSirskSyubetu, m_sirskData(i).SIRSK_SYUBETU)
                        .Cells(i, 31).Text = Trim(m_sirskData(i).TIKU_CD)
                        .Cells(i, 32).Text = Trim(m_sirskData(i).TIKU_NM)
                        ' 親子情報(33-34)
                        .Cells(i, 33).Text = m_sirskData(i).OYA_FL
                        .Cells(i, 34).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSihSiyoKbn, m_sirskData(i).OYA_FL)
                        '支払先(35)
                        .Cells(i, 35).Text = Trim(m_sirskData(i).SIHSK_CD)
                        '締め日(36)
                        .Cells(i, 36).Value = m_sirskData(i).SIME_TYPE
                        '回収月(38-39)
                        .Cells(i, 38).Text = m_sirskData(i).KAISYU_CD_TUDO.Trim()
                        .Cells(i, 39).Text = m_sirskData(i).KAISYU_NM_TUDO.Trim()
                        '回収日(40)
                        .Cells(i, 40).Value = m_sirskData(i).SIME_YMD1
                        '回収サイトコード(41-42)
                        .Cells(i, 41).Text = m_sirskData(i).KAISYU_CD1.Trim()
                        .Cells(i, 42).Text = m_sirskData(i).KAISYU_NM1.Trim()

                        ' Column 37 is filled after the closing and collection columns 36 and
                        ' 38 to 42. It is built from the row index rather than from a single
                        ' field.
                        .Cells(i, 37).Text = CreateSimeTypeString(i)

                        '税処理区分(43-44)
                        .Cells(i, 43).Text = m_sirskData(i).TAX_PROC_FL
                        .Cells(i, 44).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTaxProcFl, m_sirskData(i).TAX_PROC_FL)
                        '原価掛け(45-46)
                        .Cells(i, 45).Text = m_sirskData(i).GENKAKE_FL
                        .Cells(i, 46).Text = MstDef.GetValListNm(MDL_M42_Main.m_listGenkakeFl, m_sirskData(i).GENKAKE_FL)
                        '税端数区分(47-48)
                        .Cells(i, 47).Text = m_sirskData(i).TAX_HSU_FL
                        .Cells(i, 48).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTaxHsuFl, m_sirskData(i).TAX_HSU_FL)
                        '金額端数区分(49-50)
                        .Cells(i, 49).Text = m_sirskData(i).KNG_HSU_FL
                        .Cells(i, 50).Text = MstDef.GetValListNm(MDL_M42_Main.m_listKngHsuFL, m_sirskData(i).KNG_HSU_FL)
                        '単価種類(51-53)
                        .Cells(i, 51).Text = m_sirskData(i).TKA_SYURUI
                        .Cells(i, 52).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyurui, m_sirskData(i).TKA_SYURUI)
                        .Cells(i, 53).Value = m_sirskData(i).TKA_KAKE_RATE
                        .Cells(i, 54).Text = m_sirskData(i).TKA_SYURUI_RENT
                        .Cells(i, 55).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyuruiRent, m_sirskData(i).TKA_SYURUI_RENT)
                        .Cells(i, 56).Value = m_sirskData(i).TKA_KAKE_RATE_RENT
                        '注釈印字区分(57-58)
                        .Cells(i, 57).Text = m_sirskData(i).CHU_PRN_FL
                        .Cells(i, 58).Text = MstDef.GetValListNm(MDL_M42_Main.m_listChuPrnFl, m_sirskData(i).CHU_PRN_FL)
                        '手数料区分(59-60)
                        .Cells(i, 59).Text = m_sirskData(i).TESUURYO_FL
                        .Cells(i, 60).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTesuuryoFl, m_sirskData(i).TESUURYO_FL)
                        .Cells(i, 61).Value = m_sirskData(i).TEGATA_SITE
                        '支払系情報'
                        .Cells(i, 62).Text = Trim(m_sirskData(i).KOZA_CD)
                        .Cells(i, 63).Text = Trim(m_sirskData(i).KOZA_NM)
                        .Cells(i, 64).Text = Trim(m_sirskData(i).SOUSAI_TOKSK_CD)
                        .Cells(i, 65).Text = Trim(m_sirskData(i).SOUSAI_TOKSK_RM)

                        .Cells(i, 66).Text = m_sirskData(i).YAYOI_HJO
                        .Cells(i, 68).Text = Trim(m_sirskData(i).BUGYO_TORISK)
                        .Cells(i, 67).Text = m_sirskData(i).DAIJIN_HJO

                        .Cells(i, 69).Text = m_sirskData(i).SIYO_KBN
                        .Cells(i, 70).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSiyoKbn, m_sirskData(i).SIYO_KBN)

                        .Cells(i, 71).Text = m_sirskData(i).FB_FL
                        .Cells(i, 72).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbFl, m_sirskData(i).FB_FL)
                        .Cells(i, 73).Text = Trim(m_sirskData(i).FB_BANK_CD)
                        .Cells(i, 74).Text = Trim(m_sirskData(i).FB_BANK_NM)
                        .Cells(i, 75).Text = Trim(m_sirskData(i).FB_BANK_KN)
                        .Cells(i, 76).Text = Trim(m_sirskData(i).FB_SITEN_CD)
                        .Cells(i, 77).Text = Trim(m_sirskData(i).FB_SITEN_NM)
                        .Cells(i, 78).Text = Trim(m_sirskData(i).FB_SITEN_KN)
                        .Cells(i, 79).Text = Trim(m_sirskData(i).FB_KOZA_NO)
                        .Cells(i, 80).Text = m_sirskData(i).FB_KOZA_SYU
                        .Cells(i, 81).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbKozaSyu, m_sirskData(i).FB_KOZA_SYU)
                        .Cells(i, 82).Text = Trim(m_sirskData(i).FB_KOZA_KN)

                        .Cells(i, 83).Text = m_sirskData(i).FB_TAKO_FL
                        .Cells(i, 84).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbTakoFl, m_sirskData(i).FB_TAKO_FL)

                        .Cells(i, 85).Text = m_sirskData(i).FB_TESURYO_FL
                        .Cells(i, 86).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbTesuryoFl, m_sirskData(i).FB_TESURYO_FL)
                        .Cells(i, 87).Value = CStr(m_sirskData(i).FB_TESURYO)

                        .Cells(i, 88).Text = m_sirskData(i).FB_FURI_HOU_FL
                        .Cells(i, 89).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbFuriHouFl, m_sirskData(i).FB_FURI_HOU_FL)

                        .Cells(i, 90).Text = CreateSeiqSimString(m_sirskData(i).SHA_SIM_YMD, m_sirskData(i).SHA_FL)
                        .Cells(i, 91).Text = m_sirskData(i).HINDO
                        .Cells(i, 92).Text = m_sirskData(i).TRK_YMD
                        .Cells(i, 93).Text = m_sirskData(i).MNT_YMD
                        .Cells(i, 94).Text = m_sirskData(i).INPMAN
                        .Cells(i, 95).Value = m_sirskData(i).CNTER
                    Next

                    ' Cells are locked only when data rows exist, over the range 0 to RowCount
                    ' - 1. The blank entry row added next stays unlocked.
                    If SetSpdCellLock(0, .RowCount - 1, errMsg) < 0 Then Exit Try
                End If
            End With
            ' The grid always ends with one blank entry row, even with no data, so row 0
            ' exists for the cell moves below.
            If SpdAddRow() < 0 Then Exit Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            With spdMaster.ActiveSheet
                SetCurrentName(.ActiveRowIndex)
            End With
            ' Moving to column 4 with Top/Left scrolls the view to the first row and leftmost
            ' columns. Moving to column 1 with Nearest then leaves the view where it is.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)

            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ShowEditor(0, 1)
            ShowSetumei(0, 1)

            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method
            ' rather than where the exception was raised.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Runs on every exit, including Exit Try after a failed lock or row add.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Save (F5). Checks input for the current view, list or detail, and then starts the update
    ''' worker.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim errMsg As String = ""
        Dim blnBgWorkerRun As Boolean = False

        Try
            ' The editor is hidden before the checks run on the sheet.
            HideEditor(True)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    ' A failed check exits without starting the worker, and Finally restores
                    ' the form.
                    If FncErrCheckItiran() < 0 Then Exit Try
                Case enmTaisyo.Kobetu
                    If FncErrCheckKobetu() < 0 Then Exit Try
            End Select

            ' Once the worker has been started, Finally no longer resets the cursor and
            ' progress display.
            blnBgWorkerRun = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnBgWorkerRun = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF6Syori()
        Dim errMsg As String = ""

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    HideEditor(True)
                    ' Confirmation is asked only while F5 is enabled. Otherwise the list is
                    ' cleared without asking.
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            ' With no recorded cell, the editor reopens at row 0, column 2.
                            If m_curRow < 0 Then
                                ShowEditor(0, 2)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            Exit Try
                        End If
                    End If

                    '一覧をクリア
                    spdMaster.ActiveSheet.RowCount = 0

                    ' Clearing leaves zero rows, so the blank entry row must be added back
                    ' before row 0 is selected.
                    SpdAddRow()

                    ' Stepping past the frozen columns and then back to column 1 scrolls the
                    ' view to the left edge.
                    spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount + 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    ShowEditor(0, 1)

                    lblSetumei.Text = ""
                    lblCurrentName.Text = ""
                    txtJoken.Text = ""

                    Me.ActiveControl = txtJoken
                    SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Kobetu
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Try
                        End If
                    End If

                    ' Clears the detail fields and returns focus to the code box for a fresh
                    ' entry.
                    KobetuInitContorl()
                    Me.ActiveControl = txtCd
                    SubChangeMode(MyMode.KobetuInit)
            End Select

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()
        '再利用しないが、virtualでバインドされているため定義
    End Sub

    ''' <summary>
    ''' Toggles between the list view and the detail view (F8).
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        Dim errMsg As String = ""
        Dim ksrId As String

        Try
            If btnF5.Enabled = True Then
                ' Button2 makes No the default, so pressing Enter keeps the unsaved input.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Kobetu
                            ' A read-only code box means an existing record is shown, so focus
                            ' goes to the name instead.
                            If txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select
                    Exit Try
                End If
            End If

            If m_curTaisyo = enmTaisyo.Itiran Then
                HideEditor(True)

                ' m_curRow must be inside 0 to RowCount - 1. Otherwise an empty code opens an
                ' empty detail panel.
                If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                    ' Column 2 holds the supplier code, as filled in the display handler.
                    ksrId = SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2)
                    ShowKobetuPanel(ksrId)
                Else
                    ShowKobetuPanel("")
                End If
            Else
                ShowItiranPanel()
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF9Syori()
        Dim errMsg As String = ""
        ' Passed unchanged to FncDelete as True.
        Dim flt_dataAllDelete As Boolean = True

        Try
            If MessageBox.Show("表示中の仕入先を削除してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '操作ログ出力
            FK01.FK01_WriteOpeLog("削除", "仕入先コード: " & txtCd.Text)

            ' On a negative result the message in errMsg is shown by Finally, and the panel
            ' keeps the record.
            If MDL_M42_Main.m_clsSirsk.FncDelete(txtCd.Text, flt_dataAllDelete, errMsg) < 0 Then Exit Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' The detail panel is reset only after a successful delete.
            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF10Syori()
        ' Opens FRM_M42_002 as a modal dialog and disposes of it after it closes.
        Dim p_frmM04_002 As New FRM_M42_002

        ' F10 is marked in use while the dialog is open and set back to usable after it
        ' closes.
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse)
        p_frmM04_002.ShowDialog(Me)
        p_frmM04_002.Dispose()
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' Copy (F11). In the list view it copies the active row into the blank entry row. In the
    ''' detail view it starts a new record under a code chosen in FRM_M42_004.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim errMsg As String = ""
        Dim intNewRow As Integer
        Dim intActRow As Integer
        Dim i As Integer
        Dim frmM42_004 As FRM_M42_004 = Nothing

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet
                        ' The last row is the blank entry row, so there is nothing to copy
                        ' from it.
                        If .ActiveRowIndex = .RowCount - 1 Then Exit Try

                        HideEditor(True)

                        ' The target is the current blank entry row, and a new blank row is
                        ' appended after it.
                        intNewRow = .RowCount - 1
                        intActRow = .ActiveRowIndex
                        ' Only columns 2 to 70 are copied, from the supplier code through the
                        ' usage flag. The bank transfer columns, dates, input person and
                        ' counter (71 to 95) stay blank on the copy.
                        For i = 2 To 70
                            .Cells(intNewRow, i).Value = .Cells(intActRow, i).Value
                        Next

                        ' The copied row gets the same cell locks as loaded rows before the
                        ' next blank row is added.
                        If SetSpdCellLock(intNewRow, intNewRow, errMsg) < 0 Then Exit Try
                        If SpdAddRow() < 0 Then Exit Try
                        ' The row header is marked with the changed-row colour.
                        .RowHeader.Rows(intNewRow).BackColor = FK01.gcolorChangeRow

                        spdMaster.ActiveSheet.SetActiveCell(intNewRow, 6)
                        spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                        spdMaster.ActiveSheet.SetActiveCell(intNewRow, 1)
                        spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        ' Editing starts on column 2, the supplier code.
                        ShowEditor(intNewRow, 2)
                        ShowSetumei(intNewRow, 2)
                    End With

                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu
                    frmM42_004 = New FRM_M42_004
                    ' The dialog opens with the current code as its starting value.
                    frmM42_004.txtNewSirskCd.Text = txtCd.Text

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.InUse)

                    ' On cancel the dialog is disposed of, F11 is restored and the screen is
                    ' left as it was.
                    If frmM42_004.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frmM42_004.Dispose()
                        frmM42_004 = Nothing

                        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
                        Exit Try
                    End If

                    ' Only the code, maintenance date, input person and counter are reset
                    ' here. All other detail fields keep their current values for the new
                    ' record.
                    lblMode.Text = "新規"
                    lblMode.BackColor = FK01.gcolorModeNew
                    txtCd.Text = frmM42_004.txtNewSirskCd.Text
                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    ' Cleared to Nothing so Finally does not dispose of the dialog a second
                    ' time. Finally only does so when an exception skipped this line.
                    frmM42_004.Dispose()
                    frmM42_004 = Nothing

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    Me.ActiveControl = txtNm1

                    SubChangeMode(MyMode.KobetuAdd)
            End Select

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmM42_004 IsNot Nothing Then
                frmM42_004.Dispose()
                frmM42_004 = Nothing
            End If
        End Try

    End Sub

End Class
