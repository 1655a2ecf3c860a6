' Runs the search for this screen and shows the result as a spread and charts. A search starts
' from the search button, from F1, or from OK on the detail-condition dialog. FncErrCheck first
' checks the inputs, then cboTyohyo picks one of two paths: the ranking path (Syukei_Juni,
' GetJuniData, ShowData_Juni, SetChartJuni) or the transition path (Syukei_Suii, SetChartSuii).
' The shared m_Joken holds the conditions taken from the controls, m_ds holds the retrieved
' DataSet, and m_frmSyori is the progress window. The Syukei functions open m_frmSyori; they close
' it on success, and btnSearch_Click's Finally closes it otherwise. The helpers return 0 on
' success and keep -255 on any early exit, passing their error text back for display.
Partial Public Class FRM_LU41_001
    Inherits FRM_COM01_001

    '共通定数

    '共通変数

    ''' <summary>
    ''' フォームクロース時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>終了ログの書き込みとフォーム位置、状態等の管理ファイルへの書き込み</remarks>
    Private Sub FRM_LU41_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ログ書き込み
        FK01_WriteOpeLog("終了", "")

        'フォーム状態（最小化、通常、最大化）
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

        'フォームサイズ（幅）
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))

        'フォームサイズ（高さ）
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        'フォーム位置（上端）
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))

        'フォーム位置（左端）
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        '自PG個別情報（各データ）
        WriteIni()
    End Sub

    ''' <summary>
    ''' Enterキー押下時コントロール遷移
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU41_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'ドロップダウンが開いてる時は移動させない
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            ' The dropdown check comes before any key handling, so Enter inside an open list
            ' confirms the choice instead of moving focus.
            Exit Sub
        End If

        ' btnSearch_Click sets Enabled to False while it works, so key presses during a search are
        ' ignored here.
        If Me.Enabled = False Then
            Exit Sub                            '使用不可なら何もしない
        End If

        '*** Enterキーでのコントロール遷移 ***
        Select Case e.KeyCode
            ' Only the controls named below get custom Enter handling. Setting e.Handled stops the
            ' key from also reaching the control; any other control keeps its default behaviour.
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtBassui"
                        e.Handled = True
                        ' Index 0 is the ranking table. Focus goes to whichever of the three item
                        ' radio buttons is checked, with radSur as the fallback, so the user lands
                        ' on the current choice.
                        If Me.cboTyohyo.SelectedIndex = 0 Then      '順位一覧表
                            If Me.radUri.Checked = True Then
                                Me.ActiveControl = Me.radUri
                            ElseIf Me.radAra.Checked = True Then
                                Me.ActiveControl = Me.radAra
                            Else
                                Me.ActiveControl = Me.radSur
                            End If
                        Else                                        '推移表
                            ' Index 1 is the transition table, which uses the chkUri/chkAra check
                            ' boxes instead of the radio buttons.
                            Me.ActiveControl = Me.chkUri
                        End If
                    ' After a radio choice, Enter jumps straight to the search button.
                    Case "radUri", "radAra", "radSur"
                        e.Handled = True
                        Me.ActiveControl = Me.btnSearch
                    Case "chkUri"
                        e.Handled = True
                        ' SelectNextControl moves forward in tab order, wrapping at the end, and
                        ' only to tab-stop controls.
                        Me.SelectNextControl(chkUri, True, True, True, True)
                    Case "chkAra"
                        e.Handled = True
                        Me.SelectNextControl(chkAra, True, True, True, True)
                    Case Else
                        'なにもしない
                End Select
            ' F1 runs the same path as a mouse click, so validation and all error handling still
            ' apply.
            Case Keys.F1         '検索ボタン押下
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else
                'なにもしない
        End Select
    End Sub

    ''' <summary>
    '''スプレッド部の表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        Const THIS_METHOD_NAME As String = "SetSpdDefine"   '当該関数名
        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim intRtn As Integer = -255                        '関数戻り値

        Try
            ' Places the sheet tabs at the top and sets up focus display and input mapping once,
            ' before any data is loaded.
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            ' スプレッドにフォーカスが来たとき、アクティブセルを表示する
            Call SpdComm.SetFocusIndicator(spdMain)

            ' スプレッドの入力方法を変更(1セルずつ改行、複数セル時左右移動のとき改行をキャンセルの動き方)
            Call SpdComm.ChangeInputmap(spdMain)

            Dim intSheetCnt As Integer
            ' Sheets 0 and 1 are set up the same way, so the spread must already hold at least two
            ' sheets when this runs.
            For intSheetCnt = 0 To 1

                ' ReferenceStyle プロパティ設定
                spdMain.Sheets(intSheetCnt).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                ' Operation Mode プロパティ設定
                spdMain.Sheets(intSheetCnt).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' Set row header visible state
                spdMain.Sheets(intSheetCnt).RowHeader.Visible = False

            Next intSheetCnt

            'Named Style 追加
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try '文字用スタイルのデフォルト名
            ' Each style is registered only if the one before it succeeded. A non-zero return
            ' skips the rest, and intRtn stays -255.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try '文字用右寄スタイルのデフォルト名
            ' C_STYLENAME_CURRENCY is set up with 0 decimal places; the quantity style on the next
            ' line takes its decimal places from gKetaSUR_SYOSU_DISP. Both accept values in
            ' ±99,999,999,999,999.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            ' Reached only when all four style registrations return 0.
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name
        Finally
            ' Whatever text is in strErrMsg here is shown once, whether it came from a style call
            ' or from the Catch.
            If strErrMsg <> "" Then
                '共通メッセージ表示(MSG188:システムエラーが発生しました)
                MessageBox.Show(strErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 詳細条件の表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As System.EventArgs) Handles btnSyosai.Click

        Const THIS_METHOD_NAME As String = "btnSyosai_Click"    '当該関数名
        Dim strErrMsg As String = ""                            'エラーメッセージ
        ' Kept outside the Try so the Finally can dispose the dialog on every exit path, including
        ' the early Exit Sub on Cancel.
        Dim winJokenSyosai As FRM_LU41_002 = Nothing            '詳細条件画面

        Try

            '対象の帳票とかを選択後に詳細画面を表示するから情報が有る
            m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, TyohyoSyu)      '表選択
            ' The current table and aggregation choices are written into the shared m_Joken before
            ' the dialog opens, so m_Joken matches the screen while the dialog is shown.
            m_Joken.Syukei = CType(cboSyukei.SelectedIndex, SyukeiTaisyo)   '集計対象

            '画面作成
            winJokenSyosai = New FRM_LU41_002

            ' Any result other than OK leaves the current display as it is; only OK triggers a
            ' fresh aggregation.
            If winJokenSyosai.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '再集計
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name
            ' btnSearch_Click may have disabled the form before the exception, so the form is
            ' re-enabled here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally

            If strErrMsg <> "" Then
                '共通メッセージ表示(MSG188:システムエラーが発生しました)
                MessageBox.Show(strErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If winJokenSyosai IsNot Nothing Then
                winJokenSyosai.Dispose()
                winJokenSyosai = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 集計、表示を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click

        Const THIS_METHOD_NAME As String = "btnSearch_Click"    '当該関数名
        Dim strErrMsg As String = ""                            'エラーメッセージ

        Try
            ' The form is disabled for the whole run. Every exit, including validation failure,
            ' passes through the Finally, which enables it again.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message and set focus, so this returns
                ' with nothing more to report.
                Exit Sub
            End If

            'ログ書き込み
            FK01_WriteOpeLog("集計", cboTyohyo.Text & _
                ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                ", 集計対象: " & cboSyukei.Text)

            '表示されてる情報を区切るために一旦表示を消す
            tabMain.Visible = False
            ' Hiding the spread also marks the run as unfinished. Only a path that gets far enough
            ' sets spdMain.Visible back to True, and the Finally checks it.
            spdMain.Visible = False

            If Me.cboTyohyo.SelectedIndex = 0 Then  '順位一覧表
                '集計処理
                If Syukei_Juni(strErrMsg) < 0 Then
                    ' PO_ErrMsg from the Syukei function, such as the zero-result message, ends up
                    ' in strErrMsg and is shown by the Finally.
                    Exit Sub
                End If

                '集計の結果データが表示されるタブオンオフ
                Call m_tabPageManager.ChangeTabPageVisible(0, True)
                ' The ranking table shows tab pages 0–2 and hides page 3; the transition branch
                ' does the opposite for pages 1–3.
                Call m_tabPageManager.ChangeTabPageVisible(1, True)
                Call m_tabPageManager.ChangeTabPageVisible(2, True)
                Call m_tabPageManager.ChangeTabPageVisible(3, False)

                '集計結果をグラフに反映
                If SetChartJuni(strErrMsg) < 0 Then
                    Exit Sub
                End If
            Else                                    '推移表
                ' In this branch the tab pages are switched before aggregation, while the ranking
                ' branch switches them after.
                Call m_tabPageManager.ChangeTabPageVisible(0, True)
                Call m_tabPageManager.ChangeTabPageVisible(3, True)
                Call m_tabPageManager.ChangeTabPageVisible(1, False)
                Call m_tabPageManager.ChangeTabPageVisible(2, False)

                '集計処理
                If Syukei_Suii(strErrMsg) < 0 Then
                    Exit Sub
                End If

                '集計結果をグラフに反映
                If SetChartSuii(strErrMsg) < 0 Then
                    Exit Sub
                End If

            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Switches to display mode only after both aggregation and chart succeed.
            Call SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name
        Finally

            Try
                ' m_frmSyori is still set only when a Syukei function left before its own Close,
                ' such as on error, zero results or cancel. This closes it and brings this form
                ' back to the front.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                '共通メッセージ表示(MSG188:システムエラーが発生しました)
                MessageBox.Show(strErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Example: with zero results, Syukei_Juni exits before it sets spdMain.Visible = True,
            ' so the spread is still hidden here and the screen goes back to Init mode.
            If spdMain.Visible = False Then     'スプレッドが非表示＝処理が完了しなかった（初期モードに戻す）
                Call SubChangeMode(MyMode.Init)
            End If


        End Try

    End Sub

    ''' <summary>
    ''' 順位表
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Syukei_Juni(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Syukei_Juni"    '当該関数名
        Dim intRtn As Integer = -255                        '関数戻り値

        Try
            ' Cleared first, so a caller that finds empty text knows no message was set.
            PO_ErrMsg = ""

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ集計中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '順位表データの取得
            If GetJuniData() < 0 Then
                ' GetJuniData shows its own errors, so PO_ErrMsg stays empty on this path.
                Exit Try
            End If

            '結果が無ければ終わり
            If m_ds.Tables(0).Rows.Count = 0 Then
                ' Only the first table's row count decides the zero-result case for the ranking
                ' table.
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            If ShowData_Juni() < 0 Then
                Exit Try
            End If

            tabMain.Visible = True
            spdMain.Visible = True

            m_frmSyori.CountUp(2)
            ' DoEvents lets a pending click on the progress window's cancel button be processed
            ' before CancelClicked is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                ' By this point the spread is already visible. The cancel check still returns
                ' -255, so btnSearch_Click skips the chart step.
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Activating (0,1) and showing it at Top/Left scrolls the view to the top-left.
            ' Activating (0,0) with Nearest then leaves the first cell active without scrolling
            ' again.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            'フォーカスを最前面へ
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            ' Cleared on success so btnSearch_Click's Finally does not close the window a second
            ' time.
            m_frmSyori = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 推移表
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Syukei_Suii(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Syukei_Suii"    '当該関数名
        Dim intRtn As Integer = -255                        '関数戻り値

        Try
            PO_ErrMsg = ""

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ集計中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '推移表データの取得
            If GetSuiiData() < 0 Then
                Exit Try
            End If

            '結果が無ければ終わり
            If m_ds.Tables.Count = 1 And m_ds.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            If ShowData_Suii() < 0 Then
                Exit Try
            End If

            ' Unlike the ranking path, tabMain's visibility is not restored in this function.
            spdMain.Visible = True

            m_frmSyori.CountUp(2)
            Application.DoEvents()
            ' The same cancel check as the ranking path: the spread is shown, but -255 is returned
            ' so the chart is not built.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            'フォーカスを最前面へ
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' メインエラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Const THIS_METHOD_NAME As String = "FncErrCheck"        '当該関数名
        Dim strErrMsg As String = ""                            'エラーメッセージ
        Dim intRtn As Integer = -255                            '関数リターン値

        Try
            ' Stays False unless every applicable check passes, and only then is 0 returned.
            Dim blnStep As Boolean = False                      'エラーチェックをすり抜けるかの判定

            ' The checks run in order and the first failure wins. Focus moves to the control at
            ' fault, and its message is shown once below.
            If Trim(Me.txtKikanFr.Text) = "" Then                                   '必須入力
                Me.ActiveControl = Me.txtKikanFr
                strErrMsg = "期間を指定してください"
            ElseIf Trim(Me.txtKikanTo.Text) = "" Then                               '必須入力
                Me.ActiveControl = Me.txtKikanTo
                strErrMsg = "期間を指定してください"
            ElseIf Me.txtKikanFr.Text > Me.txtKikanTo.Text Then                     '期間 大小関係の確認
                Me.ActiveControl = Me.txtKikanTo
                strErrMsg = "期間の範囲指定が不正です"
            ElseIf Me.cboSyukei.SelectedIndex <> 8 AndAlso Me.chkRental.Checked = False AndAlso Me.chkSaleOther.Checked = False Then  '種別　どっちにもチェックがない
                Me.ActiveControl = Me.chkRental
                strErrMsg = "「種別」は最低１つはチェックをつけてください"
            Else
                ' The span limit and the item check apply only to the transition table (index 1);
                ' the ranking table passes once the common checks are met.
                If Me.cboTyohyo.SelectedIndex = 1 Then          '推移表
                    If Me.txtKikanTo.Number > (Me.txtKikanFr.Number + 20000000000) Then '期間 2年指定を超えている場合
                        Me.ActiveControl = Me.txtKikanTo
                        strErrMsg = "期間の範囲は２年以内を指定してください"
                    ElseIf Me.chkUri.Checked = False And Me.chkAra.Checked = False Then '項目　どっちもチェックをつけていない
                        Me.ActiveControl = Me.chkUri
                        strErrMsg = "「項目」は最低１つはチェックをつけてください"
                    Else
                        blnStep = True  'すり抜け
                    End If
                Else
                    blnStep = True      'すり抜け
                End If
            End If

            If blnStep = True Then  'すり抜けの場合
                intRtn = 0
                Exit Try
            End If

            ' The form is enabled again before the message box because btnSearch_Click disabled it
            ' before calling this function.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '入力エラーメッセージ表示
            System.Windows.Forms.MessageBox.Show(strErrMsg, "売上分析表", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so the Finally does not show the input error a second time as a system
            ' error; the function still returns -255.
            strErrMsg = ""

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                '共通メッセージ表示(MSG188:システムエラーが発生しました)
                MessageBox.Show(strErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 順位表データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetJuniData() As Integer

        Const THIS_METHOD_NAME As String = "GetJuniData"    '当該関数名
        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim intRtn As Integer = -255                        '関数戻り値

        Try
            ' m_Joken is shared state: every condition used by GetData_Juni is copied from the
            ' controls here, just before retrieval.
            m_Joken.Tyohyo = TyohyoSyu.Juni                                         '帳票名
            m_Joken.KikanFr = Trim(txtKikanFr.Text)                                 '期間 開始
            m_Joken.KikanTo = Trim(txtKikanTo.Text)                                 '期間　終端
            m_Joken.Syukei = CType(cboSyukei.SelectedIndex, SyukeiTaisyo)           '集計選択

            ' This needs an item to be selected in cboJuni_Jigyou; with none selected,
            ' SelectedItem is Nothing and the Catch reports the exception.
            m_Joken.SubJokenJuni.DenJigyouCd = CStr(cboJuni_Jigyou.SelectedItem.Tag)  'コード

            ' The classification code in txtBunrui goes into a different m_Joken field depending
            ' on the aggregation target. Other targets leave all four fields as they were.
            Select Case m_Joken.Syukei
                Case Is = SyukeiTaisyo.Toksk, SyukeiTaisyo.Seqsk   '得意先別、請求先別の場合
                    m_Joken.TokskBnrCd = txtBunrui.Text     '分類コード
                Case Is = SyukeiTaisyo.Hin '請求先商品別の場合
                    m_Joken.HinBnrCd1 = txtBunrui.Text     '分類コード
                Case Is = SyukeiTaisyo.Tanto                '担当者別の場合
                    m_Joken.BukaCd = txtBunrui.Text     '分類コード
                Case Is = SyukeiTaisyo.Buka                '事業所別の場合
                    m_Joken.JigyouCd = txtBunrui.Text     '分類コード
            End Select

            ' The radio buttons map to the ranking item, with sales (Uri) as the fallback when
            ' neither Ara nor Sur is checked.
            If radAra.Checked = True Then       '粗利
                m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Ara
            ElseIf radSur.Checked = True Then   '数量
                m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Sur
            Else                                '売上
                m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Uri
            End If

            m_Joken.chkRental = chkRental.Checked
            m_Joken.chkSaleOther = chkSaleOther.Checked

            Dim dt As Date

            ' The comparison period is the same range moved back one year. For example,
            ' 20240401–20250331 gives 20230401–20240331.
            dt = Com06_ToDate(m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD)
            dt = dt.AddYears(-1)
            m_Joken.SubJokenJuni.KikanFr_Zen = dt.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

            dt = Com06_ToDate(m_Joken.KikanTo, Com06.DATESTR_TYPE.YMD)
            dt = dt.AddYears(-1)
            m_Joken.SubJokenJuni.KikanTo_Zen = dt.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

            ' dt now holds last year's end date. Example: KikanTo 20250228 gives dt 20240228; 2024
            ' is a leap year, so KikanTo_Zen becomes 20240229 and last February is covered in
            ' full. Because And evaluates both sides, KikanTo must be at least eight characters.
            If Date.IsLeapYear(dt.Year) And m_Joken.KikanTo.Substring(4, 4) = "0228" Then
                '前年がうるう年の場合で、今年の期間に2月28日を含んでいた場合、前年の範囲は2/29まで
                m_Joken.SubJokenJuni.KikanTo_Zen = (CType(m_Joken.KikanTo.Substring(0, 4), Integer) - 1) & "0229"
            End If

            ' The previous search's DataSet is disposed before a new one is made, so m_ds always
            ' holds only the latest result.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            ' GetData_Juni fills m_ds in place. A negative result leaves intRtn at -255, and any
            ' text it put in strErrMsg is shown by the Finally.
            If GetData_Juni(m_ds, strErrMsg) < 0 Then Exit Try

            intRtn = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod.ReflectedType.ToString + vbCrLf + objFrame.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                '共通メッセージ表示(MSG188:システムエラーが発生しました)
                System.Windows.Forms.MessageBox.Show(strErrMsg, "売上分析表", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

End Class
