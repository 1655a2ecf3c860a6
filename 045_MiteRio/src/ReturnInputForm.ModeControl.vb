' Drives the return-entry screen between its search-condition state and its result state, and
' fills the help label as focus moves. SubModeJokenInp clears the conditions and switches to Joken
' mode. SubModeResult then checks them with ErrCheck_Joken, builds a gtypReadJoken and calls
' Read_UriHenData, which fills the shared UriReturnModule.g_UriBd list. It loads the spread with
' SetSpdFromList, fills the detail area with RefreshSyousai and switches to Result2.
' SubModeQuickEdit_2 runs the same load for a single slip chosen by data number. Errors travel
' back as message text, and the caller's Finally block shows it after restoring focus.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports GrapeCity.Win.Editors.Fields
Imports MiteRio.CLS_D11_Uri


Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001
#Region "メンバー変数定義"

    '行ヘッダ

    '現在のセル位置

    '画面モード

#End Region

#Region "フォーカス制御"
    ''' -------------------------------------------------------------------------
    ''' <summary>
    '''     説明文表示  </summary>
    ''' <param name="PI_CtrlName">  (Input)コントロール名  </param>
    ''' <param name="PI_Row">       (Input)行  </param>
    ''' <param name="PI_Col">       (Input)列  </param>
    ''' -------------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                            Optional ByVal PI_Row As Integer = -1,
                            Optional ByVal PI_Col As Integer = -1)

        ' The label is cleared first, so the F7, F9, F10 and F11 cases, which assign nothing,
        ' leave the help text blank.
        lblSetumei.Text = ""

        ' Matches on control names, so each Case compares against the Name property of the control
        ' that now has focus.
        Select Case PI_CtrlName
            Case txtMeiEndYmd_Fr.Name, txtMeiEndYmd_To.Name
                lblSetumei.Text = "【終了日】検索する売上明細の終了日の範囲を指定します"
            Case txtHenkTanCd.Name
                lblSetumei.Text = "【引取担当者】" &
                                  "検索する売上明細の引取担当者を指定します"
            Case txtDenNo.Name
                lblSetumei.Text = "【売上伝票No】" &
                                  "検索する売上伝票の伝票Noを指定します"
            Case txtHinBnrCd1.Name
                ' The category caption comes from gstrHIN_BNR1, so the help text uses the same
                ' wording as lblHinBnr1_Title.
                lblSetumei.Text = "【" & gstrHIN_BNR1 & "】" &
                                  "検索する商品の" & gstrHIN_BNR1 & "を指定します"
            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先】" &
                                   "検索する売上伝票の得意先を指定します"
            Case txtHinCd.Name
                lblSetumei.Text = "【商品】" &
                                   "検索する売上明細の商品を指定します"
            Case chkHenkZanOnly.Name
                lblSetumei.Text = "【返却残ありのみ】" &
                                  "チェックONで、全数返却済みの売上明細を検索結果から除外します"

            Case btnSearch.Name
                lblSetumei.Text = "【検索】指定された条件に該当する売上明細を検索し表示します"
            Case btnAllHenkyak.Name
                lblSetumei.Text = "【全て返却】" &
                                  "表示中の売上明細に対して、未返却残数と同じ数を今回返却数に自動入力します"
            Case btnAllClear.Name
                lblSetumei.Text = "【返却クリア】" &
                                  "今回返却数を全て0にします"
            Case DetailSpread.Name
                lblSetumei.Text = "【詳細情報】現在行の伝票の内容を表示しています"
            Case btnF5.Name
                lblSetumei.Text = "【更新】" &
                                  "入力された返却情報をシステムに反映します。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】" &
                                  "入力/変更内容を破棄して検索条件指定に戻ります"
            Case btnF7.Name
            Case btnF8.Name
                lblSetumei.Text = "【履歴】現在行の返却履歴画面を呼び出します"
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            ' Any name not listed is treated as a cell of the main spread, and PI_Row and PI_Col
            ' are needed to tell which column it is.
            Case Else
                Dim wSpdCol As Integer
                Dim wKbn As Integer

                ' GetSpdFldIdx uses m_SpdInfo to turn the physical row and column into a logical
                ' field index in wSpdCol; wKbn is returned but not used here.
                SpdComm2.GetSpdFldIdx(m_SpdInfo,
                                     PI_Row, PI_Col,
                                     wSpdCol, wKbn)
                ' Logical indices 0 to 10 cover the grid fields, from the end date through to the
                ' tracking number; any other index leaves the label blank.
                Select Case wSpdCol
                    Case 0
                        lblSetumei.Text = "【終了日】売上伝票の終了日を表示しています"
                    Case 1
                        lblSetumei.Text = "【売上伝票No】売上伝票の伝票Noを表示しています"
                    Case 2
                        lblSetumei.Text = "【得意先略名】売上伝票の得意先略名を表示しています"
                    Case 3
                        lblSetumei.Text = "【商品コード】売上明細の商品コードを表示しています"
                    Case 4
                        lblSetumei.Text = "【品名】売上明細の品名を表示しています"
                    Case 5
                        lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】売上明細の" & gstrKIKAKU_TITLE & "を表示しています"
                    Case 6
                        lblSetumei.Text = "【貸出数】売上明細の売上数量を表示しています"
                    Case 7
                        ' The text tells the user that the remaining count is the loaned quantity
                        ' minus all earlier returns, and that the F8 history shows those earlier
                        ' returns.
                        lblSetumei.Text = "【返却残数】" &
                                          "「貸出数－前回迄の合計返却数」を計算表示しています。" &
                                          "前回迄の返却数の詳細は、[F8:履歴]で確認できます"
                    Case 8
                        lblSetumei.Text = "【今回返却日】" &
                                          "今回の返却日を入力します。開始日以降の日付を入力してください。" &
                                          "（開始日は詳細情報の貸出期間に表示されます）"
                    Case 9
                        lblSetumei.Text = "【今回返却数】" &
                                          "今回の返却数を入力します。返却残数以下の数値を入力してください"
                    Case 10
                        lblSetumei.Text = "【今回返却追跡番号】" &
                                          "追跡番号を使用する商品は返却品の追跡番号を入力してください"
                End Select


        End Select

    End Sub
#End Region

#Region "モード制御"


    ''' -------------------------------------------------------------------------
    ''' <summary>
    '''     条件入力時キー操作処理  </summary>
    ''' <param name="PO_ErrMsg">    (OutPut)エラーメッセージ  </param>
    ''' <returns>
    '''     　　0 : 初期化正常終了                                              <para/>
    '''      -255 : 初期化異常                                                  <para/>
    ''' </returns>
    ''' -------------------------------------------------------------------------
    Private Function SubModeJokenInp(ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255, so an exception, which skips the assignment of 0 below,
        ' returns the error code along with PO_ErrMsg.
        SubModeJokenInp = -255
        Try
            PO_ErrMsg = ""

            '*** 入力項目クリア ***
            With txtMeiEndYmd_Fr
                ' The date and slip-number boxes have their Modified flag reset after clearing,
                ' while the code boxes instead call CdCheck on the now-empty text.
                .Text = ""
                .Modified = False
            End With

            ' The From box was just cleared, so this copies an empty string and both ends of the
            ' range start blank.
            txtMeiEndYmd_To.Text = txtMeiEndYmd_Fr.Text

            With txtHenkTanCd
                .Text = ""
                .CdCheck()
            End With

            With txtDenNo
                .Text = ""
                .Modified = False
            End With

            ' The title label is refreshed from gstrHIN_BNR1 each time, so it stays in line with
            ' the caption used in the help text.
            lblHinBnr1_Title.Text = gstrHIN_BNR1
            With txtHinBnrCd1
                .Text = ""
                .CdCheck()
            End With

            With txtTokskCd
                .Text = ""
                .CdCheck()
            End With
            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            ' A normal search starts with only rows that still have items to return; the
            ' quick-edit version below starts with this box unchecked instead.
            chkHenkZanOnly.Checked = True

            '*** 画面モード設定 ***
            SubChangeMode(MyMode.Joken)

            SubModeJokenInp = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message adds the class name and the
            ' method name to the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''' -------------------------------------------------------------------------
    ''' <summary>
    '''     条件入力時キー操作処理（クイック編集起動時）  </summary>
    ''' <param name="PO_ErrMsg">    (OutPut)エラーメッセージ  </param>
    ''' <returns>
    '''     　　0 : 初期化正常終了                                              <para/>
    '''      -255 : 初期化異常                                                  <para/>
    ''' </returns>
    ''' -------------------------------------------------------------------------
    Private Function SubModeJokenInp_QuickEdit(ByVal PI_DenNo As Integer,
                                               ByRef PO_ErrMsg As String) As Integer
        ' Same reset as SubModeJokenInp, except that the slip number is filled in and the
        ' remaining-only filter is turned off.
        SubModeJokenInp_QuickEdit = -255
        Try
            PO_ErrMsg = ""

            '*** 入力項目クリア ***
            With txtMeiEndYmd_Fr
                .Text = ""
                .Modified = False
            End With

            txtMeiEndYmd_To.Text = txtMeiEndYmd_Fr.Text

            With txtHenkTanCd
                .Text = ""
                .CdCheck()
            End With

            With txtDenNo
                ' The integer slip number is converted to text when it is assigned to the box.
                .Text = PI_DenNo
                .Modified = False
            End With

            lblHinBnr1_Title.Text = gstrHIN_BNR1
            With txtHinBnrCd1
                .Text = ""
                .CdCheck()
            End With

            With txtTokskCd
                .Text = ""
                .CdCheck()
            End With
            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            ' With the filter off, the reload in SubModeQuickEdit_2 reads this box and also
            ' fetches lines that are fully returned.
            chkHenkZanOnly.Checked = False

            '*** 画面モード設定 ***
            SubChangeMode(MyMode.Joken)

            SubModeJokenInp_QuickEdit = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''' -------------------------------------------------------------------------
    ''' <summary>
    '''     検索結果表示（キー操作処理）  </summary>
    ''' -------------------------------------------------------------------------
    Private Sub SubModeResult()
        Dim RtnCode As Integer
        Dim PW_ErrMsg As String = ""
        Dim PW_FocusCtl As Control = Nothing
        Dim PW_Joken As UriReturnModule.gtypReadJoken = Nothing

        Try
            ' The form stays disabled while the search runs; every exit path reaches the Finally
            ' block, which enables it again.
            Me.Enabled = False
            ' The grid, the current cell and any open editor are reset before validation, so a
            ' failed search leaves an empty grid with no active editor.
            spd1_Main.RowCount = 0
            m_curRow = -1
            m_curCol = -1

            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If
            With txtHenYmdSet
                ' Server time, not the client clock, pre-fills the return-date field, and Modified
                ' is reset so this default does not count as user input.
                .Text = FK01.gcnnMain.GetSvrTime(True)
                .Modified = False
            End With

            '─────────────────────────────────────
            '   検索条件のチェック
            '─────────────────────────────────────
            RtnCode = ErrCheck_Joken(PW_FocusCtl, PW_ErrMsg)
            ' On a validation failure ErrCheck_Joken has already set the message and the control
            ' to focus; the Finally block shows the one and focuses the other.
            If RtnCode <> 0 Then
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("表示",
                                  "終了日: " & txtMeiEndYmd_Fr.Text.Trim & " ～ " & txtMeiEndYmd_To.Text.Trim & ", 得意先コード: " & txtTokskCd.Text.Trim)

            '検索条件をデータレイヤーに渡す
            With PW_Joken
                .Initialize()
                ' Slashes are removed, so the data layer receives the dates as digits only.
                .MeiEndYmd_Fr = txtMeiEndYmd_Fr.Text.Replace("/", "")
                .MeiEndYmd_To = txtMeiEndYmd_To.Text.Replace("/", "")
                .HenkTanCd = txtHenkTanCd.Text
                ' DenNo is set only when the box is not blank; CInt on non-numeric text would
                ' throw and end up in the Catch block.
                If txtDenNo.Text.Trim <> "" Then         '売上伝票№
                    .DenNo = CInt(txtDenNo.Text)
                End If
                .HinBnrCd1 = txtHinBnrCd1.Text               'マスター品番
                .TokskCd = txtTokskCd.Text               '得意先
                .HinCd = txtHinCd.Text                    '商品
                .HenkZanOnly = chkHenkZanOnly.Checked       '返却残ありのみ
            End With

            RtnCode = UriReturnModule.Read_UriHenData(PW_Joken, PW_ErrMsg)
            If RtnCode <> 0 Then
                ' Return code 15 means no rows were found and gets a friendly message; any other
                ' non-zero code keeps the message from Read_UriHenData.
                If RtnCode = 15 Then
                    PW_ErrMsg = "この条件に該当する売上データはありません。"
                    PW_FocusCtl = txtMeiEndYmd_Fr
                End If
                Exit Sub
            End If

            ' A success code with an empty g_UriBd list is reported the same way as code 15.
            If UriReturnModule.g_UriBd.Count = 0 Then
                PW_ErrMsg = "この条件に該当する売上データはありません。"
                PW_FocusCtl = txtMeiEndYmd_Fr
                Exit Sub
            End If


            '取得データをスプレッドに設定
            RtnCode = SetSpdFromList(PW_ErrMsg, 0)
            If RtnCode <> 0 Then
                Exit Sub
            End If

            '明細行の計算項目を設定する
            RefreshSyousai(spd1_Main.ActiveRowIndex)

            '*** 画面モード設定 ***
            SubChangeMode(MyMode.Result2)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name

            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub calls: it enables the form,
            ' restores focus and then shows any message.
            Me.Enabled = True
            Try
                ' Focus goes to the control flagged by the error if it is enabled; otherwise it
                ' goes to the next tab stop after pnlDenpyo_Spd, wrapping round the form.
                If PW_FocusCtl IsNot Nothing AndAlso PW_FocusCtl.Enabled Then
                    PW_FocusCtl.Focus()
                Else
                    Me.SelectNextControl(ctl:=pnlDenpyo_Spd,
                                         forward:=True,
                                         tabStopOnly:=True,
                                         nested:=True,
                                         wrap:=True)
                    Me.ActiveControl.Focus()
                End If

                PW_FocusCtl = Nothing

            Catch ex As Exception
            End Try

            ' The message is shown only after focus is set, so the dialog closes back onto the
            ' field named in the error.
            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' -------------------------------------------------------------------------
    ''' <summary>
    '''     条件入力時　入力値チェック（全項目入力チェック後に行う項目間チェック）  </summary>
    ''' <param name="PO_FocusCtl">  (OutPut)フォーカス設定対象  </param>
    ''' <param name="PO_ErrMsg">    (OutPut)エラーメッセージ  </param>
    ''' <returns>
    '''     0:エラーなし    -255:エラーあり    <para/>
    ''' </returns>
    ''' -------------------------------------------------------------------------
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255; both GoTo Exit_Function jumps skip the assignment of 0 below, so every
        ' failed check returns -255.
        ErrCheck_Joken = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '─────────────────────────────────────
            '   終了日の範囲のデータの大小確認
            '─────────────────────────────────────

            If txtMeiEndYmd_Fr.Value.HasValue Then            '開始入力時のみチェック
                ' The range is checked only when both ends have a value, so an open-ended range
                ' passes.
                If txtMeiEndYmd_To.Value.HasValue Then
                    ' This compares the two box texts as strings, not as dates, so the ordering
                    ' relies on both texts having the same fixed-width layout.
                    If txtMeiEndYmd_Fr.Text > txtMeiEndYmd_To.Text Then
                        PO_FocusCtl = txtMeiEndYmd_To
                        PO_ErrMsg = "終了日の範囲指定が不正です。"
                        GoTo Exit_Function
                    End If
                End If
            End If

            '─────────────────────────────────────
            '   [返却残ありのみ]チェックOFF時の必須項目チェック
            '─────────────────────────────────────
            If chkHenkZanOnly.Checked = False Then
                Dim wFlg As Boolean = False
                If txtHenkTanCd.Text.Trim <> "" Then         '引取担当者コード
                    wFlg = True
                End If
                If txtDenNo.Text.Trim <> "" Then         '売上伝票№
                    wFlg = True
                End If
                If txtHinBnrCd1.Text.Trim <> "" Then        '品番
                    wFlg = True
                End If
                If txtTokskCd.Text.Trim <> "" Then          '得意先
                    wFlg = True
                End If
                If txtHinCd.Text.Trim <> "" Then  '商品コード
                    wFlg = True
                End If
                If txtMeiEndYmd_Fr.Value.HasValue Then
                    wFlg = True
                End If
                If txtMeiEndYmd_To.Value.HasValue Then
                    wFlg = True
                End If
                If wFlg = False Then            'どの項目も入力なし
                    PO_FocusCtl = chkHenkZanOnly
                    PO_ErrMsg = "[返却残ありのみ]チェックをOFFで検索する場合は、" & vbNewLine &
                                "終了日、引取担当者、売上伝票No、" & gstrHIN_BNR1 & "、得意先、商品" & vbNewLine &
                                "のいずれかを指定してください。"
                    GoTo Exit_Function
                End If
            End If

            ErrCheck_Joken = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
Exit_Function:
    End Function

    ''' -------------------------------------------------------------------------
    ''' <summary>
    '''     [取消]押下時画面クリア処理  </summary>
    ''' -------------------------------------------------------------------------
    Private Sub SubModeInit()
        Dim PW_ErrMsg As String = ""     'エラーメッセージ
        Dim PW_FocusCtl As Control = Nothing

        Try

            ' Only the Result2 state reacts to Cancel; in any other mode the method just falls
            ' through to the Finally focus handling.
            Select Case m_Mode

                Case MyMode.Result2
                    ' The discard prompt appears only when btnF5 is enabled; if it is disabled the
                    ' screen goes straight back to Joken mode.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、検索条件指定へ戻ります。よろしいですか？",
                                           C_GAMEN_NAME,
                                           MessageBoxButtons.YesNo,
                                           MessageBoxIcon.Question) <> DialogResult.Yes Then
                            ' Answering No still runs the Finally block; PW_FocusCtl is Nothing
                            ' there, so focus moves to the first tab stop after pnlTitle.
                            Exit Sub

                        End If
                    End If
                    '初期表示設定 検索画面モード設定
                    SubChangeMode(MyMode.Joken)
                    ' After a cancel the cursor returns to the start of the end-date range.
                    PW_FocusCtl = txtMeiEndYmd_Fr
                Case Else

            End Select


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name

            Exit Sub

        Finally
            Try
                If PW_FocusCtl IsNot Nothing AndAlso PW_FocusCtl.Enabled Then
                    PW_FocusCtl.Focus()
                Else
                    Me.SelectNextControl(ctl:=pnlTitle,
                                         forward:=True,
                                         tabStopOnly:=True,
                                         nested:=True,
                                         wrap:=True)
                    Me.ActiveControl.Focus()
                End If

                PW_FocusCtl = Nothing

            Catch ex As Exception
            End Try

            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the screen on one slip given by its data number: it loads the slip header, resets the
    ''' conditions to its slip number, reads its lines by data number and shows the result grid,
    ''' opening the history when PI_MeiSeq is greater than 0.
    ''' </summary>
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, ByVal PI_MeiSeq As Integer)
        Dim RtnCode As Integer
        Dim PW_ErrMsg As String = ""
        Dim PW_UriHd As CLS_D11_Uri.gtypUriHd = Nothing
        Dim PW_FocusCtl As Control = Nothing
        Dim PW_Joken As UriReturnModule.gtypReadJoken = Nothing

        Try
            Me.Enabled = False

            ' Return code 15 here means the slip header cannot be read, which the message reports
            ' as a deleted slip.
            RtnCode = UriReturnModule.g_clsUri.GetOneDenpyo(PI_DataNo, PW_UriHd, PW_ErrMsg, True)

            If RtnCode <> 0 Then
                If RtnCode = 15 Then
                    PW_ErrMsg = "当該売上伝票は既に削除されています。"
                End If
                Exit Sub
            End If

            '検索条件入力画面に遷移
            RtnCode = SubModeJokenInp_QuickEdit(PW_UriHd.DEN_NO, PW_ErrMsg)
            If RtnCode <> 0 Then
                Exit Sub
            End If

            spd1_Main.RowCount = 0
            m_curRow = -1
            m_curCol = -1
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' After Initialize only DataNo and HenkZanOnly are set, so the search is keyed by the
            ' data number, and the slip number filled into the box plays no part in it.
            PW_Joken.Initialize()
            PW_Joken.DataNo = PI_DataNo
            PW_Joken.HenkZanOnly = chkHenkZanOnly.Checked

            RtnCode = UriReturnModule.Read_UriHenData(PW_Joken, PW_ErrMsg)
            If RtnCode <> 0 Then
                If RtnCode = 15 Then
                    PW_ErrMsg = "この条件に該当する売上データはありません。"
                    PW_FocusCtl = txtDenNo
                End If
                Exit Sub
            End If

            '取得データをスプレッドに設定
            RtnCode = SetSpdFromList(PW_ErrMsg, PI_MeiSeq)
            If RtnCode <> 0 Then
                Exit Sub
            End If

            '明細行の計算項目を設定する
            RefreshSyousai(spd1_Main.ActiveRowIndex)

            '*** 画面モード設定 ***
            SubChangeMode(MyMode.Result2)

            ' The form is enabled and shown before SubShowRireki, so the history opens over a
            ' visible screen; the Finally block repeats both calls for the paths that exit early.
            Me.Enabled = True
            MyBase.Show()

            '履歴表示
            If PI_MeiSeq > 0 Then
                SubShowRireki()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name

            Exit Sub
        Finally
            ' If the mode never reached Joken or Result2, for example because the header read
            ' failed, the screen is put into InitErr; a failure after the condition reset leaves
            ' it in Joken.
            If m_Mode <> MyMode.Joken AndAlso
                m_Mode <> MyMode.Result2 Then
                SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True
            MyBase.Show()

            Try
                If PW_FocusCtl IsNot Nothing AndAlso PW_FocusCtl.Enabled Then
                    PW_FocusCtl.Focus()
                Else
                    ' With no error control to focus, focus goes to the first tab stop after the
                    ' slip grid panel, the same fallback SubModeResult uses.
                    Me.SelectNextControl(ctl:=pnlDenpyo_Spd,
                                         forward:=True,
                                         tabStopOnly:=True,
                                         nested:=True,
                                         wrap:=True)
                    Me.ActiveControl.Focus()
                End If

                PW_FocusCtl = Nothing

            Catch ex As Exception
            End Try

            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 数値ラベルに文字色と値を設定する
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' A missing label is ignored, so callers can pass an optional label without checking it
        ' first.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            'マイナス値は赤色、他は黒で表示
            If IsNumeric(PI_Value) Then
                If CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If
            Else
                .ForeColor = Color.Black
            End If

            ' Non-numeric input leaves the label blank, since the text is cleared here and set
            ' again only for numbers.
            .Text = ""

            If IsNumeric(PI_Value) Then
                ' Every label name falls into Case Else, so all labels get the same format.
                Select Case PI_Label.Name
                    Case Else
                        ' "#,##0" adds thousands separators and rounds to a whole number; for
                        ' example -1234.6 is shown as "-1,235" in red.
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If

        End With
    End Sub

End Class
