' Validates product master entries before they are saved, in two modes: a pass over the new or
' changed rows of the grid, and a pass over the single-record input controls. Both run the same
' sequence of checks: code uniqueness in the database (and, in the grid, among new rows), required
' name, short name and product-number fields, the stock/tracking combination, a tracking change
' against outstanding loans, the sales and purchase tax classes, and the debit account fields for
' the configured accounting software. A failing check sets strMsg and a focus target, then jumps
' to PROC_EXIT, which runs the Finally block that shows the message and moves focus. Each method
' returns 0 only when every check passes, otherwise -255, and both share _productData.m_Joken as
' the search condition and _taxData for tax-class lookups.
Option Strict On
Imports MiteRio.MDL_M52_Main
Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef
Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 一覧登録 - 登録前チェック処理
    ''' </summary>
    ''' <returns>0=正常 0以外=異常</returns>
    Private Function FncErrCheckItiran() As Integer

        ' Holds either a validation message set here or a message already filled in by a
        ' data-access call; the Finally block shows it when it is non-empty.
        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim i As Integer
        ' intErrRow and intErrCol stay -1 unless a check names a cell; the Finally block opens the
        ' editor only when both are set.
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        ' Receives the GetHin search result; only the return code of that call is examined here.
        Dim ListHin As New List(Of CLS_M52_Hin.gtypHin)
        Dim blnCheck_NewHin As Boolean
        Dim blnCheck_ChgHin As Boolean

        '一覧内のコード重複チェック用
        Dim aryDupCheck As New List(Of String)

        ' Stays -255 on every early exit and on an exception; it becomes 0 only after all rows
        ' pass.
        Dim rtn As Integer = -255

        Try

            ' The loop runs to RowCount - 2, so the grid's last row is never validated. An empty
            ' m_trkCol text marks a row added in the grid, otherwise the row already exists;
            ' deleted rows of either kind and unchanged existing rows jump to Continue_for.
            With spdMaster.ActiveSheet

                '今回の処理では全列を取得する必要がある為、列数指定は省略
                For i = 0 To .RowCount - 2

                    ' Reset for each row so that only the flag set for this row decides whether it
                    ' reaches the shared field checks.
                    blnCheck_NewHin = False
                    blnCheck_ChgHin = False

                    '行追加チェック
                    If .Cells.Item(i, m_trkCol).Text = "" Then

                        '削除チェック
                        If CBool(.Cells.Item(i, m_delCol).Value) = True Then
                            ' 行追加 且つ 削除

                            'スキップ
                            GoTo Continue_for

                        Else
                            ' 行追加 且つ 非削除（新規追加）
                            blnCheck_NewHin = True

                            'コードチェック
                            If .Cells.Item(i, m_cdCol).Text = "" Then
                                strMsg = "商品ｺｰﾄﾞを入力して下さい。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                GoTo PROC_EXIT
                            End If

                            'コードの重複チェック
                            _productData.m_Joken.Initialize()
                            ' SiyoKbn All searches records of every usage class, and Cd1 and Cd2
                            ' set to the same code make the range a single code. A GetHin return
                            ' of 0 is treated as an existing record; a negative return exits with
                            ' the message GetHin left in strMsg.
                            _productData.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All
                            _productData.m_Joken.Cd1 = .Cells.Item(i, m_cdCol).Text
                            _productData.m_Joken.Cd2 = .Cells.Item(i, m_cdCol).Text
                            intRet = _productData.GetHin(ListHin, strMsg)

                            If intRet < 0 Then
                                GoTo PROC_EXIT
                            ElseIf intRet = 0 Then
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                         "画面に同じｺｰﾄﾞの商品が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbCrLf & _
                                         "他の端末で登録された可能性があります。" & vbCrLf & _
                                         "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                GoTo PROC_EXIT
                            End If

                            '大文字・小文字が異なるだけの「同じコード」が未登録であることのチェック
                            intRet = _productData.CheckCd_Lower(.Cells.Item(i, m_cdCol).Text, strMsg)
                            ' Only -100 from CheckCd_Lower is turned into a case-difference
                            ' message with a cell to focus; any other negative return exits with
                            ' whatever message the call supplied and no cell focus.
                            If intRet < 0 Then
                                If intRet = -100 Then
                                    strMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    intErrRow = i
                                    intErrCol = m_cdCol
                                End If
                                GoTo PROC_EXIT
                            End If

                            '一覧内で同じコードが指定されていないかのチェック
                            For j As Integer = 0 To aryDupCheck.Count - 1
                                ' Compares against codes of earlier new rows only, ignoring case;
                                ' the stored side is trimmed, the current cell is not. For
                                ' example, a row with ABC followed by a row with abc stops at the
                                ' second row. Existing rows never enter the list, so they are
                                ' covered only by the database checks above.
                                If aryDupCheck(j).Trim.ToLower = .Cells.Item(i, m_cdCol).Text.ToLower Then
                                    strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf & _
                                             "同じｺｰﾄﾞで登録する事は出来ません。"
                                    intErrRow = i
                                    intErrCol = m_cdCol
                                    GoTo PROC_EXIT
                                End If
                            Next
                            ' Added only after this row passed all code checks, so the list holds
                            ' validated codes of new rows in grid order.
                            aryDupCheck.Add(.Cells.Item(i, m_cdCol).Text)

                        End If

                    Else

                        ' An existing row is validated only when it is not deleted and m_chgCol
                        ' holds 1; every other existing row is skipped.
                        If CBool(.Cells.Item(i, m_delCol).Value) = False Then
                            ' 既存行 且つ 非削除

                            '更新チェック
                            If CInt(.Cells.Item(i, m_chgCol).Value) = 1 Then
                                ' 更新している

                                blnCheck_ChgHin = True

                            Else
                                ' 更新なし
                                'スキップ
                                GoTo Continue_for

                            End If

                        Else
                            ' 既存行 且つ 削除

                            'スキップ
                            GoTo Continue_for

                        End If

                    End If

                    ' Shared field checks, reached only by new rows or changed existing rows,
                    ' because every other path has already jumped to Continue_for.
                    If blnCheck_NewHin = True Or _
                       blnCheck_ChgHin = True _
                    Then

                        '品名チェック
                        If .Cells.Item(i, m_nmCol).Text = "" Then
                            strMsg = "品名を入力して下さい。"
                            intErrRow = i
                            intErrCol = m_nmCol
                            GoTo PROC_EXIT
                        End If

                        '略名チェック
                        If .Cells.Item(i, m_rmCol).Text = "" Then
                            strMsg = "商品略名を入力して下さい。"
                            intErrRow = i
                            intErrCol = m_rmCol
                            GoTo PROC_EXIT
                        End If

                        '品番チェック
                        If .Cells.Item(i, 10).Text = "" Then
                            ' The field name in the message comes from FK01.gstrHIN_BNR1 rather
                            ' than a fixed string; the cell text is not trimmed, so a space
                            ' passes.
                            strMsg = FK01.gstrHIN_BNR1 & "を入力して下さい。"
                            intErrRow = i
                            intErrCol = 10
                            GoTo PROC_EXIT
                        End If
                        '2022/04 START
                        '在庫管理しない商品は、追跡管理できない
                        If CInt(.Cells.Item(i, 29).Value) = 0 And CInt(.Cells.Item(i, 32).Value) = 1 Then
                            ' Column 29 at 0 together with column 32 at 1 is rejected, because a
                            ' product without stock control cannot use tracking numbers; focus
                            ' goes to column 30.
                            strMsg = "在庫管理しない商品は、追跡番号を使用できません"
                            intErrRow = i
                            intErrCol = 30
                            GoTo PROC_EXIT
                        End If
                        '2022/04 END

                        '新規追加レコードは追跡管理使用の変更チェックしない
                        If blnCheck_NewHin = False Then
                            ' Existing rows only: columns 31 and 32 are compared as strings, so
                            ' any difference in the tracking setting triggers the loan check. A
                            ' FncCheck_HenkZan return of 15 means loaned items are still out; the
                            ' message names the product code and focus goes to column 33.
                            If CStr(.Cells(i, 31).Value) <> CStr(.Cells(i, 32).Value) Then
                                '追跡管理の切り替え可能チェック
                                '貸出中で未返却の情報がないかチェックする
                                intRet = _productData.FncCheck_HenkZan(.Cells.Item(i, m_cdCol).Text, strMsg)
                                If intRet < 0 Then
                                    GoTo PROC_EXIT
                                End If
                                If intRet = 15 Then
                                    '商品ｺｰﾄﾞ=XXXは貸出があるため追跡管理使用を変更できませんのエラーを戻り
                                    strMsg = "商品ｺｰﾄﾞ=" & .Cells.Item(i, m_cdCol).Text & "は貸出中があるため追跡番号使用を変更できません。すべて返却済にしてから変更してください"
                                    intErrRow = i
                                    intErrCol = 33
                                    GoTo PROC_EXIT
                                End If
                            End If
                        End If


                        ' 課税区分チェック
                        Dim oneKazei As New CLS_M01_Kazei.gtypKazeiHd

                        ' Column 42 holds the sales tax-class code. A class whose SIYO_KBN is not
                        ' SiyoOn is allowed only if the user answers Yes; on No the cell is set
                        ' without a message, so the Finally block just opens the editor on it.
                        intRet = _taxData.GetOneMst(.Cells(i, 42).Text, oneKazei, False, strMsg, True)
                        If intRet < 0 Then
                            GoTo PROC_EXIT
                        End If
                        If oneKazei.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            If MessageBox.Show("「使用しない」課税区分（売上）が指定されています。登録を続行してもよろしいですか？", _
                                               "商品登録", MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question) <> DialogResult.Yes Then
                                intErrRow = i
                                intErrCol = 42
                                GoTo PROC_EXIT
                            End If
                        End If
                        ' Same lookup for the purchase tax class in column 44; oneKazei is
                        ' overwritten, so the sales result is no longer held after this call.
                        intRet = _taxData.GetOneMst(.Cells(i, 44).Text, oneKazei, False, strMsg, True)
                        If intRet < 0 Then
                            GoTo PROC_EXIT
                        End If
                        If oneKazei.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            If MessageBox.Show("「使用しない」課税区分（仕入）が指定されています。登録を続行してもよろしいですか？", _
                                               "商品登録", MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question) <> DialogResult.Yes Then
                                intErrRow = i
                                intErrCol = 44
                                GoTo PROC_EXIT
                            End If
                        End If

                        '2019/05/22 勘定奉行i 対応 追加 ------------------------->>>
                        '勘定科目のチェック
                        Dim intSyokeihiFl As Integer = CInt(IIf(CBool(.Cells.Item(i, 48).Value) = True, 1, 0))
                        ' Column 48 is a checkbox; when checked, a debit account is required in
                        ' the column for the configured accounting software (49, 50 or 51). Any
                        ' other FK01.gunyKAIKEI_SOFT value skips the check.
                        If intSyokeihiFl = 1 Then
                            Select Case FK01.gunyKAIKEI_SOFT
                                Case FKDef.genmKaikeiSoft.Bugyo_i
                                    If .Cells.Item(i, 49).Text.Trim = "" Then
                                        strMsg = "借方科目を指定してください"
                                        intErrRow = i
                                        intErrCol = 49
                                        GoTo PROC_EXIT
                                    End If
                                Case FKDef.genmKaikeiSoft.Daijin
                                    If .Cells.Item(i, 50).Text.Trim = "" Then
                                        strMsg = "借方科目を指定してください"
                                        intErrRow = i
                                        intErrCol = 50
                                        GoTo PROC_EXIT
                                    End If
                                Case FKDef.genmKaikeiSoft.Yayoi
                                    If .Cells.Item(i, 51).Text.Trim = "" Then
                                        strMsg = "借方科目を指定してください"
                                        intErrRow = i
                                        intErrCol = 51
                                        GoTo PROC_EXIT
                                    End If
                            End Select
                        End If
                        ' Same pattern for the column 52 checkbox: a subsidiary account is
                        ' required in column 53, 54 or 55 depending on the accounting software.
                        Dim intKariHjoFl As Integer = CInt(IIf(CBool(.Cells.Item(i, 52).Value) = True, 1, 0))
                        If intKariHjoFl = 1 Then
                            Select Case FK01.gunyKAIKEI_SOFT
                                Case FKDef.genmKaikeiSoft.Bugyo_i
                                    If .Cells.Item(i, 53).Text.Trim = "" Then
                                        strMsg = "補助科目を指定してください"
                                        intErrRow = i
                                        intErrCol = 53
                                        GoTo PROC_EXIT
                                    End If
                                Case FKDef.genmKaikeiSoft.Daijin
                                    If .Cells.Item(i, 54).Text.Trim = "" Then
                                        strMsg = "補助科目を指定してください"
                                        intErrRow = i
                                        intErrCol = 54
                                        GoTo PROC_EXIT
                                    End If
                                Case FKDef.genmKaikeiSoft.Yayoi
                                    If .Cells.Item(i, 55).Text.Trim = "" Then
                                        strMsg = "補助科目を指定してください"
                                        intErrRow = i
                                        intErrCol = 55
                                        GoTo PROC_EXIT
                                    End If
                            End Select
                        End If
                        '2019/05/22 勘定奉行i 対応 追加 -------------------------<<<
                    End If
' Target of every skip; execution continues with the next row.
Continue_for:

                Next

            End With

            ' Reached only when every row has passed or been skipped.
            rtn = 0

        Catch ex As Exception

            ' GetFrame(0) is this method's own frame, so the message adds this class and method
            ' name after the exception text; rtn stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            ' When a cell was named, the form is re-enabled, the grid gets focus and ShowEditor
            ' opens that cell before the message appears; strMsg is then cleared so the block
            ' below does not show it a second time.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                '2022/04 START
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
                '2022/04 END
            End If
            ' Messages without a cell, such as data-access failures or exceptions, are shown here.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' A GoTo out of the Try still runs the Finally block first, so any message has already been shown
' when rtn is returned.
PROC_EXIT:

        ' -255 on any failure or refused prompt, 0 when every row passed.
        Return rtn

    End Function

    ''' <summary>
    ''' 固別登録 - 登録前チェック処理
    ''' </summary>
    ''' <returns>0=正常 0以外=異常</returns>
    Private Function FncErrCheckKobetu() As Integer

        ' A non-empty strMsg at the end makes the Finally block show it; a refused tax-class
        ' prompt leaves it empty, so the user sees no message.
        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim ListHin As New List(Of CLS_M52_Hin.gtypHin)

        ' Stays -255 on every exit other than full success.
        Dim rtn As Integer = -255

        Try

            'キー編集可の場合のみ実施
            If txtCd.ReadOnly = False Then

                '01、コードの重複チェック

                _productData.m_Joken.Initialize()
                ' Runs only while txtCd is editable. Unlike the grid version, SiyoKbn keeps
                ' whatever Initialize sets. A GetHin return of 0 means the code exists; a negative
                ' return exits with the message GetHin supplied.
                _productData.m_Joken.Cd1 = txtCd.Text
                _productData.m_Joken.Cd2 = txtCd.Text
                intRet = _productData.GetHin(ListHin, strMsg)

                If intRet < 0 Then
                    GoTo PROC_EXIT
                ElseIf intRet = 0 Then
                    strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                             "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                             "画面に同じｺｰﾄﾞの商品が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                             "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = txtCd
                    GoTo PROC_EXIT
                End If

                '大文字・小文字が異なるだけの「同じコード」が未登録であることのチェック
                intRet = _productData.CheckCd_Lower(txtCd.Text, strMsg)
                ' Only -100 gets its own message and focus on txtCd; other negative returns keep
                ' the message from CheckCd_Lower.
                If intRet < 0 Then
                    If intRet = -100 Then
                        strMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If
                    GoTo PROC_EXIT
                End If

            End If

            '02、品名チェック
            If Trim(txtNm1.Text) = "" Then
                ' Name and short name are trimmed before the emptiness test, so whitespace-only
                ' input fails; the product-number code below is not trimmed.
                strMsg = "品名を入力して下さい。"
                Me.ActiveControl = txtNm1
                GoTo PROC_EXIT
            End If

            '03、略名チェック
            If Trim(txtRm.Text) = "" Then
                strMsg = "商品略名を入力して下さい。"
                Me.ActiveControl = txtRm
                GoTo PROC_EXIT
            End If

            '04、品番チェック
            If txtHinBnrCd1.Text = "" Then
                strMsg = FK01.gstrHIN_BNR1 & "を入力して下さい。"
                Me.ActiveControl = txtHinBnrCd1
                GoTo PROC_EXIT
            End If

            '2022/04 在庫管理しない商品は、追跡管理できない
            If CInt(cboZaikoYouhi.SelectedItem.Tag) = 0 And CInt(cboTuisekiFl.SelectedItem.Tag) = 1 Then
                ' Uses the Tag of each combo's selected item: cboZaikoYouhi at 0 with cboTuisekiFl
                ' at 1 is rejected. If either combo has no selection, SelectedItem is Nothing and
                ' the resulting exception is reported through the Catch block.
                strMsg = "在庫管理しない商品は、追跡番号を使用できません"
                Me.ActiveControl = cboZaikoYouhi
                GoTo PROC_EXIT
            End If

            '追跡管理使用の変更がある場合（編集変更の場合のみ）
            If m_mode = MyMode.KobetuEditChanged Then
                ' Only in KobetuEditChanged mode: lblTuisekiFl_Mae holds the earlier tracking
                ' value as text and is compared with the selected tag, so any change runs
                ' FncCheck_HenkZan, whose return of 15 blocks it.
                If lblTuisekiFl_Mae.Text <> CStr(cboTuisekiFl.SelectedItem.Tag) Then
                    '貸出中で未返却の情報がないかチェックする
                    intRet = _productData.FncCheck_HenkZan(txtCd.Text, strMsg)
                    If intRet < 0 Then
                        GoTo PROC_EXIT
                    End If
                    If intRet = 15 Then
                        strMsg = "貸出中があるため追跡番号使用を変更できません。すべて返却済にしてから変更してください"
                        Me.ActiveControl = cboTuisekiFl
                        GoTo PROC_EXIT
                    End If
                End If
            End If


            '05、課税区分チェック
            Dim oneKazei As New CLS_M01_Kazei.gtypKazeiHd

            ' The sales and then the purchase tax class are looked up from the combo tags; a class
            ' not in use needs a Yes to continue. On No, focus moves to the combo and the method
            ' exits with -255 and no message.
            intRet = _taxData.GetOneMst(CStr(cboKazeiUricd.SelectedItem.Tag), oneKazei, False, strMsg, True)
            If intRet < 0 Then
                GoTo PROC_EXIT
            End If

            If oneKazei.SIYO_KBN <> genmSiyoKbn.SiyoOn Then

                If MessageBox.Show("「使用しない」課税区分（売上）が指定されています。" & _
                                   "登録を続行してもよろしいですか？", _
                                   "商品登録", MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Me.ActiveControl = cboKazeiUricd
                    GoTo PROC_EXIT

                End If

            End If


            ' oneKazei is reused, so the sales lookup result is replaced here.
            intRet = _taxData.GetOneMst(CStr(cboKazeiSircd.SelectedItem.Tag), oneKazei, False, strMsg, True)
            If intRet < 0 Then
                GoTo PROC_EXIT
            End If

            If oneKazei.SIYO_KBN <> genmSiyoKbn.SiyoOn Then

                If MessageBox.Show("「使用しない」課税区分（仕入）が指定されています。" & _
                                   "登録を続行してもよろしいですか？", _
                                   "商品登録", MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Me.ActiveControl = cboKazeiSircd
                    GoTo PROC_EXIT

                End If

            End If

            '2019/05/22 勘定奉行i 対応 追加 ------------------------->>>
            '勘定科目のチェック
            If ExpenseFlagCheck.Checked = True Then
                ' With ExpenseFlagCheck checked, the debit account control for the configured
                ' accounting software must be non-blank after trimming; other software values skip
                ' the check.
                Select Case FK01.gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        If DeptDebitAccount.Text.Trim = "" Then
                            strMsg = "借方科目を指定してください"
                            Me.ActiveControl = DeptDebitAccount
                            GoTo PROC_EXIT
                        End If
                    Case FKDef.genmKaikeiSoft.Daijin
                        If txtDaijinKariKmk.Text.Trim = "" Then
                            strMsg = "借方科目を指定してください"
                            Me.ActiveControl = txtDaijinKariKmk
                            GoTo PROC_EXIT
                        End If
                    Case FKDef.genmKaikeiSoft.Yayoi
                        If YayoiDebitAccount.Text.Trim = "" Then
                            strMsg = "借方科目を指定してください"
                            Me.ActiveControl = YayoiDebitAccount
                            GoTo PROC_EXIT
                        End If
                End Select
            End If

            ' Same pattern for the subsidiary account when chkKariHjoFl is checked.
            If chkKariHjoFl.Checked = True Then
                Select Case FK01.gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        If DeptDebitSubsidiary.Text.Trim = "" Then
                            strMsg = "補助科目を指定してください"
                            Me.ActiveControl = DeptDebitSubsidiary
                            GoTo PROC_EXIT
                        End If
                    Case FKDef.genmKaikeiSoft.Daijin
                        If ExecDebitSubsidiary.Text.Trim = "" Then
                            strMsg = "補助科目を指定してください"
                            Me.ActiveControl = ExecDebitSubsidiary
                            GoTo PROC_EXIT
                        End If
                    Case FKDef.genmKaikeiSoft.Yayoi
                        If YayoiDebitSubsidiary.Text.Trim = "" Then
                            strMsg = "補助科目を指定してください"
                            Me.ActiveControl = YayoiDebitSubsidiary
                            GoTo PROC_EXIT
                        End If
                End Select
            End If
            '2019/05/22 勘定奉行i 対応 追加 -------------------------<<<


            rtn = 0

        Catch ex As Exception

            ' Builds the message from the exception text plus this method's class and name; rtn
            ' stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            ' Focus was already set through ActiveControl at each failing check, so this block
            ' only re-enables the form and shows the message.
            If strMsg <> "" Then

                Me.Enabled = True
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If


        End Try

' Reached after the Finally block has run.
PROC_EXIT:

        ' 0 only when every check passed.
        Return rtn

    End Function

End Class
