Imports VB = Microsoft.VisualBasic

Partial Public Class BarcodePrintForm
    Inherits BaseForm

#Region "定数"

#End Region

#Region "変数"


#End Region

#Region "一覧表示"

    ''' <summary>一覧表示（商品）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Hin() As Integer

        Dim strErrMsg As String = ""


        ' Every early exit, including a cancel, leaves this -255 return value, so callers can
        ' treat any nonzero result as not shown.
        ShowData_Hin = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "商品ｺｰﾄﾞ" : .Columns(0).Width = 120
                .Columns(1).Label = "品名" : .Columns(1).Width = 280
                .Columns(2).Label = AppSession.gstrKIKAKU_TITLE : .Columns(2).Width = 280
                .Columns(3).Label = "初回登録日時" : .Columns(3).Width = 150

                ' The columns are made visible again because ShowData_Nini hides every column
                ' after the first, and all four lists share this sheet.
                .Columns(1, .ColumnCount - 1).Visible = True

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, 0).Text = dr("HIN_CD").ToString().Trim()
                    .Cells(i, 1).Text = dr("HIN_NM").ToString().Trim()
                    .Cells(i, 2).Text = dr("HIN_NM2").ToString().Trim()
                    ' With the invariant format info, the slashes and colons stay literal whatever
                    ' the user's culture is. The text is always 19 characters, such as 2000/01/02
                    ' 03:04:05.
                    .Cells(i, 3).Text = CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    ' DoEvents lets the progress form repaint and register a Cancel click. On
                    ' cancel, the rows filled so far stay in the grid, but the mode is not
                    ' switched and the function returns -255.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            ' The mode is switched only after the grid is filled, because the Hyoji branch enables
            ' F10 based on the final RowCount.
            SubChangeMode(MyMode.Hyoji)

            ShowData_Hin = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method, not
            ' the frame that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>一覧表示（得意先）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Toksk() As Integer

        Dim strErrMsg As String = ""


        ShowData_Toksk = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "得意先ｺｰﾄﾞ" : .Columns(0).Width = 120
                .Columns(1).Label = "得意先名１" : .Columns(1).Width = 280
                .Columns(2).Label = "得意先名２" : .Columns(2).Width = 280
                .Columns(3).Label = "初回登録日時" : .Columns(3).Width = 150

                .Columns(1, .ColumnCount - 1).Visible = True

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, 0).Text = dr("TOKSK_CD").ToString().Trim()
                    .Cells(i, 1).Text = dr("TOKSK_NM1").ToString().Trim()
                    .Cells(i, 2).Text = dr("TOKSK_NM2").ToString().Trim()
                    .Cells(i, 3).Text = CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Toksk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>一覧表示（仕入先）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Sirsk() As Integer

        Dim strErrMsg As String = ""


        ShowData_Sirsk = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "仕入先ｺｰﾄﾞ" : .Columns(0).Width = 120
                .Columns(1).Label = "仕入先名１" : .Columns(1).Width = 280
                .Columns(2).Label = "仕入先名２" : .Columns(2).Width = 280
                .Columns(3).Label = "初回登録日時" : .Columns(3).Width = 150

                .Columns(1, .ColumnCount - 1).Visible = True

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, 0).Text = dr("SIRSK_CD").ToString().Trim()
                    .Cells(i, 1).Text = dr("SIRSK_NM1").ToString().Trim()
                    .Cells(i, 2).Text = dr("SIRSK_NM2").ToString().Trim()
                    .Cells(i, 3).Text = CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Sirsk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>一覧表示（任意）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Nini() As Integer

        Dim strErrMsg As String = ""


        ShowData_Nini = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "ｺｰﾄﾞ" : .Columns(0).Width = 120

                ' Only the code column applies to free codes. The other columns stay hidden until
                ' another list re-shows them.
                .Columns(1, .ColumnCount - 1).Visible = False

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, 0).Text = dr("CD").ToString().Trim()

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Nini = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

    '------------------------------------------------------------------------------------------
    'モード制御
    '------------------------------------------------------------------------------------------

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                ' A parameter error hides the search panel and disables every function key, so the
                ' screen cannot be used.
                Case MyMode.InitErr : 'パラメータエラー

                    '検索パネル
                    pnl1.Visible = False

                    '操作ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init : '初期状態

                    '検索パネル
                    pnl1.Visible = True

                    '操作ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '一覧パネル
                    Panel2.Visible = False
                    Me.ActiveControl = radTaisyo_Hin

                Case MyMode.Hyoji : '一覧表示

                    '一覧パネル
                    Panel2.Visible = True

                    '操作ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' F10 (print) is enabled only when the list has at least one row.
                    If spdBody_Sheet1.RowCount > 0 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else '例外

                    strErrMsg = "入力パラメータが不正です。" + vbCrLf + _
                                    "PI_Mode = " + CStr(PI_Mode) + "  " + _
                                    "SubChangeModeプロシージャ"

            End Select

            ' m_mode is assigned after the Select, so it takes PI_Mode even when the value falls
            ' to Case Else.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' These empty overrides make F5, F6, F8, F9 and F11 do nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()
        '------------------------------------------------------------------------------------------
        '処理No.2020 【E】印刷画面のF10(印 刷)
        '------------------------------------------------------------------------------------------

        Dim strErrMsg As String = ""      'エラーメッセージ
        Dim strPrinterNm As String = ""


        Try

            'チェック処理

            Dim jc1 As FarPoint.Win.Spread.Model.CellRange() = spdBody_Sheet1.GetSelections()

            ' Printing works only on the grid selection, not on all listed rows. An Exit Sub here
            ' still runs the Finally, which shows the message.
            If jc1.Length = 0 Then
                strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If



            'レポート呼び出し
            If chkPreview.Checked = True Then
                ' The preview object keeps its own dialog. Only the direct report has
                ' DisplayDialog turned off, so it prints without asking.
                _reportWriter = Pao.Reports.ReportCreator.GetPreview()
            Else
                _reportWriter = Pao.Reports.ReportCreator.GetReport()
                '印刷ダイアログを表示しない旨を伝える
                _reportWriter.DisplayDialog = False
            End If


            'レポートフォーマットはラジオ選択で分ける
            Select Case True
                ' Select Case True takes the first branch whose checkbox is set. Any state other
                ' than radYousi_Bar uses the second layout.
                Case radYousi_Bar.Checked : m_LeyoutFileNm = C_REP_FMT_FILENM
                Case Else : m_LeyoutFileNm = C_REP_FMT_FILENM2
            End Select


            'レポートデザインファイル存在チェック
            If IniFile.Com05_CheckFileExist(AppSession.gstrRepDirNm & m_LeyoutFileNm, False) <> 0 Then   'パラメータチェック
                ' The layout constants start with a backslash, so gstrRepDirNm is joined without
                ' adding a separator.
                strErrMsg = "デザインファイルがありません" & vbCrLf & _
                "(" & AppSession.gstrRepDirNm & m_LeyoutFileNm & ")"
                Exit Sub
            End If


            'プリンタ図定
            strPrinterNm = cboPrinter.SelectedItem.Text
            ' This changes the default printer, not just this job's printer. The Finally restores
            ' gstrDefaultPrinterNm on every exit path, including the checks above that run before
            ' this line.
            AppSession.FK01_SetDefaultPrinter(strPrinterNm)

            '選択行を印刷用データ格納テーブルに格納
            m_dtPrintOn = m_dtMastar.Clone()

            ' Clone copies only the schema. Each selected range adds rows Row through Row +
            ' RowCount - 1. Grid row i was filled from m_dtMastar row i, so the grid index is used
            ' directly as the table index.
            For i As Integer = 0 To jc1.Length - 1
                For j As Integer = 0 To jc1(i).RowCount - 1
                    Dim Index As Integer = jc1(i).Row + j
                    m_dtPrintOn.ImportRow(m_dtMastar.Rows(Index))
                Next j
            Next i


            'マウスポインタを砂時計にする
            Me.Enabled = False
            ' The form is disabled during output and re-enabled in the Finally, so an exception
            ' cannot leave it locked.
            Me.Cursor = Cursors.WaitCursor


            '出力処理
            If radTaisyo_Hin.Checked = True Then
                ' The search conditions are logged when printing, using the current contents of
                ' the input boxes.
                AppSession.FK01_WriteOpeLog("検索", "対象:商品, " & _
                "商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text & ", " & _
                "仕入先コード: " & txtSirskCd.Text & ", " & _
                "登録日: " & txtTrkYmdFr.Text & " ～ " & txtTrkYmdTo.Text)

            ElseIf radTaisyo_Toksk.Checked = True Then
                AppSession.FK01_WriteOpeLog("検索", "対象:得意先, " & _
                "得意先コード: " & txtTok_TokskCdFr.Text & " ～ " & txtTok_TokskCdTo.Text & ", " & _
                "得意先分類: " & txtTok_TokskBnrCd.Text & ", " & _
                "登録日: " & txtTok_TrkYmdFr.Text & " ～ " & txtTok_TrkYmdTo.Text)

            ElseIf radTaisyo_Sirsk.Checked = True Then
                AppSession.FK01_WriteOpeLog("検索", "対象:仕入先, " & _
                "仕入先コード: " & txtSir_SirskCdFr.Text & " ～ " & txtSir_SirskCdTo.Text & ", " & _
                "仕入先分類: " & txtSir_SirskBnrCd.Text & ", " & _
                "登録日: " & txtSir_TrkYmdFr.Text & " ～ " & txtSir_TrkYmdTo.Text)

            ElseIf radTaisyo_Nini.Checked = True Then
                If radNini_Houhou_File.Checked = True Then
                    AppSession.FK01_WriteOpeLog("検索", "対象:任意, 方法:ファイルから読み込み")
                Else
                    AppSession.FK01_WriteOpeLog("検索", "対象:任意, 方法:指定, " & "コード指定: " & _
                                     If(radNini_Renban.Checked = True _
                                             , "連番," & txtNini_RenbanCdFr.Text & " ～ " & txtNini_RenbanCdTo.Text _
                                             , "指定文字"))
                End If
            End If

            '帳票出力処理
            If PrintData(strErrMsg) < 0 Then
                ' A negative result from PrintData skips Output, but the Finally still restores
                ' the printer and the form.
                Exit Sub
            End If


            ' The chosen printer is also passed explicitly to Output, so the job goes to that
            ' printer.
            Dim pageSettings As New System.Drawing.Printing.PageSettings()
            pageSettings.PrinterSettings.PrinterName = strPrinterNm
            _reportWriter.Output(pageSettings.PrinterSettings)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            AppSession.FK01_SetDefaultPrinter(AppSession.gstrDefaultPrinterNm)

            ' Errors while closing the progress form are swallowed, so the form is still
            ' re-enabled and the message still appears.
            Try
                If m_frmSyori IsNot Nothing Then
                    ' This form is brought to the front before the progress form closes.
                    AppSession.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

End Class
