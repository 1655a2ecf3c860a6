Imports GrapeCity.Win.Editors

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Events


Partial Public Class AuxClassificationForm
    Inherits BaseForm

    '前回の検索での対象

    '変更,削除,コード,表示名,登録者列インデックス

#Region "入力チェック"
    ''' <summary>
    ''' 入力必須・入力チェック(商品分類)
    ''' </summary>
    ''' <param name="PI_Kbn">PI_Kbn:汎用区分ID</param>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckHinBnr(ByVal PI_Kbn As String) As Integer

        ' Checks the item-category grid before saving. Each new row is checked in this order:
        ' missing code, code already stored, code repeated earlier on screen, then missing name.
        ' This method shows its own message and returns 0 when all rows pass, -255 otherwise.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        ' Passed to each lookup and reused across rows; nothing here reads it after the call.
        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        ' Starts at the error value, so any exit other than a completed loop returns -255.
        Dim intErrStatus As Integer = -255

        Try

            Dim strHinBnrKbnNm As String = ""

            ' The label used in messages follows m_curTaisyo, the target of the previous search,
            ' not any later selection. Any value other than HnBnr1 or HnBnr2 uses the third-level
            ' label.
            If m_curTaisyo = enmTaisyo.HnBnr1 Then

                strHinBnrKbnNm = CommonFunctions.gstrHIN_BNR1
            ElseIf m_curTaisyo = enmTaisyo.HnBnr2 Then

                strHinBnrKbnNm = CommonFunctions.gstrHIN_BNR2
            Else

                strHinBnrKbnNm = CommonFunctions.gstrHIN_BNR3
            End If


            '商品分類
            For intRow = 0 To _sheet.RowCount - 2

                ' The loop stops at RowCount - 2, so the final grid row is never validated. Every
                ' other row is checked in order, and the check stops at the first failure.
                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    ' CBool of an empty cell value is False, so a new row whose delete box was
                    ' never set is still checked. New rows marked for deletion are skipped
                    ' entirely, and their codes never join lstCode.
                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = strHinBnrKbnNm & "ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _itemClassManager.GetOneHinBnr(PI_Kbn, _sheet.Cells(intRow, m_cdCol).Text,
                                                         Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), typCode, strMsg)
                        ' A negative result is a lookup failure. No cell is set, so only whatever
                        ' text strMsg holds is shown in Finally. Zero means a record with this
                        ' code is already stored. Any positive result lets the row go on to the
                        ' on-screen duplicate check.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの" & strHinBnrKbnNm & "が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            ' Reached when an earlier new row on this screen already uses the same
                            ' code. List.IndexOf compares strings exactly and case-sensitively, so
                            ' codes that differ only in case or spacing count as different. The
                            ' stored-code lookup runs first, so a code that is both stored and
                            ' repeated gets the stored-code message.
                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    ' A stored row is checked only when it is not marked for deletion and its
                    ' change flag is 1. CInt of an empty value is 0, so unflagged rows are
                    ' skipped. Its code is not looked up again, only its name.
                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        ' Every new or flagged row needs a name. As with the code, a name made
                        ' only of blanks is not rejected.
                        strMsg = strHinBnrKbnNm & "名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            ' The only place the status becomes 0, reached once every row has passed.
            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            ' Frame 0 is this method itself, so the message ends with this form's type name and
            ' this method's name under the exception text.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            ' Every GoTo out of the Try passes through this Finally before reaching the label, so
            ' all messages for the check are shown here. A located row and column means a
            ' validation failure tied to a cell. That cell is opened for editing before its
            ' message appears.
            If intErrRow <> -1 And intErrCol <> -1 Then

                ' The form is re-enabled only when a cell is located. On the lookup-failure and
                ' exception paths, its Enabled state is left as it was. Focus goes to the grid
                ' before the editor opens on the failing cell.
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ' Cleared so the general message below does not show the same text a second
                    ' time.
                    strMsg = ""
                End If
            End If

            ' Reached with text but no located cell when the lookup reports a failure or an
            ' exception is caught. The message is shown without moving focus.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Every path ends here after Finally has run. The return value is still -255 unless the loop
' finished for all rows.
ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(配達返却区分)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckHaihen() As Integer

        ' Checks the delivery/return types with the same rules and order as the item-category
        ' check. The lookup takes the code alone, with no parent codes or kind ID, and the message
        ' labels are fixed.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '配達返却区分
            For intRow = 0 To _sheet.RowCount - 1

                ' This loop runs to RowCount - 1, so unlike the other checks it validates the last
                ' grid row too.
                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "配達返却区分ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _deliveryReturnManager.GetOneTokskBnr(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        ' Zero means the code is already stored. A negative result is a lookup
                        ' failure, shown without moving focus to a cell.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの配達返却区分が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "配達返却区分名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ' ShowEditor gets the row and column of the first failure found; later rows are
                ' not examined once one fails.
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(倉庫分類)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckSoukoBnr() As Integer

        ' Checks the warehouse categories with the same rules and order. The lookup takes the code
        ' alone, and the last grid row is excluded.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '倉庫分類
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "倉庫分類ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _warehouseCategory.GetOneSoukoBnr(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの倉庫分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "倉庫分類名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(地区)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTiku() As Integer

        ' Checks the regions with the same rules and order. The lookup takes the code alone, and
        ' the last grid row is excluded.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '地区
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "地区ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _region.GetOneTiku(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの地区が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "地区名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(単位)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTani() As Integer

        ' Checks the units with the same rules and order. The lookup takes the code alone, and the
        ' last grid row is excluded.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '単位
            For intRow = 0 To _sheet.RowCount - 2

                ' Both flags are reset for each row so that a previous row's state never carries
                ' over into this row's name check.
                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "単位ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = m_clsTani.GetOneTani(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの単位が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "単位名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(敬称)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckKeisyo() As Integer

        ' Checks the honorifics with the same rules and order. The lookup takes the code alone,
        ' and the last grid row is excluded.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '敬称
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "敬称ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = m_clsKeisyo.GetOneKeisyo(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの敬称が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "敬称名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(支払方法)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckSiharai() As Integer

        ' Checks the payment methods with the same rules and order. The lookup takes the code
        ' alone, and the last grid row is excluded.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MasterDefinitions.ClassificationRecord
        typCode = New MasterDefinitions.ClassificationRecord

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '支払方法
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "支払方法ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = m_clsSiharai.GetOneSiharai(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの支払方法が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "支払方法名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            ' Row and column are both still -1 unless a validation rule failed, so this block is
            ' skipped on success, lookup failure and exception alike.
            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

#End Region

End Class
