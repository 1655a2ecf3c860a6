' Provides in-place editing for the delivery list grid, the page headers for the delivery report,
' and the launching of a slip-entry program from a grid row. The grid's cell, scroll and size
' events show a separate editor control over the active cell, keep it aligned, and write its value
' back to the cell when the cell is left. A changed row is then flagged and the F5 action is
' enabled. The form fields m_curRow, m_curCol and m_curEditor hold the active cell and its editor,
' and all of these handlers share them; m_curEditor being Nothing means no editor is showing.
' KaiPage_Haiso separately starts a new report page and fills its headers from one delivery row.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Public Class DeliveryListForm
    Inherits FRM_COM01_001
#Region "定数定義"
    '------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------

#End Region
#Region "変数定義"
    '------------------------------------------------------------------------------
    '   変数定義
    '------------------------------------------------------------------------------
#End Region
#Region "各コントロール定義"

#End Region
#Region "プレビュー部品の定義"
#End Region
#Region "一覧変数"

#End Region
    ''' <summary>
    ''' 配送指示の改ページ処理を行う
    ''' </summary>
    ''' <param name="PI_ReplaceKaiSheetNm">Trueのときは、エクセルに渡す改シート名に「配送日-配送No」を設定する
    ''' </param>
    ''' <returns>True:成功 False:失敗</returns>
    Private Function KaiPage_Haiso(ByVal PI_ReplaceKaiSheetNm As Boolean, ByVal PI_PageNo As Integer, _
                                            ByRef PI_dr As DataRow) As Boolean
        ' The result stays False unless every header write finishes. An exception from the report
        ' object leaves this method with False already set.
        KaiPage_Haiso = False

        ' Each call first moves the report to the next page and repeats template rows 1 to
        ' m_DSN_PAGEROW on it, so the header cells filled below belong to the new page.
        With XlsxReport1
            '----- 次のページへ -----
            .Page.Next()
            '----- ヘッダーを設定 -----
            .Page.Repeat(1, m_DSN_PAGEROW)
            ' The page number is taken as given; this method does not count pages itself.
            .Cell("**ページ").Value = "ページ: " & PI_PageNo
            'ヘッダーを設定
            .Cell("**作成日").Value = Format(Now, "yyyy/MM/dd") & "作成"
            'ヘッダーを設定 -----
            .Cell("**配送日").Value = "配送日： " & Com06_DayFmt2(PI_dr("HAISO_YMD"))
            .Cell("**配送No").Value = "配送No： " & PI_dr("HAISO_NO")

            '----- ヘッダーを設定（配送担当者名） -----
            If m_Joken.chkKaiPage = False Then                                     '配送担当者名での改ページを行うか
                ' Without the per-person break option, the person header is blanked and the sheet
                ' name is delivery date and number joined by a hyphen, e.g. date D and number 7
                ' give "D-7".
                .Cell("**改ページ_配送担当者名").Value = ""
                If PI_ReplaceKaiSheetNm Then                                       '改シート名称に設定値を書き込むかのFlag
                    ' The sheet name is written only when PI_ReplaceKaiSheetNm is True; otherwise
                    ' that cell keeps whatever the template or an earlier page left there.
                    .Cell("**エクセル出力時改シート名").Value = PI_dr("HAISO_YMD") & "-" & PI_dr("HAISO_NO")
                End If
            Else
                ' Looks up the delivery person by HAISO_TAN_CD; on success the name is read from
                ' the shared gusrFK02_Tanto record filled by that lookup.
                If FK02_Search_Tanto(PI_dr("HAISO_TAN_CD"), False, FK02.FK02Siyokbn.SiyoAll, "", "") = C_NORMAL Then
                    .Cell("**改ページ_配送担当者名").Value = "配送担当者： " & gusrFK02_Tanto.TAN_NM
                    If PI_ReplaceKaiSheetNm Then                                       '改シート名称に設定値を書き込むかのFlag
                        ' With a person found, the sheet name gets a third part, e.g. date D,
                        ' number 7 and person P give "D-7-P".
                        .Cell("**エクセル出力時改シート名").Value = PI_dr("HAISO_YMD") & "-" & PI_dr("HAISO_NO") & "-" _
                                                                 & gusrFK02_Tanto.TAN_NM
                    End If
                Else
                    ' Any lookup result other than C_NORMAL, including not found, prints the fixed
                    ' unset label instead of failing the page.
                    .Cell("**改ページ_配送担当者名").Value = "配送担当者： 未設定"
                    If PI_ReplaceKaiSheetNm Then                                       '改シート名称に設定値を書き込むかのFlag
                        .Cell("**エクセル出力時改シート名").Value = PI_dr("HAISO_YMD") & "-" & PI_dr("HAISO_NO") _
                                                                 & "-" & "未設定"
                    End If
                End If
            End If
            '----- ヘッダーを設定（型番等規格と品名・規格の項目名：共通設定） -----
            .Cell("**型番・規格タイトル").Value = gstrKIKAKU_TITLE                 '型番等の表示を切替されているときは、その項目名
            ' Both column titles follow gstrKIKAKU_TITLE, so switching that global changes the
            ' headers of every page created afterwards.
            .Cell("**品名タイトル").Value = "品名 ＋ " & gstrKIKAKU_TITLE          '型番等の表示を切替されているときは、型番等規格の項目名を付加する
            ' Resets the per-page output row counter so that rows written after this header start
            ' from the top of the new page.
            m_xlsOutCount = 0

            KaiPage_Haiso = True
        End With

    End Function

    ''' <summary>
    ''' 帳票作成エラー発生時の処理を行う
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are handed to the shared VBReport error handler together with the report
        ' object.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' レジストリ読込
    ''' </summary>
    ''' <returns>C_NORMAL:成功 C_ERROR:失敗</returns>
    Private Function ReadIni() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = C_ERROR

        Try

            rtn = C_NORMAL

        Catch ex As Exception
            ' The message joins the exception text with the class and method name of the current
            ' stack frame; the Finally block shows it only when it is non-empty.
            strMSG = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' レジストリ書込
    ''' </summary>
    ''' <returns>C_NORMAL:成功 C_ERROR:失敗</returns>
    Private Function WriteIni() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = C_ERROR

        Try

            rtn = C_NORMAL

        Catch ex As Exception
            strMSG = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' [イベント]一覧のボタンクリック時処理
    ''' </summary>

    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As EditorNotifyEventArgs) Handles ResultSpread.ButtonClicked
        ' Reacts to m_curCol, the column last recorded by ShowEditor, rather than to the column in
        ' the event arguments. Only column 19 opens the slip detail.
        Select Case m_curCol
            Case 19
                btnMeisai_Click(e.Row)
        End Select
    End Sub

    ''' <summary>
    ''' 明細ボタンをクリックしたときの処理
    ''' </summary>
    ''' <param name="PI_Row">操作行</param>
    ''' <history>
    ''' 2013/02/xx RESV対応
    ''' </history>
    Private Sub btnMeisai_Click(PI_Row As Integer)
        Dim strMSG As String = ""
        Dim rtn As Integer
        Dim prog As Integer
        Dim strJyutyuPath As String = ""
        Dim strPGTitle As String = ""
        Dim strStartPGID As String = ""
        Dim strPath As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Column 6 holds the slip classification code and column 3 the slip number; a blank in
            ' either ends the method quietly. Because this is inside Try, the Finally block still
            ' re-enables the form.
            Dim strDenkuClsCd As String = Trim(spd1_Sheet1.Cells(PI_Row, 6).Text)
            If strDenkuClsCd = "" Then Exit Sub
            Dim pstrDenpyouNo As String = Trim(spd1_Sheet1.Cells(PI_Row, 3).Text)
            If pstrDenpyouNo = "" Then Exit Sub
            ' Each code selects a program ID, a title used in messages and an executable name. An
            ' unknown code sets strMSG, and Exit Sub leads to the Finally block, which shows it.
            Select Case strDenkuClsCd
                Case "4"                                                            '伝票分類コード=4:受注?
                    strStartPGID = C_JYU_PGID '"D06"
                    strPGTitle = "受注"
                    strJyutyuPath = "FkHb_D06.exe"
                Case "5"                                                            '伝票分類コード=5:売上?
                    strStartPGID = C_URI_PGID '"D11"
                    strPGTitle = "売上"
                    strJyutyuPath = "FkHb_D11.exe"
                Case "0"                                                            '伝票分類コード=0:発注?
                    strStartPGID = C_HTU_PGID '"D21"
                    strPGTitle = "発注"
                    strJyutyuPath = "FkHb_D21.exe"
                Case "1"                                                            '伝票分類コード=1:仕入?
                    strStartPGID = C_SIR_PGID '"D31"
                    strPGTitle = "仕入"
                    strJyutyuPath = "FkHb_D31.exe"
                Case Else
                    strMSG = "システムエラーです。想定外の伝票分類コードが設定されています。システム管理者に連絡してください"
                    Exit Sub
            End Select

            ' 権限チェック
            rtn = FK01.FK01_GetKengen(strStartPGID, FK01.gstrInpMan, prog, strMSG)
            ' A failed permission lookup exits without a message of its own here; only text the
            ' lookup put into strMSG is shown.
            If rtn <> C_NORMAL Then Exit Sub

            ' EXE実行パスの取得
            strPath = ""
            ' The executable path is built from the shared executable directory and the file name
            ' chosen above, and is written into strPath.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, strJyutyuPath, strPath)

            '----- 権限が書き込み可能か照会可能かをチェック
            If Not (FK01.FK01_Kengen_CanEdit(prog) Or FK01.FK01_Kengen_CanSyokai(prog)) Then Exit Sub

            '----- 起動用パラメータを設定
            ' コマンドライン引数
            'Prm1　ログインユーザ会社コード
            'Prm2　ログインユーザID
            'Prm3　ログインユーザPC
            'Prm4　ログインユーザPC名
            'Prm5　制御フラグ（1:新規　0:修正）
            'Prm6　メニュー起動フラグ（1:通常モード　0:確定直接起動）
            'Prm7　伝票番号

            Dim strPrm As String
            ' The arguments are separated by spaces: company code, user, terminal, terminal name,
            ' the flag 0, a mode word and the slip number. Any value that contains a space would
            ' shift the later arguments.
            strPrm = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & _
                     FK01.gstrTanmatuName & " " & "0 即時修正 " & pstrDenpyouNo

            ' プログラム起動
            Dim hWnd As IntPtr
            ' A negative result aborts. A result of 15 is reported as the entry screen already
            ' being shown and also aborts, so only one such screen runs from this terminal.
            rtn = FK01.FK01_FncCheckHyojiPG(strStartPGID, hWnd, strMSG)
            If rtn < C_NORMAL Then
                Exit Sub
            End If
            If rtn = 15 Then
                MessageBox.Show(strPGTitle & "入力画面は表示中です。先に" & strPGTitle & "入力画面を閉じてください", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '変数初期化
            Dim errFActiveTaskName As String = ""
            Dim errStartPGID As String = ""
            ' Registers the program ID before launch. A positive result means another terminal
            ' holds the program; its name comes back in errStartPGID and replaces strMSG.
            rtn = FK01.FK01_FncEntry_PGID(strStartPGID, errFActiveTaskName, errStartPGID, strMSG, False)
            If rtn <> C_NORMAL Then
                If rtn > C_NORMAL Then
                    strMSG = "他の端末で 『" & errStartPGID & "』 が起動されているため、" & vbCrLf & _
                             "この端末で 『" & strPGTitle & "入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start returning Nothing is treated as a launch failure, and its message is
            ' put in front of any earlier strMSG text.
            If Process.Start(strPath, strPrm) Is Nothing Then
                strMSG = "プログラムの起動に失敗しました。" & vbCrLf & strMSG
                Exit Sub
            End If

            ' PG起動を待っているタームを追加
            Dim Count As Integer = 0
            ' Polls every 100 ms until the launched program reports a handle. A return of 15
            ' means it is not ready yet. The wait gives up after 51 tries,
            ' about 5.1 seconds of sleep, and then finishes normally. Any other return
            ' leaves with strMSG shown. The UI thread is blocked while it waits.
            While (True)
                Threading.Thread.Sleep(100)
                rtn = ReadPgHandle(strStartPGID, strMSG)
                If rtn = C_NORMAL Then
                    Exit While
                ElseIf rtn = C_ERROR_NOTFOUND Then
                    Count = Count + 1
                    If Count > 50 Then                  ' 明細画面が表示されるまで
                        Exit While                      ' 待ち続けることがないようにする
                    End If
                    Continue While
                Else
                    Exit Sub
                End If
            End While


        Catch ex As Exception
            strMSG = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Shift_JIS byte length rather than the character count, e.g. "Aあ" gives 1 + 2 =
    ''' 3.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    ''' <summary>
    ''' セル一覧カラム幅変更イベント
    ''' </summary>
    Private Sub spdSub_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles ResultSpread.ColumnWidthChanged
        ' A column width change moves the active cell's rectangle, so the floating editor is
        ' realigned to it.
        Call ResizeEditor()
    End Sub

    ''' <summary>
    ''' セル一覧行高さ変更イベント
    ''' </summary>
    Private Sub spdSub_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles ResultSpread.RowHeightChanged
        ' Same realignment as for column width, here after a row height change.
        Call ResizeEditor()
    End Sub

    ''' <summary>
    ''' セル一覧Focusイベント
    ''' </summary>
    Private Sub spdSub_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultSpread.Enter
        ' The flag is True only after spdSub_MouseDown. When focus arrives without a recorded
        ' mouse press, focus is passed straight to the last visible, enabled editor so typing goes
        ' into it.
        If m_SpdMouseDownFlg = False Then
            ' 最終退避エディターがあればフォーカスを移す
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        ' The flag is cleared every time so that one mouse press affects only the next focus
        ' entry.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' セル一覧Cellフォーカスイベント
    ''' </summary>
    Private Sub spdSub_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles ResultSpread.EnterCell
        ' Entering any cell clears the mouse flag and shows the editor that fits that column, if
        ' there is one.
        m_SpdMouseDownFlg = False
        ' エディター表示
        Call ShowEditor(e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' セル一覧キーダウンイベント
    ''' </summary>
    Private Sub spdSub_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultSpread.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' セル一覧Leaveイベント
    ''' </summary>
    Private Sub spdSub_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles ResultSpread.LeaveCell
        m_SpdMouseDownFlg = False
        ' Leaving a cell commits the editor's value through HideEditor before the grid moves to
        ' the new cell.
        Call HideEditor()
    End Sub

    ''' <summary>
    ''' セル一覧Left変更イベント
    ''' </summary>
    Private Sub spdSub_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles ResultSpread.LeftChange
        ' 表示中及び現在のCellがスクロールしている場合
        ' エディターも表示してリサイズを行う
        If m_curEditor IsNot Nothing Then
            ' Only a cell in a scrolling column can move on a horizontal scroll; frozen columns
            ' keep their position, so their editor needs no resize.
            If m_curCol >= ResultSpread.ActiveSheet.FrozenColumnCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdSub_MouseDown(sender As Object, e As MouseEventArgs) Handles ResultSpread.MouseDown
        ' Records a mouse press so that the next spdSub_Enter keeps the grid's own focus handling.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' セル一覧Top変更イベント
    ''' </summary>
    Private Sub spdSub_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles ResultSpread.TopChange
        ' 表示中及び現在のCellがスクロールしている場合
        ' エディターも表示してリサイズを行う
        If m_curEditor IsNot Nothing Then
            ' Same rule as for horizontal scrolling, applied to frozen rows on a vertical scroll.
            If m_curRow >= ResultSpread.ActiveSheet.FrozenRowCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' エディター表示
    ''' 行を選択すると呼ばれる
    ''' </summary>
    ''' <param name="PI_Row">行</param>
    ''' <param name="PI_Col">列</param>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strMSG As String = ""

        Try
            ' Row and column are checked against the active sheet's counts; anything out of range
            ' returns without touching the current editor.
            Dim sv As SheetView = ResultSpread.ActiveSheet

            '----- 異常な行や列を選択している場合 -----
            If PI_Row < 0 Or PI_Row >= sv.RowCount Or _
               PI_Col < 0 Or PI_Col >= sv.ColumnCount Then
                Exit Sub
            End If

            ' 最終選択チェック
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
            End If

            ' The editor reference is cleared before the active cell moves. Any HideEditor run in
            ' between then finds no editor and returns without writing back.
            m_curEditor = Nothing

            sv.SetActiveCell(PI_Row, PI_Col)

            ' セル表示位置調整
            ResultSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' エディター設定
            Call SetEditor()
            ' Columns without an editor, or read-only cells, leave m_curEditor as Nothing; the
            ' Finally block then gives focus to the grid.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            Dim rect As Rectangle

            '----- エディター表示内容設定 -----
            Select Case True
                '（コンボボックス）
                Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox
                    ' Of the combo editors, only one with this exact name is given the cell text
                    ' here. cboItiranHaisoTanto was already positioned by SetEditor.
                    If m_curEditor.Name = "cboItiranTaniNm" Then
                        m_curEditor.Text = sv.Cells(PI_Row, PI_Col).Text
                    End If
                    '（数値）
                Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber
                    ' CDec on the cell value throws if the cell holds something that is not
                    ' numeric; the Catch turns this into a message box.
                    DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(sv.Cells(PI_Row, PI_Col).Value)
                    '（日付）
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    ' Date and time editors are filled through GetCellValue_Date and
                    ' GetCellValue_String rather than from the raw cell text.
                    DirectCast(m_curEditor, Ctl_GcColorDate).Text = GetCellValue_Date(sv, m_curRow, m_curCol)
                    '（時間）@09/07/01追加
                Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                    DirectCast(m_curEditor, Ctl_GcColorDate_NoFormat).Text = GetCellValue_String(sv, m_curRow, m_curCol)
                Case Else
                    m_curEditor.Text = sv.Cells(PI_Row, PI_Col).Text
            End Select

            ' The editor sits 3 pixels inside the cell and is 3 pixels smaller, e.g. a cell at
            ' (100, 40) sized 80×20 gives an editor at (103, 43) sized 77×17.
            rect = SpdComm.GetCellRectangle(ResultSpread, sv, PI_Row, PI_Col)

            '----- エディター表示位置設定 -----
            m_curEditor.Top = rect.Top + 3
            m_curEditor.Left = rect.Left + 3
            m_curEditor.Width = rect.Width - 3
            m_curEditor.Height = rect.Height - 3

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            strMSG = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus is set again here so that after an error it still lands on the editor or on
            ' the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = ResultSpread
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディター位置のリサイズ
    ''' </summary>
    Private Sub ResizeEditor()
        ' Uses the stored current cell, not the grid's active cell, so the editor follows the cell
        ' it was opened for.
        Dim rect As Rectangle = SpdComm.GetCellRectangle(ResultSpread, ResultSpread.ActiveSheet, m_curRow, m_curCol)

        '----- 行列が非表示の場合 -----
        If rect.Left <= 0 Or rect.Top <= 0 Then
            ' A rectangle at or left of, or above, the origin is treated as scrolled out of view;
            ' the editor is committed and hidden.
            Call HideEditor()
            Exit Sub
        End If

        '----- エディター非表示なら -----
        If m_curEditor Is Nothing Then
            ' When the cell is visible again after being scrolled out of view, the editor is
            ' rebuilt from the cell value through ShowEditor.
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' Resizing uses a 2-pixel offset and shrinks by 1, e.g. a cell at (100, 40) sized 80×20
        ' gives (102, 42) sized 79×19, slightly different from ShowEditor's placement.
        m_curEditor.Top = rect.Top + 2
        m_curEditor.Left = rect.Left + 2
        m_curEditor.Width = rect.Width - 1
        m_curEditor.Height = rect.Height - 1
    End Sub

    ''' <summary>
    ''' エディター設定
    ''' </summary>
    Private Sub SetEditor()
        ' 編集可能なセルかチェック
        If Not GetCellState_Editable(ResultSpread.ActiveSheet, m_curRow, m_curCol) Then
            ' Non-editable cells never get an editor, whatever their column.
            m_curEditor = Nothing
            Exit Sub
        End If

        ' カラム毎の設定
        Select Case m_curCol
            ' The column number decides which editor is used; columns 11 to 14 and 16 to 18 have
            ' one.
            Case 11
                m_curEditor = txtItiranHaisoYmd
            Case 12
                m_curEditor = txtItiranHaisoNo
            Case 13
                m_curEditor = txtItiranHaisoJyun
            Case 16
                ' Before the combo is shown, its selection is set from the code in the column to
                ' the left; that column holds the code and column 16 the displayed name.
                FK04_GetComboSelectIndex(cboItiranHaisoTanto, ResultSpread.ActiveSheet.Cells(m_curRow, m_curCol - 1).Text, True, 0, 0)
                m_curEditor = cboItiranHaisoTanto
            Case 14
                m_curEditor = txtItiranTime
            Case 17
                ' The IME mode is set to Hiragana each time before a memo editor is used.
                txtItiranMemo1.ImeMode = Windows.Forms.ImeMode.Hiragana
                m_curEditor = txtItiranMemo1
            Case 18
                txtItiranMemo2.ImeMode = Windows.Forms.ImeMode.Hiragana
                m_curEditor = txtItiranMemo2
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' エディター非表示
    ''' </summary>
    ''' <param name="PI_SpdFocus">非表示後にSpreadにフォーカスを移すか</param>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strMSG As String = ""

        Try
            '----- エディター非表示なら -----
            If m_curEditor Is Nothing Then
                ' Nothing to commit or hide when no editor is active.
                Exit Sub
            End If

            ' The value is written back before hiding, so every path that hides the editor,
            ' including LeaveCell and scrolling out of view, saves the edit.
            Call CellUpdateFromEditor()

            ' Focus leaves the editor before Hide is called, so the hidden control does not keep
            ' focus.
            Me.ActiveControl = ResultSpread
            m_curEditor.Hide()

            If PI_SpdFocus Then
                Me.ActiveControl = ResultSpread
            End If

            ' 編集エディターを終了
            m_curEditor = Nothing

        Catch ex As Exception
            strMSG = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディターセルvalue更新処理
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim strMSG As String = ""
        Dim blnModFlg As Boolean = False

        Try
            '----- エディター非表示なら -----
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'SPDを確定させる為に
            Me.ActiveControl = txtItiranDummy
            ' Moving focus to txtItiranDummy and back makes the editor finish any pending input
            ' before its Text is read below.
            Me.ActiveControl = m_curEditor
            ' フォーカス移動時または再表示時
            ' Editor内容をSpreadへ反映
            With ResultSpread.ActiveSheet
                Select Case True
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox
                        Dim cbo As GrapeCity.Win.Editors.GcComboBox = DirectCast(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                        ' The combo counts as changed only when its selected item's Tag differs
                        ' from the stored code. The name then goes to this column and the Tag to
                        ' the column on its left.
                        If (.Cells(m_curRow, m_curCol - 1).Text.Trim <> CStr(cbo.SelectedItem.Tag).Trim) Then
                            blnModFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_curCol - 1).Text = CStr(cbo.SelectedItem.Tag).Trim
                        End If
                    Case TypeOf m_curEditor Is Ctl_GcColorDate
                        Dim ctl As Ctl_GcColorDate = DirectCast(m_curEditor, Ctl_GcColorDate)
                        If (Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text)) Then
                            blnModFlg = True
                            ' A changed date is written through Com06_DayFmt; an unchanged one is
                            ' reformatted in place, so the cell always ends up in that date
                            ' format.
                            .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                        Else
                            .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(.Cells(m_curRow, m_curCol).Text)
                        End If
                        '（時間）
                    Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                        ' Time edits always flag the row as modified, even when the value is the
                        ' same.
                        blnModFlg = True
                        ' An entry of only ":" stands for an empty time and clears the cell.
                        If Trim(txtItiranTime.Text) = ":" Then
                            .Cells(m_curRow, m_curCol).Text = ""
                        Else
                            .Cells(m_curRow, m_curCol).Text = txtItiranTime.Text
                        End If

                    Case Else
                        If (Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text)) Then
                            blnModFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                End Select

                ' A modified row gets "1" in column 0 and the change color on its row header, and
                ' the F5 action is enabled.
                If blnModFlg = True Then
                    .Cells(m_curRow, 0).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                End If

            End With

        Catch ex As Exception
            strMSG = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ItiranEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboItiranHaisoTanto.KeyDown, txtItiranTime.KeyDown, txtItiranMemo1.KeyDown, txtItiranMemo2.KeyDown, txtItiranHaisoNo.KeyDown, txtItiranHaisoJyun.KeyDown, txtItiranHaisoYmd.KeyDown
        ' Key presses in every grid editor go to the same handler as key presses in the grid
        ' itself, so navigation keys behave alike in both.
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub txtItiranTime_KeyDownArrow(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranTime.KeyDownArrow
        ' The time editor's arrow-key event uses that same shared handler.
        Call FncItiranKeyDown(sender, e)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Only controls whose names start with the two grid-editor prefixes get special Tab
        ' handling; all others use the base behavior.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
            Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' Tab from a grid editor moves focus to the control after ResultSpread in tab
                ' order, wrapping if needed, so the hidden grid editors are skipped.
                Me.SelectNextControl(ResultSpread, True, True, True, True)
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
        ' Returning True marks Tab as handled, so the base class does not move focus a second
        ' time.
        Return True
    End Function

End Class
