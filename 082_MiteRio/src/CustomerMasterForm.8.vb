Imports FarPoint.Win.Spread.CellType

Partial Public Class CustomerMasterForm
    Inherits BaseForm

    'Spreadの列Index

#Region "FKキー処理"

    Protected Overrides Sub SubF8Syori()
        Dim wkMsg As String = ""

        Try
            ' An enabled btnF5 is taken as unsaved input. No is the default answer; it keeps the
            ' data and puts focus back on the grid cell, or on the code box, or on the name box
            ' when the code is read-only.
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Kobetu
                            If Me.txtCd.ReadOnly = False Then
                                Me.ActiveControl = Me.txtCd
                            Else
                                Me.ActiveControl = Me.txtNm1
                            End If
                    End Select

                    Exit Sub
                End If
            End If

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    '対象コードを閉じる
                    HideEditor(True)
                    ' m_curRow may be out of range, and then the detail panel is cleared instead.
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        Dim wkCd As String = SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2)
                        ShowKobetuPanel(wkCd)
                    Else
                        '一覧の表示も解除
                        ShowKobetuPanel("")
                    End If
                Case Else
                    '一覧の再表示
                    ShowItiranPanel(True)
            End Select

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message names this class and method.
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name


        Finally

            ' This runs on every path, including the early Exit Sub, so the form is always left
            ' enabled with the normal cursor.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Protected Overrides Sub SubF9Syori()
        '得意先コードを削除
        Dim wkMsg As String = ""

        Try

            If MessageBox.Show("表示中の得意先を削除してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Me.ActiveControl = Me.txtNm1
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            ' The log is written before the delete, so an attempt is logged even when FncDelete
            ' fails.
            FK01_WriteOpeLog("削除", "得意先コード: " & txtCd.Text)

            ' On a negative result, Exit Sub still runs Finally, which shows the message the
            ' delete filled in.
            If m_clsToksk.FncDelete(txtCd.Text, True, wkMsg) < 0 Then
                Exit Sub
            End If


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF10Syori()
        '項目移動を実行
        Dim F10Frm As New FRM_M32_002


        ' The F10 button shows as in use only while the modal dialog is open.
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        F10Frm.ShowDialog(Me)
        F10Frm.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

    End Sub

    Protected Overrides Sub SubF11Syori()
        '行追加を実行
        Dim wkMsg As String = ""
        Dim F11Frm As FRM_M32_004 = Nothing

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet

                        ' The blank entry row itself cannot be copied.
                        If .ActiveRowIndex = .RowCount - 1 Then
                            Exit Try
                        End If

                        HideEditor(True)

                        Dim wkNextRow As Integer
                        Dim wkClone As Integer

                        wkNextRow = .RowCount - 1
                        wkClone = .ActiveRowIndex

                        ' Columns 2 to 104 are copied from the active row into the blank last row,
                        ' and columns 0 and 1 are left as they were. The copy is locked before
                        ' SpdAddRow is called.
                        For i As Integer = 2 To 104
                            .Cells(wkNextRow, i).Value = .Cells(wkClone, i).Value
                        Next

                        If SetSpdCellLock(wkNextRow, wkNextRow, wkMsg) < 0 Then
                            Exit Sub
                        End If

                        If SpdAddRow() < 0 Then
                            Exit Sub
                        End If

                        .RowHeader.Rows(wkNextRow).BackColor = gcolorChangeRow

                        ' Setting column 6 with Top/Left first scrolls the new row to the top and
                        ' the grid to the left. The second call then moves to column 1 with the
                        ' least scrolling.
                        spdMaster.ActiveSheet.SetActiveCell(wkNextRow, 6)
                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        spdMaster.ActiveSheet.SetActiveCell(wkNextRow, 1)
                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                        ShowEditor(wkNextRow, 2)

                        ShowSetumei(wkNextRow, 2)

                    End With

                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu

                    F11Frm = New FRM_M32_004
                    ' The current code is offered as the starting value. On OK, the code left in
                    ' the dialog replaces txtCd.
                    F11Frm.txtNewTokskCd.Text = txtCd.Text

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
                    If F11Frm.ShowDialog(Me) <> DialogResult.OK Then
                        F11Frm.Dispose()
                        F11Frm = Nothing
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        Exit Try
                    End If

                    lblMode.Text = "新規"
                    lblMode.BackColor = gcolorModeNew

                    txtCd.Text = F11Frm.txtNewTokskCd.Text

                    ' A new customer has no maintenance date, operator or update count yet.
                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    F11Frm.Dispose()
                    F11Frm = Nothing

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Me.ActiveControl = Me.txtNm1
                    SubChangeMode(MyMode.KobetuAdd)

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name


        Finally

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Set to Nothing after each Dispose above, so this only disposes a dialog left open by
            ' an exception.
            If F11Frm IsNot Nothing Then
                F11Frm.Dispose()
                F11Frm = Nothing
            End If

        End Try
    End Sub

#End Region

#Region "エラーチェック"

    Private Function FncErrCheckItiran() As Integer
        Dim wkMsg As String = ""
        Dim wkRet As Integer
        Dim retVal As Integer = -255

        Dim wkRowIdx As Integer = -1
        Dim wkColIdx As Integer = -1

        Dim i As Integer

        Dim wkErrChk As Boolean
        Dim wkChgFlg As Boolean

        Dim wkCdList As New List(Of String)

        Dim clsToksk As New CLS_M32_Toksk(gcnnMain)

        Dim wkHjoList As New List(Of hjoCheck)
        Dim wkHjo As hjoCheck

        Try

            With spdMaster.ActiveSheet

                ' The last sheet row is the empty entry row used for adding customers, so it is
                ' never checked.
                For i = 0 To .RowCount - 2

                    wkErrChk = False
                    wkChgFlg = False

                    ' An empty m_trkCol marks a row not yet stored. New rows marked for deletion
                    ' need no checks.
                    If .Cells(i, m_trkCol).Text = "" Then
                        '新規データ

                        If CBool(.Cells(i, m_delCol).Value) Then
                            '削除行
                            '新規で削除もない
                            '処理なし

                        Else
                            '新規更新行
                            wkErrChk = True

                            '得意先ｺｰﾄﾞ
                            If .Cells(i, m_cdCol).Text = "" Then
                                wkMsg = "得意先ｺｰﾄﾞを入力して下さい。"
                                wkRowIdx = i
                                wkColIdx = Me.m_cdCol
                                GoTo NextStep
                            End If

                            ' 0 means a customer with this code already exists in any usage state.
                            ' A negative result is a lookup failure whose message came from the
                            ' call.
                            wkRet = clsToksk.GetOneToksk(.Cells(i, m_cdCol).Text, wkMsg, MasterDefinitions.defFindSiyoKbn.All)

                            If wkRet < 0 Then
                                GoTo NextStep
                            End If

                            If wkRet = 0 Then
                                '重複する得意先マスタあり
                                wkMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                        "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                        "画面に同じｺｰﾄﾞの得意先が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf & _
                                        "他の端末で登録された可能性があります。" & vbCrLf & _
                                        "検索条件を確認後、表示ボタンをクリックして再表示してください。"

                                wkRowIdx = i
                                wkColIdx = Me.m_cdCol
                                GoTo NextStep

                            End If

                            '大文字・小文字違いの同じコードが登録済みでないか？
                            wkRet = m_clsToksk.CheckCd_Lower(.Cells(i, m_cdCol).Text, wkMsg)
                            ' -100 means the code exists with different letter case. Other
                            ' negatives keep the call's message and move no cursor.
                            If wkRet < 0 Then
                                If wkRet = -100 Then
                                    wkMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    wkRowIdx = i
                                    wkColIdx = Me.m_cdCol
                                End If
                                GoTo NextStep
                            End If

                            '同一行で同じＣＤが登録されていないか(大文字は区別せず)
                            For k As Integer = 0 To wkCdList.Count - 1
                                ' Case is ignored, and only codes of earlier new rows are
                                ' compared. Stored customers are covered by the lookups above.
                                ' Example: "ab" on a later row is rejected when "AB" was entered
                                ' above it.
                                If wkCdList(k).Trim.ToLower = .Cells(i, m_cdCol).Text.ToLower Then
                                    wkMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                    wkRowIdx = i
                                    wkColIdx = Me.m_cdCol
                                    GoTo NextStep
                                End If
                            Next

                            wkCdList.Add(.Cells(i, m_cdCol).Text)


                            '弥生科目を使用する場合、重複する弥生科目と部門が無いか
                            If MDL_M32_Main.m_canUseYayoi = True Or MDL_M32_Main.m_canUseBugyo_i = True Or MDL_M32_Main.m_canUseDaijin = True Then
                                ' Only one sub-code column is collected, chosen in the order
                                ' m_canUseYayoi, m_canUseBugyo_i, m_canUseDaijin from columns 62,
                                ' 63 and 64. Every new row is added, even with a blank code.
                                wkHjo = New hjoCheck
                                If MDL_M32_Main.m_canUseYayoi = True Then
                                    wkHjo.hjoCd = .Cells(i, 62).Text
                                ElseIf MDL_M32_Main.m_canUseBugyo_i = True Then
                                    wkHjo.hjoCd = .Cells(i, 63).Text
                                Else
                                    wkHjo.hjoCd = .Cells(i, 64).Text
                                End If

                                wkHjo.rowIdx = i
                                wkHjoList.Add(wkHjo)
                            End If

                        End If

                    Else
                        '既存データ

                        If CBool(.Cells(i, m_delCol).Value) Then

                            '削除行
                            '既存で削除

                        ElseIf CInt(.Cells(i, m_chgCol).Value) = 1 Then
                            '更新行
                            wkErrChk = True

                            '使用しないに変えた場合、請求先に指定されていないか
                            If CInt(.Cells(i, 22).Value) = 0 Then
                                Dim wkParentCd As String = ""

                                ' This runs only when a changed row has 0 in column 22. -100 means
                                ' other customers still name this one as their billing
                                ' destination, and they are returned in wkParentCd.
                                wkRet = m_clsToksk.FncCheckOyaSiyo(.Cells(i, 2).Text, wkParentCd, wkMsg)
                                If wkRet < 0 Then
                                    If wkRet = -100 Then
                                        wkMsg = "この得意先は" & vbCrLf & _
                                                 wkParentCd & vbCrLf & _
                                                "で請求先に指定されています" & vbCrLf & _
                                                "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                                        wkRowIdx = i
                                        wkColIdx = Me.m_cdCol

                                    End If

                                    GoTo NextStep

                                End If

                            End If

                            '弥生科目を使用する場合、重複する弥生科目が無いか
                            If MDL_M32_Main.m_canUseYayoi = True Or MDL_M32_Main.m_canUseBugyo_i = True Or MDL_M32_Main.m_canUseDaijin = True Then
                                ' This is the same column choice for changed existing rows.
                                wkHjo = New hjoCheck
                                If MDL_M32_Main.m_canUseYayoi = True Then
                                    wkHjo.hjoCd = .Cells(i, 62).Text
                                ElseIf MDL_M32_Main.m_canUseBugyo_i = True Then
                                    wkHjo.hjoCd = .Cells(i, 63).Text
                                ElseIf MDL_M32_Main.m_canUseDaijin = True Then
                                    wkHjo.hjoCd = .Cells(i, 64).Text
                                End If

                                wkHjo.rowIdx = i
                                wkHjoList.Add(wkHjo)
                            End If

                        Else
                            '未更新行
                            '変更がないので無視

                        End If
                    End If

                    If (wkErrChk = True) Or (wkChgFlg = True) Then

                        If .Cells(i, m_nmCol).Text = "" Then
                            wkMsg = "得意先名を入力して下さい。"
                            wkRowIdx = i
                            wkColIdx = Me.m_nmCol
                            GoTo NextStep
                        End If

                        If .Cells(i, m_rmCol).Text = "" Then
                            wkMsg = "得意先略名を入力して下さい。"
                            wkRowIdx = i
                            wkColIdx = Me.m_rmCol
                            GoTo NextStep
                        End If

                        If .Cells(i, 20).Text = "" Then
                            wkMsg = "営業担当者を入力して下さい。"
                            wkRowIdx = i
                            wkColIdx = 20
                            GoTo NextStep
                        End If

                        ' 1 in column 22 makes the row its own billing destination, so column 24
                        ' is overwritten with its own code. Otherwise column 24 must name a
                        ' different customer.
                        If CInt(.Cells(i, 22).Value) = 1 Then
                            '請求先として使用する場合は
                            .Cells(i, 24).Text = .Cells(i, 2).Text '請求先を自分に強制的に設定
                        Else
                            '得意先の請求先を必ず設定させる
                            If .Cells(i, 24).Text = "" Then
                                wkMsg = "請求先を指定してください。"
                                wkRowIdx = i
                                wkColIdx = 24
                                GoTo NextStep
                            End If

                            '請求先に自分と異なるコードが設定されているか
                            If .Cells(i, 2).Text = .Cells(i, 24).Text Then
                                ' Otherwise column 24 holds the row's own code while column 22 is
                                ' not 1; the cursor goes to column 23.
                                wkMsg = "請求先として使用する場合は「請求先として使用」で「使用する」を選択してください" & vbCrLf & _
                                        "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                                wkRowIdx = i
                                wkColIdx = 23
                                GoTo NextStep
                            End If


                        End If

                        '都度請求なのに外税や売単価処理区分に現金になっていないか
                        If CInt(.Cells(i, 26).Value) = 2 And CInt(.Cells(i, 47).Value) = 0 Then
                            ' This rejects column 26 = 2 together with column 47 = 0. The cursor
                            ' goes to column 48, not to the checked column 47.
                            wkMsg = "都度請求の場合、税処理区分で請求時外税は選択できません"
                            wkRowIdx = i
                            wkColIdx = 48
                            GoTo NextStep
                        End If

                        If CInt(.Cells(i, 47).Value) = 0 And CInt(.Cells(i, 49).Value) = 2 Then
                            ' This rejects column 47 = 0 together with column 49 = 2. The cursor
                            ' goes to column 50.
                            wkMsg = "税処理区分が請求時一括の場合、現掛区分に現金は設定できません"
                            wkRowIdx = i
                            wkColIdx = 50
                            GoTo NextStep
                        End If


                        '請求先として使用する得意先の場合
                        If CInt(.Cells(i, 22).Value) = 1 Then

                            '月合算請求で回収方法が未選択
                            If CInt(.Cells(i, 26).Value) = 0 And .Cells(i, 31).Text = "" Then
                                ' When column 26 is 0, the collection code in column 31 is
                                ' required. The cursor goes to column 27.
                                wkMsg = "回収方法を指定してください"
                                wkRowIdx = i
                                wkColIdx = 27
                                GoTo NextStep
                            End If

                            ' Sub-code checks run only for billing-destination rows with a
                            ' non-blank code in that column, so blank codes are never compared.
                            If MDL_M32_Main.m_canUseYayoi = True And Trim(.Cells(i, 62).Text) <> "" Then
                                '弥生を使用し、請求先として使用する場合
                                '弥生補助は請求先の場合のみ必須なので、ここでチェック
                                wkRet = ErrCheckItiranYayoiHjo(i, wkHjoList)

                                If wkRet < 0 Then
                                    GoTo NextStep
                                End If

                            End If

                            If MDL_M32_Main.m_canUseBugyo_i = True And Trim(.Cells(i, 63).Text) <> "" Then
                                '奉行を使用し、請求先として使用する場合
                                '取引先は請求先の場合のみ必須なので、ここでチェック
                                wkRet = ErrCheckItiranBugyoTorisk(i, wkHjoList)

                                If wkRet < 0 Then
                                    GoTo NextStep
                                End If
                            End If

                            If MDL_M32_Main.m_canUseDaijin = True And Trim(.Cells(i, 64).Text) <> "" Then
                                '大臣を使用し、請求先として使用する場合
                                '補助は請求先の場合のみ必須なので、ここでチェック
                                wkRet = ErrCheckItiranDaijinHjo(i, wkHjoList)

                                If wkRet < 0 Then
                                    GoTo NextStep
                                End If

                            End If

                            ' This only applies when both dates are filled. Text compares in date
                            ' order only because both cells hold the same fixed-width format. An
                            ' equal pair is rejected, so the temporary end must be strictly
                            ' earlier.
                            If Trim(.Cells(i, 39).Text) <> "" AndAlso Trim(.Cells(i, 41).Text) <> "" Then
                                '通常終了日と臨時終了日
                                '日付で入力されているので文字列で大小比較可能
                                If Trim(.Cells(i, 39).Text) <= Trim(.Cells(i, 41).Text) Then
                                    wkMsg = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                                    wkRowIdx = i
                                    wkColIdx = 41
                                    GoTo NextStep
                                End If
                            End If

                            '引落チェック
                            If CBool(.Cells(i, 66).Value) = True Then

                                ' Column 67 = 0 means debiting uses the trading account in column
                                ' 58. Any other value requires columns 69 to 72, 75 and 76.
                                If CInt(.Cells(i, 67).Value) = 0 Then

                                    ' Step60 is also where this branch ends by itself, so the jump
                                    ' only skips the error block.
                                    If .Cells(i, 58).Text.Trim <> "" Then
                                        GoTo Step60
                                    Else

                                        '引落の口座に取引口座を使用する場合
                                        '回収方法で取引口座が指定されていなければエラー
                                        wkMsg = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 58
                                        GoTo NextStep
                                    End If

                                Else

                                    '各項目に値が指定されているか確認
                                    If .Cells(i, 69).Text.Trim = "" OrElse _
                                        .Cells(i, 70).Text.Trim = "" OrElse _
                                        .Cells(i, 71).Text.Trim = "" OrElse _
                                        .Cells(i, 72).Text.Trim = "" OrElse _
                                        .Cells(i, 75).Text.Trim = "" OrElse _
                                        .Cells(i, 76).Text.Trim = "" Then

                                        wkMsg = "引落口座の情報が抜けています。銀行コード～口座名義まで全て指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 69
                                        GoTo NextStep
                                    End If

                                    '指定されている銀行や支店等の桁数チェック
                                    If .Cells(i, 69).Text.Trim.Length <> 4 Then
                                        ' Lengths count after trimming: 4 for the bank code, 3 for
                                        ' the branch code and 7 for the account number.
                                        wkMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 69
                                        GoTo NextStep
                                    End If

                                    If .Cells(i, 71).Text.Trim.Length <> 3 Then
                                        wkMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 71
                                        GoTo NextStep
                                    End If

                                    If .Cells(i, 75).Text.Trim.Length <> 7 Then
                                        wkMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 75
                                        GoTo NextStep
                                    End If

                                End If

Step60:

                                '回収方法に口振が指定されている得意先についてはチェックを行う
                                For k As Integer = 0 To 5

                                    ' Slots 1 and 2 are skipped. Slot 0 checks the code in column
                                    ' 31 when column 30 is non-zero, slot 3 checks column 34 when
                                    ' 33 is filled, slot 4 checks column 37 when 36 is filled, and
                                    ' slot 5 checks column 28 only when column 26 is 2.
                                    Dim stepTarget As Integer

                                    Select Case k
                                        Case 0
                                            '1行目
                                            If CInt(.Cells(i, 30).Value) = 0 Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 31
                                            End If
                                        Case 3
                                            '2行目
                                            If .Cells(i, 33).Text.Trim = "" Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 34
                                            End If
                                        Case 4
                                            '3行目
                                            If .Cells(i, 36).Text.Trim = "" Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 37
                                            End If
                                        Case 5
                                            '4行目
                                            If CInt(.Cells(i, 26).Value) <> 2 Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 28
                                            End If
                                        Case 1, 2
                                            GoTo NextKaisyu
                                    End Select


                                    Dim wkKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)

                                    wkRet = m_clsKaisyu.GetKaisyu(wkKaisyu, wkMsg, .Cells(i, stepTarget).Text.Trim, 0D)
                                    ' Any non-zero result replaces the call's message with a
                                    ' generic one at column 27.
                                    If wkRet <> 0 Then
                                        wkMsg = "回収方法マスタのチェックに失敗しました"
                                        wkRowIdx = i
                                        wkColIdx = 27
                                        GoTo NextStep
                                    End If

                                    '対象の回収方法コードが行が１つだけでないとダメ
                                    If wkKaisyu.Count > 1 Then
                                        ' Each referenced collection code must have exactly one
                                        ' line, and that line's first type must be Koufuri.
                                        wkMsg = "口座振替をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 27
                                        GoTo NextStep
                                    End If

                                    '更に回収種別に口振が含まれていないとダメ
                                    If wkKaisyu(0).KAISYU_SYU_FL_1 <> AppDefinitions.genmKaisyuSyuFl.Koufuri Then
                                        wkMsg = "口座振替をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 27
                                        GoTo NextStep
                                    End If


NextKaisyu:

                                Next

                            End If


                        End If


                    End If

                Next

            End With

            retVal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name

            GoTo NextStep

        Finally

            ' A check that failed on a cell sets both indexes, so the form is re-enabled and the
            ' editor opened on that cell before the message. wkMsg is then cleared so the block
            ' below does not show it a second time. Failures with no cell, such as lookup errors
            ' or exceptions, only get the message.
            If wkRowIdx <> -1 And wkColIdx <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(wkRowIdx, wkColIdx)


                If wkMsg <> "" Then
                    MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wkMsg = ""
                End If

            End If

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

' Every GoTo NextStep skips retVal = 0, so the caller gets -255 for any rejected row or exception.
' The Finally block still runs because the jump leaves the Try.
NextStep:
        Return retVal

    End Function

    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, _
                                        ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim retVal As Integer = -255

        Dim wkMsg As String = ""
        Dim wkRet As Integer

        Dim wkHjoName1 As String = ""

        Dim wkSameHjoIdx As Integer

        Try
            With spdMaster.ActiveSheet

                ' This carries the row's sub-code and index into FindSameHjoIdx. It is overwritten
                ' on every call.
                m_targetHjo = New hjoCheck

                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 62).Text
                m_targetHjo.rowIdx = PI_RowIdx

                wkRet = m_clsToksk.FncCheckYayoiHjo(.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkHjoName1, wkMsg)

                ' -100 means another customer in the database already holds this sub-code, and the
                ' user may accept it. Any other negative ends the check with the message the call
                ' filled in.
                If wkRet = -100 Then
                    '他得意先で使用されている
                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    ShowEditor(PI_RowIdx, 62)

                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & wkHjoName1 & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        GoTo NextStep
                    Else
                        '確認OK
                        HideEditor(True)
                        ' Confirmed: the editor is closed and the form is locked again, so the
                        ' remaining rows are checked without input. The form is enabled only while
                        ' the question is shown.
                        Me.Enabled = False
                    End If

                ElseIf wkRet < 0 Then
                    GoTo NextStep

                Else

                    '入力画面に同じ弥生補助が既に設定されている場合も確認
                    wkSameHjoIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)

                    ' Only reached when the database check passed. wkHjoList holds the rows up to
                    ' and including the current one, so a clash is reported on the later of two
                    ' rows that share a code.
                    If wkSameHjoIdx <> -1 Then
                        wkHjoName1 = .Cells(PI_HjoList(wkSameHjoIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(wkSameHjoIdx).rowIdx, 6).Text

                        Me.Enabled = True
                        Me.ActiveControl = Me.spdMaster
                        ShowEditor(PI_RowIdx, 62)

                        If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & wkHjoName1 & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            GoTo NextStep
                        Else
                            '確認OK
                            HideEditor(True)
                            Me.Enabled = False
                        End If

                    End If

                End If

            End With

            retVal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name

            GoTo NextStep


        Finally

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

NextStep:
        Return retVal

    End Function

    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean
        ' FindIndex passes only the list item, so the row being checked comes from m_targetHjo.
        ' The row itself is excluded by index, and codes must match exactly, case included.
        Return item.rowIdx <> m_targetHjo.rowIdx And item.hjoCd = m_targetHjo.hjoCd
    End Function

#End Region

End Class
