Imports LornefenFK
Imports FarPoint.Win.Spread

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "入力チェック一覧"
    ''' <summary>
    ''' Checks new rows and changed rows from top to bottom and stops at the first error, opening
    ''' the editor on that cell. Returns 0 only when every row passes and every warning was
    ''' accepted; otherwise it returns -255.
    ''' </summary>
    Private Function FncErrCheckItiran() As Integer
        Dim strErrItem As String = ""
        Dim lngErrRow As Integer = -1
        Dim lngErrCol As Integer = -1
        Dim sheetObj As SheetView
        Dim wkRow As Integer
        Dim wkErrFL As Boolean
        Dim wkEnterDataFL As Boolean
        Dim wkTargetFL As Boolean
        Dim wkTestCodeList As List(Of String) = New List(Of String)
        Dim wkCls As CLS_M42_Sirsk = New CLS_M42_Sirsk(FK01.gcnnMain)

        '弥生補助コード・大臣補助コード・奉行取引先コードが同じ時のチェック
        Dim wkHjoList1 As List(Of hjoCheck) = New List(Of hjoCheck)

        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99
        Dim wkRtn As Integer
        ' Stays -255 on any Exit Try or exception. Only running to the end of the loop returns 0.
        Dim wkRtn2 As Integer = -255

        Try
            sheetObj = spdMaster.ActiveSheet
            ' The last grid row is never validated. With zero or one rows the loop does not run,
            ' and the function returns 0.
            For wkRow = 0 To sheetObj.RowCount - 2
                wkEnterDataFL = False
                wkTargetFL = False
                ' An empty m_trkCol marks a row that is not yet saved. Filled rows are existing
                ' ones and are checked only when m_chgCol is 1. Rows marked in m_delCol are
                ' skipped in both cases.
                If sheetObj.Cells(wkRow, m_trkCol).Text = "" Then
                    If Not CType(sheetObj.Cells(wkRow, m_delCol).Value, Boolean) Then
                        wkEnterDataFL = True
                        If sheetObj.Cells(wkRow, m_cdCol).Text = "" Then
                            strErrItem = "仕入先ｺｰﾄﾞを入力して下さい。"
                            lngErrRow = wkRow
                            lngErrCol = m_cdCol
                            Exit Try
                        End If
                        ' A negative result aborts with the message the call left in strErrItem.
                        ' Zero means the code is already saved. Any positive value lets the row
                        ' continue.
                        wkRtn = wkCls.GetOneSirsk(sheetObj.Cells(wkRow, m_cdCol).Text, strErrItem, MstDef.defFindSiyoKbn.All)
                        If wkRtn < C_RTN_OK Then
                            Exit Try
                        End If
                        If wkRtn = C_RTN_OK Then
                            strErrItem = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine & _
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine & _
                                         "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbNewLine & _
                                         "一度、画面を閉じてから再度開いてください。"
                            lngErrRow = wkRow
                            lngErrCol = m_cdCol
                            Exit Try
                        End If
                        'コードチェック（1スタート）
                        wkRtn = m_clsSirsk.CheckCd_Lower(sheetObj.Cells(wkRow, m_cdCol).Text, strErrItem)
                        If wkRtn < C_RTN_OK Then
                            ' Only -100 moves the cursor to the code cell. Other failures show the
                            ' call's message without moving the cursor.
                            If wkRtn = -100 Then
                                strErrItem = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                lngErrRow = wkRow
                                lngErrCol = m_cdCol
                            End If
                            Exit Try
                        End If

                        ' The match ignores case, so "a01" entered after "A01" is rejected.
                        For wkCtr As Integer = 0 To wkTestCodeList.Count - 1
                            If wkTestCodeList.Item(wkCtr).Trim.ToLower = sheetObj.Cells(wkRow, m_cdCol).Text.ToLower Then
                                strErrItem = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbNewLine & _
                                             "同じｺｰﾄﾞで登録する事は出来ません。"
                                lngErrRow = wkRow
                                lngErrCol = m_cdCol
                                Exit Try
                            End If

                        Next

                        ' Only new rows are collected here. A new code that matches an existing
                        ' row is caught by GetOneSirsk, not by this loop.
                        wkTestCodeList.Add(sheetObj.Cells(wkRow, m_cdCol).Text)

                        ' Each row adds one code to the list: column 66 when Yayoi is used,
                        ' otherwise 67 when Daijin is used, otherwise 68. Each later check
                        ' compares its own column against these stored values.
                        If m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Then
                            '奉行取引先や弥生連携を利用する場合、同じ補助コードが存在するかチェックする
                            Dim wkHjoData As hjoCheck = New hjoCheck
                            If m_canUseYayoi Then
                                wkHjoData.hjoCd = sheetObj.Cells(wkRow, 66).Text
                            ElseIf m_canUseDaijin Then
                                wkHjoData.hjoCd = sheetObj.Cells(wkRow, 67).Text
                            Else
                                wkHjoData.hjoCd = sheetObj.Cells(wkRow, 68).Text
                            End If
                            wkHjoData.rowIdx = wkRow
                            wkHjoList1.Add(wkHjoData)
                        End If
                    End If
                Else
                    If Not CType(sheetObj.Cells(wkRow, m_delCol).Value, Boolean) Then
                        If CType(sheetObj.Cells(wkRow, m_chgCol).Value, Integer) = 1 Then

                            wkEnterDataFL = True
                            ' Column 33 equal to 0 means this supplier is not used as a payee.
                            ' That setting is refused while another supplier still names this one
                            ' as its payee.
                            If CType(sheetObj.Cells(wkRow, 33).Value, Integer) = 0 Then
                                Dim wkSiharSirskName As String = ""
                                wkRtn = m_clsSirsk.FncCheckOyaSiyo(sheetObj.Cells(wkRow, 2).Text, wkSiharSirskName, strErrItem)
                                If wkRtn < C_RTN_OK Then
                                    If wkRtn = -100 Then
                                        strErrItem = "この仕入先は" & vbNewLine & wkSiharSirskName & vbNewLine & "で支払先に指定されています" & vbNewLine & _
                                                     "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                                        lngErrRow = wkRow
                                        lngErrCol = m_cdCol
                                    End If
                                    Exit Try
                                End If
                            End If

                            '振込手数料チェック
                            If CType(sheetObj.Cells(wkRow, 87).Value, Decimal) <> m_sirskData.Item(wkRow).FB_TESURYO OrElse
                               CType(sheetObj.Cells(wkRow, 83).Value, Decimal) <> m_sirskData.Item(wkRow).FB_TAKO_FL Then
                                If System.Windows.Forms.MessageBox.Show("既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf & "必要に応じて支払伝票を修正してください。" & vbCrLf & "このまま続行してもよろしいですか？", "仕入先登録", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    ActiveControl = txtFbTesuryo
                                    Exit Try
                                End If
                            End If

                            If m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Then
                                '奉行取引先や弥生連携を利用する場合、同じ補助コードが存在するかチェックする
                                Dim wkHjoData As hjoCheck = New hjoCheck
                                If m_canUseYayoi Then
                                    wkHjoData.hjoCd = sheetObj.Cells(wkRow, 66).Text
                                ElseIf m_canUseDaijin Then
                                    wkHjoData.hjoCd = sheetObj.Cells(wkRow, 67).Text
                                Else
                                    wkHjoData.hjoCd = sheetObj.Cells(wkRow, 68).Text
                                End If
                                wkHjoData.rowIdx = wkRow
                                wkHjoList1.Add(wkHjoData)
                            End If
                        End If
                    End If
                End If

                If wkEnterDataFL Or wkTargetFL Then
                    If sheetObj.Cells(wkRow, m_nmCol).Text = "" Then
                        strErrItem = "仕入先名を入力して下さい。"
                        lngErrRow = wkRow
                        lngErrCol = m_nmCol
                        Exit Try
                    End If

                    If sheetObj.Cells(wkRow, m_rmCol).Text = "" Then
                        strErrItem = "仕入先略名を入力して下さい。"
                        lngErrRow = wkRow
                        lngErrCol = m_rmCol
                        Exit Try
                    End If

                    If sheetObj.Cells(wkRow, 27).Text = "" Then
                        strErrItem = "営業担当者を入力して下さい。"
                        lngErrRow = wkRow
                        lngErrCol = 27
                        Exit Try
                    End If

                    If CType(sheetObj.Cells(wkRow, 33).Value, Integer) = 1 Then
                        ' Copies the row's own code from column 2 into payee column 35, so this
                        ' validation also changes the sheet.
                        sheetObj.Cells(wkRow, 35).Text = sheetObj.Cells(wkRow, 2).Text
                    Else
                        If sheetObj.Cells(wkRow, 35).Text = "" Then
                            strErrItem = "支払先を指定してください。"
                            lngErrRow = wkRow
                            lngErrCol = 35
                            Exit Try
                        End If
                        ' A payee equal to the row's own code is refused. Self-payment is chosen
                        ' through column 33 instead.
                        If sheetObj.Cells(wkRow, 2).Text = sheetObj.Cells(wkRow, 35).Text Then
                            strErrItem = "支払先として使用する場合は「支払先として使用」で「使用する」を選択してください" & vbNewLine & _
                                         "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                            lngErrRow = wkRow
                            lngErrCol = 34
                            Exit Try
                        End If
                    End If


                    If CType(sheetObj.Cells(wkRow, 36).Value, Integer) = 2 And CType(sheetObj.Cells(wkRow, 43).Value, Integer) = 0 Then
                        strErrItem = "都度支払の場合、税処理区分で支払時外税は選択できません"
                        lngErrRow = wkRow
                        lngErrCol = 44
                        Exit Try
                    End If

                    If CType(sheetObj.Cells(wkRow, 43).Value, Integer) = 0 And CType(sheetObj.Cells(wkRow, 45).Value, Integer) = 2 Then
                        strErrItem = "税処理区分が支払時一括の場合、現掛区分に現金は設定できません"
                        lngErrRow = wkRow
                        lngErrCol = 46
                        Exit Try
                    End If

                    ' The accounting code checks and the FB transfer checks run only for rows
                    ' whose column 33 is 1.
                    If CType(sheetObj.Cells(wkRow, 33).Value, Integer) = 1 Then
                        '仕訳自動払いが「支払」の時は支払方法を必須とする
                        If CType(sheetObj.Cells(wkRow, 36).Value, Integer) = 0 And sheetObj.Cells(wkRow, 41).Text = "" Then
                            strErrItem = "決済方法を指定してください"
                            lngErrRow = wkRow
                            lngErrCol = 37
                            Exit Try
                        End If
                        If m_canUseYayoi And Trim(sheetObj.Cells(wkRow, 66).Text) <> "" Then
                            '弥生会計の補助コードと重複していないか確認
                            wkRtn = ErrCheckItiranYayoiHjo(wkRow, wkHjoList1)
                            If wkRtn < C_RTN_OK Then
                                Exit Try
                            End If
                        End If

                        If m_canUseBugyo_i And Trim(sheetObj.Cells(wkRow, 68).Text) <> "" Then
                            '奉行取引先コードと重複していないか確認
                            wkRtn = ErrCheckItiranBugyoTorisk(wkRow, wkHjoList1)
                            If wkRtn < C_RTN_OK Then
                                Exit Try
                            End If
                        End If

                        If m_canUseDaijin And Trim(sheetObj.Cells(wkRow, 67).Text) <> "" Then
                            '大臣補助コードと重複していないか確認
                            wkRtn = ErrCheckItiranDaijinHjo(wkRow, wkHjoList1)
                            If wkRtn < C_RTN_OK Then
                                Exit Try
                            End If
                        End If

                        'FBデータ作成　する場合　支払情報が空白での保存を不可に
                        If CType(sheetObj.Cells(wkRow, 71).Value, Integer) = 1 Then
                            'FB取引銀行番号
                            If sheetObj.Cells(wkRow, 73).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB取引銀行番号を指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 73
                                Exit Try
                            End If
                            'FB振込銀行カナ
                            If sheetObj.Cells(wkRow, 75).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB銀行カナを指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 75
                                Exit Try
                            Else
                                '全銀ﾌｫｰﾏｯﾄの対応文字チェック
                                If Com06_IsZenginString(sheetObj.Cells(wkRow, 75).Text) = False Then
                                    strErrItem = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    lngErrRow = wkRow
                                    lngErrCol = 75
                                    Exit Try
                                End If
                            End If
                            'FB振込支店番号
                            If sheetObj.Cells(wkRow, 76).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB銀行支店番号を指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 76
                                Exit Try
                            End If
                            'FB振込支店カナ
                            If sheetObj.Cells(wkRow, 78).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB銀行支店カナを指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 78
                                Exit Try
                            Else
                                '全銀ﾌｫｰﾏｯﾄの対応文字チェック
                                If Com06_IsZenginString(sheetObj.Cells(wkRow, 78).Text) = False Then
                                    strErrItem = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    lngErrRow = wkRow
                                    lngErrCol = 78
                                    Exit Try
                                End If
                            End If
                            'FB振込先口座番号
                            If sheetObj.Cells(wkRow, 79).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB口座番号を指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 79
                                Exit Try
                            End If
                            '振込先口座名義
                            If sheetObj.Cells(wkRow, 82).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB口座名義カナを指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 82
                                Exit Try
                            Else
                                If Com06_IsZenginString(sheetObj.Cells(wkRow, 82).Text) = False Then
                                    strErrItem = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    lngErrRow = wkRow
                                    lngErrCol = 82
                                    Exit Try
                                End If
                            End If
                        End If
                    End If
                End If

            Next
            sheetObj = Nothing

            wkRtn2 = C_RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the text names this method rather
            ' than the place the exception was thrown.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrItem = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            ' Clearing strErrItem after the cell message stops the check below from showing it a
            ' second time. Messages with no cell, such as call failures and exceptions, are shown
            ' by that check.
            If lngErrRow <> -1 And lngErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(lngErrRow, lngErrCol)
                If strErrItem <> "" Then
                    MessageBox.Show(strErrItem, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrItem = ""
                End If
            End If
            If strErrItem <> "" Then
                MessageBox.Show(strErrItem, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRtn2

    End Function

    '取引する際の補助コードが重複していないかチェック
    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim wkErrMsg As String = ""
        Dim wkRtn As Integer

        Dim wkSirskNmRk As String = ""
        Dim wkSameHjoRowIdx As Integer
        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99
        Dim wkRtn2 As Integer = -255

        Try
            Dim shtMeisai As SheetView
            shtMeisai = spdMaster.ActiveSheet
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = shtMeisai.Cells(PI_RowIdx, 66).Text
            m_targetHjo.rowIdx = PI_RowIdx


            wkRtn = m_clsSirsk.FncCheckYayoiHjo(shtMeisai.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkSirskNmRk, wkErrMsg)

            ' -100 means another saved supplier already uses the code, and that supplier is named
            ' in wkSirskNmRk. The form is enabled so the prompt and the cell can be used. After
            ' Yes it is disabled again with the editor closed. After No it stays enabled with the
            ' cursor on the cell, and -255 is returned.
            If wkRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 66)
                If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf wkRtn < C_RTN_OK Then
                Exit Try
            Else
                ' The list holds only the rows processed so far, so a clash is reported on the
                ' later of the two rows. The grid is searched only when the database check found
                ' no clash, so a row gets at most one warning.
                wkSameHjoRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If wkSameHjoRowIdx <> -1 Then
                    ' The other supplier is shown as columns 2 and 6 of the matching row, joined
                    ' by a space.
                    wkSirskNmRk = shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 2).Text & " " & shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, 66)

                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If
            shtMeisai = Nothing

            wkRtn2 = C_RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            wkErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn2

    End Function

    '大臣補助コードが重複していないかチェック
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim wkErrMsg As String = ""
        Dim wkRtn As Integer

        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99

        Dim wkSirskNmRk As String = ""
        Dim wkSameHjoRowIdx As Integer
        Dim wkRtn2 As Integer = -255
        Try
            Dim shtMeisai As SheetView
            shtMeisai = spdMaster.ActiveSheet
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = shtMeisai.Cells(PI_RowIdx, 67).Text
            m_targetHjo.rowIdx = PI_RowIdx

            wkRtn = m_clsSirsk.FncCheckDaijinHjo(shtMeisai.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkSirskNmRk, wkErrMsg)

            If wkRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 67)
                If MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf wkRtn < C_RTN_OK Then
                Exit Try
            Else
                wkSameHjoRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If wkSameHjoRowIdx <> -1 Then
                    wkSirskNmRk = shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 2).Text & " " & shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, 67)
                    If MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If

            shtMeisai = Nothing

            wkRtn2 = C_RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            wkErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn2

    End Function

    ''' <summary>
    ''' Predicate for List.FindIndex. It reads m_targetHjo, so that field must be set before every
    ''' FindIndex call. Skipping the same rowIdx keeps a row from matching its own entry.
    ''' </summary>
    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean
        Return (item.rowIdx <> m_targetHjo.rowIdx) And (item.hjoCd = m_targetHjo.hjoCd)
    End Function

    ''' <summary>
    ''' Same rules as the Yayoi check, applied to column 68.
    ''' </summary>
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim wkErrMsg As String = ""
        Dim wkRtn As Integer

        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99

        Dim wkSirskNmRk As String = ""
        Dim wkSameHjoRowIdx As Integer
        Dim wkRtn2 As Integer = -255
        Try
            Dim shtMeisai As SheetView
            shtMeisai = spdMaster.ActiveSheet
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = shtMeisai.Cells(PI_RowIdx, 68).Text
            m_targetHjo.rowIdx = PI_RowIdx

            wkRtn = m_clsSirsk.FncCheckBugyoTorisk(shtMeisai.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkSirskNmRk, wkErrMsg)

            If wkRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 68)
                If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf wkRtn < C_RTN_OK Then
                Exit Try
            Else
                wkSameHjoRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If wkSameHjoRowIdx <> -1 Then
                    wkSirskNmRk = shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 2).Text & " " & shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, 68)
                    If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If

            shtMeisai = Nothing

            wkRtn2 = C_RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            wkErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn2

    End Function
#End Region


End Class
