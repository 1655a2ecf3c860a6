Imports FarPoint.Win.Spread

Partial Public Class BarcodePrintForm
    Inherits BaseForm

    'フォーム固有列挙
    Private Enum enmCol_Hin
        HinCd
        HinNm
        HinNm2
        TrkYmd
        ListEnd
    End Enum
    Private Enum enmCol_Toksk
        TokskCd
        TokskNm
        TokskNm2
        TrkYmd
        ListEnd
    End Enum
    Private Enum enmCol_Sirsk
        SirskCd
        SirskNm
        SirskNm2
        TrkYmd
        ListEnd
    End Enum
    Private Enum enmCol_Nini
        Cd
        ListEnd
    End Enum

    ''' <summary>
    ''' Number of label columns per page for each stock; PrintData multiplies this by the rows value
    ''' to get labels per page.
    ''' </summary>
    Private Enum enmPrintColSu
        bar = 4
        qr = 3
        ListEnd = 4
    End Enum
    ''' <summary>
    ''' Number of label rows per column for each stock. The start-row combo is filled from these
    ''' values.
    ''' </summary>
    Private Enum enmPrintRowSu
        bar = 11
        qr = 7
        ListEnd = 8
    End Enum

    Private Enum MyMode As Integer
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Prints the rows in m_dtPrintOn onto the chosen label stock, starting at the chosen row and
    ''' column. Returns 0 on success and -255 on error or cancel, with the message in PO_ErrMsg.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim bln_Y_Rireki As Boolean = True

        PrintData = -255

        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------------------
            '   Uniform Report オブジェクト初期化
            '-------------------------------------------------------------------------------
            MDL_LG81_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' The progress bar's maximum is the number of rows to print; CountUp advances it once
            ' per row.
            MDL_LG81_Main.m_frmSyori.SetBarValue(MDL_LG81_Main.m_dtPrintOn.Rows.Count)
            _reportWriter.LoadDefFile(gstrRepDirNm & m_LeyoutFileNm)

            '余白指定
            With _reportWriter
                ' A zero margin leaves the margin from the layout file in place.
                If txtYohaku_Top.Value <> 0 Then .MarginTop = txtYohaku_Top.Value
                If txtYohaku_Left.Value <> 0 Then .MarginLeft = txtYohaku_Left.Value
                .PageStart()
                ' Every new page starts from blank fields, so labels from the previous page are
                ' not printed again.
                ClearLayoutText()

                Dim int1ページ行数 As Integer
                Dim int1ページ列数 As Integer
                If bln_Y_Rireki = radYousi_Bar.Checked Then
                    '縦履歴
                    int1ページ行数 = enmPrintRowSu.bar
                    int1ページ列数 = enmPrintColSu.bar
                Else
                    '横履歴
                    int1ページ行数 = enmPrintRowSu.qr
                    int1ページ列数 = enmPrintColSu.qr
                End If

                Dim dtRow As DataRow
                Dim iPrintRow As Integer = 0
                'タイトル行指定
                iPrintRow = iPrintRow + (cboCol.SelectedIndex * int1ページ行数)
                iPrintRow = iPrintRow + (cboRow.SelectedIndex + 0)
                For rowno As Integer = 0 To MDL_LG81_Main.m_dtPrintOn.Rows.Count - 1
                    dtRow = MDL_LG81_Main.m_dtPrintOn.Rows(rowno)
                    iPrintRow = iPrintRow + 1

                    ' One page holds rows times columns labels: 44 on bar stock, 21 on QR stock.
                    ' The start offset is at most one less than that, so a single subtraction
                    ' always brings the position back to 1.
                    If iPrintRow > (int1ページ行数 * int1ページ列数) Then
                        '１ページの最大行数を超えたとき
                        .PageEnd()
                        .PageStart()
                        ClearLayoutText()
                        iPrintRow = iPrintRow - (int1ページ行数 * int1ページ列数)
                    End If

                    Dim strKeyCd As String
                    Dim strNm1 As String
                    Dim strNm2 As String
                    ' Which columns are read depends on the master table's name. Any other table,
                    ' including free codes, reads only CD, and the empty name columns make the
                    ' name writes below skip.
                    If MDL_LG81_Main.m_dtMastar.TableName = "Hin" Then
                        strKeyCd = "HIN_CD"      'クエリー名から列名
                        strNm1 = "HIN_NM"      'クエリー名から列名
                        strNm2 = "HIN_NM2"      'クエリー名から列名
                    ElseIf MDL_LG81_Main.m_dtMastar.TableName = "Toksk" Then
                        strKeyCd = "TOKSK_CD"      'クエリー名から列名
                        strNm1 = "TOKSK_NM1"      'クエリー名から列名
                        strNm2 = "TOKSK_NM2"      'クエリー名から列名
                    ElseIf MDL_LG81_Main.m_dtMastar.TableName = "Sirsk" Then
                        strKeyCd = "SIRSK_CD"      'クエリー名から列名
                        strNm1 = "SIRSK_NM1"      'クエリー名から列名
                        strNm2 = "SIRSK_NM2"      'クエリー名から列名
                    Else
                        strKeyCd = "CD"
                        strNm1 = ""
                        strNm2 = ""
                    End If
                    If bln_Y_Rireki = radYousi_Bar.Checked Then
                        Select Case iPrintRow
                            ' The column is chosen from the position, and the last argument is the
                            ' row within that column. Example: position 14 on bar stock is column
                            ' 2, row 14 - 11 = 3.
                            Case Is <= int1ページ行数
                                .Write("Barcode1", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 0))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-1", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-1", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                End If
                            Case Is <= int1ページ行数 * 2
                                .Write("Barcode2", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 1))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-2", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-2", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                End If
                            Case Is <= int1ページ行数 * 3
                                .Write("Barcode3", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 2))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-3", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-3", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                End If
                            Case Else
                                .Write("Barcode4", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 3))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-4", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 3))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-4", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 3))
                                    End If
                                End If
                        End Select
                    Else
                        ' QR stock has only three columns, so Case Else is the third column. The
                        ' code is also written as text in the cd-n fields beside each symbol.
                        Select Case iPrintRow
                            Case Is <= int1ページ行数
                                .Write("Barcode1", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 0))
                                .Write("cd-1", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 0))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-1", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-1", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                End If
                            Case Is <= int1ページ行数 * 2
                                .Write("Barcode2", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 1))
                                .Write("cd-2", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 1))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-2", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-2", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                End If
                            Case Else
                                .Write("Barcode3", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 2))
                                .Write("cd-3", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 2))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-3", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-3", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                End If
                        End Select
                    End If

                    If MDL_LG81_Main.m_frmSyori IsNot Nothing Then
                        MDL_LG81_Main.m_frmSyori.CountUp()
                        ' Lets the progress form process the cancel click while this loop holds
                        ' the UI thread.
                        Application.DoEvents()
                        '処理を中止するボタンがクリックされた
                        If MDL_LG81_Main.m_frmSyori.CancelClicked = True Then
                            'ユーザーキャンセル
                            PO_ErrMsg = "処理を中止しました。"
                            ' Cancelling returns with the initial -255 and the cancel message. The
                            ' Finally block still ends the page and report.
                            Exit Function
                        End If
                    End If
                Next


                .PageEnd()
            End With
            If MDL_LG81_Main.m_frmSyori IsNot Nothing Then
                'スレッドが終了する直前に前面表示を停止する
                FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

                MDL_LG81_Main.m_frmSyori.Close()
                MDL_LG81_Main.m_frmSyori = Nothing

            End If
            PrintData = 0
            Exit Function

        Catch ex As Exception
            ' The message is the exception text plus the reflected type and method name taken from
            ' the current stack frame.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Errors while ending the page or report are ignored, so the result code and message
            ' set above are kept.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

    End Function
    '=====================================================================================
    '   機能：  印刷データを出力する
    '   引数：  PO_ErrMsg    (O)   エラーメッセージ
    '           
    '   戻値：  0/-255
    '=====================================================================================
    '=====================================================================================
    '   機能：  レイアウトの部品に初期データを書き込む
    '   引数：  
    '             
    '   戻値：  
    '=====================================================================================
    Protected Sub ClearLayoutText()

        With _reportWriter
            .Write("Barcode1", "", 1)
            .Write("Barcode2", "", 1)
            .Write("Barcode3", "", 1)
            .Write("nm1-1", "", 1)
            .Write("nm2-1", "", 1)
            .Write("nm1-2", "", 1)
            .Write("nm2-2", "", 1)
            .Write("nm1-3", "", 1)
            .Write("nm2-3", "", 1)
            ' Only bar stock has a fourth column; QR stock has the cd-n text fields instead. The
            ' fields cleared here must match the layout PrintData fills.
            If radYousi_Bar.Checked = True Then
                .Write("Barcode4", "", 1)
                .Write("nm1-4", "", 1)
                .Write("nm2-4", "", 1)
            Else
                .Write("cd-1", "", 1)
                .Write("cd-2", "", 1)
                .Write("cd-3", "", 1)
            End If
        End With
    End Sub
    '=====================================================================================
    '   機能：  ＩＮＩファイルの読み込み処理
    '   引数：  なし
    '   戻値：  なし
    '=====================================================================================
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""

        ReadIni = -255
        Try

            ReadIni = 0
            Exit Function

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '=====================================================================================
    '   機能：  ＩＮＩファイルへの書込処理
    '   引数：  なし
    '   戻値：  なし
    '=====================================================================================
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""

        WriteIni = -255
        Try
            '前回使用したプリンター名の書込み
            Call Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            WriteIni = 0
            Exit Function

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    'クリックで全行を選択
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click

        Dim intColumn As Integer
        Select Case True
            Case radTaisyo_Hin.Checked
                intColumn = enmCol_Hin.ListEnd
            Case radTaisyo_Toksk.Checked
                intColumn = enmCol_Toksk.ListEnd
            Case radTaisyo_Sirsk.Checked
                intColumn = enmCol_Sirsk.ListEnd
            Case radTaisyo_Nini.Checked
                intColumn = enmCol_Nini.ListEnd
        End Select
        ' Selects from row 0, column 0 across all rows and ListEnd columns. If no target radio is
        ' checked, intColumn stays 0.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, intColumn)
        ' Refreshes the selected-row count label right away.
        spdBody_SelectionChanged(Nothing, Nothing)

    End Sub

    'クリックで全行の選択を解除
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        Dim intColumn As Integer
        Select Case True
            Case radTaisyo_Hin.Checked
                intColumn = enmCol_Hin.ListEnd
            Case radTaisyo_Toksk.Checked
                intColumn = enmCol_Toksk.ListEnd
            Case radTaisyo_Sirsk.Checked
                intColumn = enmCol_Sirsk.ListEnd
            Case radTaisyo_Nini.Checked
                intColumn = enmCol_Nini.ListEnd
        End Select
        ' Removes the selection over all rows, starting at column 0.
        spdBody.ActiveSheet.RemoveSelection(0, 0, spdBody_Sheet1.Rows.Count, intColumn - 1)
        spdBody_SelectionChanged(Nothing, Nothing)
    End Sub
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtTrkYmdFr.Validated
        Dim votxtCtl As Ctl_GcColorDate
        Dim votxtBaseCtl As Ctl_GcColorDate
        votxtBaseCtl = txtTrkYmdFr
        votxtCtl = txtTrkYmdTo
        ' Compared as text. An empty To is left alone so an open-ended date range stays open.
        If votxtCtl.Text.Trim <> "" AndAlso votxtCtl.Text < Trim(votxtBaseCtl.Text) Then
            votxtCtl.Text = votxtBaseCtl.Text
        End If
    End Sub
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        ' Compared as text, not as numbers. An empty To counts as less than any entered From, so
        ' it is filled too. Example: From "A010" with an empty To sets To to "A010" and copies the
        ' name label.
        If Trim(txtHinCdTo.Text) < (Trim(txtHinCdFr.Text)) Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = ProductRemarkLabel.Text
        End If
    End Sub
    Private Sub txtSir_SirskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSir_SirskCdFr.Validated
        If Trim(txtSir_SirskCdTo.Text) < (Trim(txtSir_SirskCdFr.Text)) Then
            txtSir_SirskCdTo.Text = txtSir_SirskCdFr.Text
            lblSir_SirskRmTo.Text = lblSir_SirskRmFr.Text
        End If
    End Sub
    Private Sub txtTok_TokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtTok_TokskCdFr.Validated
        If Trim(txtTok_TokskCdTo.Text) < (Trim(txtTok_TokskCdFr.Text)) Then
            txtTok_TokskCdTo.Text = txtTok_TokskCdFr.Text
            lblTok_TokskRmTo.Text = lblTok_TokskRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the sequential free-code range; there is no name label to copy here.
    ''' </summary>
    Private Sub txtNini_CdFr_Validated(sender As Object, e As EventArgs) Handles txtNini_RenbanCdFr.Validated
        If Trim(txtNini_RenbanCdTo.Text) < (Trim(txtNini_RenbanCdFr.Text)) Then
            txtNini_RenbanCdTo.Text = txtNini_RenbanCdFr.Text
        End If
    End Sub

    Private Sub radTaisyo_Hin_CheckedChanged(sender As Object, e As EventArgs) Handles radTaisyo_Hin.CheckedChanged, radTaisyo_Toksk.CheckedChanged, radTaisyo_Sirsk.CheckedChanged
        Select Case True
            Case radTaisyo_Hin.Checked
                grpSirsk.Visible = False
                grpToksk.Visible = False
                grpNini.Visible = False
                ' The top panel's height is the target panel, plus the selected group's stored
                ' height, plus the search panel, so only the visible group takes up space.
                Panel1.Height = pnlTaisyo.Height + m_pnlHin_Height + pnlKensaku.Height
                grpHin.Dock = DockStyle.Fill
                grpHin.Visible = True
                chkPrintMeisyo.Visible = True
            Case radTaisyo_Toksk.Checked
                grpHin.Visible = False
                grpSirsk.Visible = False
                grpNini.Visible = False
                Panel1.Height = pnlTaisyo.Height + m_pnlToksk_Height + pnlKensaku.Height
                grpToksk.Dock = DockStyle.Fill
                grpToksk.Visible = True
                chkPrintMeisyo.Visible = True
            Case radTaisyo_Sirsk.Checked
                grpHin.Visible = False
                grpToksk.Visible = False
                grpNini.Visible = False
                Panel1.Height = pnlTaisyo.Height + m_pnlSirsk_Height + pnlKensaku.Height
                grpSirsk.Dock = DockStyle.Fill
                grpSirsk.Visible = True
                chkPrintMeisyo.Visible = True
            Case radTaisyo_Nini.Checked
                grpHin.Visible = False
                grpToksk.Visible = False
                grpSirsk.Visible = False
                Panel1.Height = pnlTaisyo.Height + m_pnlNini_Height + pnlKensaku.Height
                grpNini.Dock = DockStyle.Fill
                grpNini.Visible = True
                ' Free codes have no names to print (PrintData writes none for them), so the name
                ' option is hidden.
                chkPrintMeisyo.Visible = False


                '荷位置の場合は、さらに指定方法ラジオボタンのCheckstateChangeもコール(「連番のみ」のため)
                radNini_Houhou_Sitei_CheckedChanged(Nothing, Nothing)


        End Select
    End Sub


    ''' <summary>
    ''' Sums RowCount over every selection range as it is; the count is formatted with thousands
    ''' separators, e.g. 1234 becomes "1,234".
    ''' </summary>
    Private Sub spdBody_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles spdBody.SelectionChanged
        Dim strMsg As String = ""
        Dim cnt As Integer = 0

        Try
            Dim sel() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections

            If sel.Length = 0 Then
                lblDataCnt.Text = "0行を選択中"
                Exit Sub
            End If
            For idx As Integer = 0 To sel.Length - 1
                cnt = cnt + sel(idx).RowCount
            Next

            lblDataCnt.Text = cnt.ToString("#,##0") & "行を選択中"
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The combos list 1..4 columns and 1..11 rows for bar stock, or 1..3 and 1..7 for QR.
    ''' PrintData uses their zero-based indexes as the start offset, so the lists must match the
    ''' stock.
    ''' </summary>
    Private Sub radYousi_Bar_CheckedChanged(sender As Object, e As EventArgs) Handles radYousi_Bar.CheckedChanged
        Select Case True
            Case radYousi_Bar.Checked
                cboCol.Items.Clear()
                For intCol As Integer = 1 To enmPrintColSu.bar
                    cboCol.AddList(intCol, intCol)
                Next
                cboRow.Items.Clear()
                For intRow As Integer = 1 To enmPrintRowSu.bar
                    cboRow.AddList(intRow, intRow)
                Next
                ' Resets to the first row and column because the old index may not exist in the
                ' new list.
                cboCol.SelectedIndex = 0
                cboRow.SelectedIndex = 0
            Case Else
                cboCol.Items.Clear()
                For intCol As Integer = 1 To enmPrintColSu.qr
                    cboCol.AddList(intCol, intCol)
                Next
                cboRow.Items.Clear()
                For intRow As Integer = 1 To enmPrintRowSu.qr
                    cboRow.AddList(intRow, intRow)
                Next
                cboCol.SelectedIndex = 0
                cboRow.SelectedIndex = 0

        End Select
    End Sub


    ''' <summary>
    ''' Enables either the direct-entry panel or the file path and browse button, never both.
    ''' Disabled radios get the locked background color.
    ''' </summary>
    Private Sub radNini_Houhou_Sitei_CheckedChanged(sender As Object, e As EventArgs) Handles radNini_Houhou_Sitei.CheckedChanged

        Select Case True
            Case radNini_Houhou_Sitei.Checked
                pnlNini_Sitei.Enabled = True
                radNini_Renban.BackColor = Color.Transparent
                radNini_NotRenban.BackColor = Color.Transparent

                txtNini_FilePath.Enabled = False
                btnNini_Sansyo.Enabled = False

            Case radNini_Houhou_File.Checked
                pnlNini_Sitei.Enabled = False
                radNini_Renban.BackColor = ControlDefaults.lockedBackColor
                radNini_NotRenban.BackColor = ControlDefaults.lockedBackColor

                txtNini_FilePath.Enabled = True
                btnNini_Sansyo.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Sequential mode clears and disables the individual code boxes; the other mode clears and
    ''' disables the From/To range. Text from the inactive mode is never left behind.
    ''' </summary>
    Private Sub radNini_Renban_CheckedChanged(sender As Object, e As EventArgs) Handles radNini_Renban.CheckedChanged
        Select Case True
            Case radNini_Renban.Checked
                txtNini_RenbanCdFr.Enabled = True
                txtNini_RenbanCdTo.Enabled = True
                For idx As Integer = 0 To m_CdSitei_Nini.Count - 1
                    m_CdSitei_Nini(idx).Text = ""
                    m_CdSitei_Nini(idx).Enabled = False
                Next
            Case radNini_NotRenban.Checked
                txtNini_RenbanCdFr.Enabled = False
                txtNini_RenbanCdFr.Text = ""
                txtNini_RenbanCdTo.Enabled = False
                txtNini_RenbanCdTo.Text = ""


                For idx As Integer = 0 To m_CdSitei_Nini.Count - 1
                    m_CdSitei_Nini(idx).Enabled = True
                Next

        End Select
    End Sub

    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnNini_Sansyo.Click
        Dim strMsg As String = ""

        Try
            ' OpenFileDialogクラスのインスタンスを作成
            Dim ofd As New OpenFileDialog()

            ' 初期ファイル名と初期フォルダを指定する
            If Trim(txtNini_FilePath.Text) <> "" Then
                Try
                    ' GetName and GetParentPath can throw on a malformed path; the Catch then
                    ' falls back to the desktop with no file name.
                    ofd.FileName = FileIO.FileSystem.GetName(Trim(txtNini_FilePath.Text))
                    ofd.InitialDirectory = FileIO.FileSystem.GetParentPath(Trim(txtNini_FilePath.Text))
                Catch ex As Exception
                    ' ファイル名の初期値(OpenFileDialogのインスタンスを介す)
                    ofd.FileName = ""

                    ' InitialDirectoryプロパティにデスクトップフォルダを指定
                    ofd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
                End Try
            Else
                ' ファイル名の初期値(OpenFileDialogのインスタンスを介す)
                ofd.FileName = ""

                ' InitialDirectoryプロパティにデスクトップフォルダを指定
                ofd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            End If
            ' [ファイルの種類]に表示される選択肢を指定する
            ofd.Filter = _
                 "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"

            ' [ファイルの種類]ではじめに選択されるものを指定する
            ' 1番目の「テキストファイル」が選択されているようにする
            ofd.FilterIndex = 1

            ' タイトルを設定する
            ofd.Title = "インポートするファイルを指定してください"

            ' ダイアログを表示する
            If ofd.ShowDialog() = DialogResult.OK Then
                txtNini_FilePath.Text = ofd.FileName
                txtNini_FilePath.Focus()
            End If

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
