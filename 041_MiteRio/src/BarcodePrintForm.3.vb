Imports GrapeCity.Win.Editors
Partial Public Class BarcodePrintForm
    Inherits BaseForm

    ''' <summary>
    ''' Runs one search: validate, read, show, then select every row. Each early Exit Sub still
    ''' passes through the Finally, which closes the progress form and re-enables the screen.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""

        Try
            '画面の利用者操作を制限
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Panel2.Visible = False

            '入力チェック
            Dim intError As Integer = FncErrCheck()
            ' FncErrCheck has already shown its warning and focused the bad box, so this only
            ' stops here.
            If intError < 0 Then
                Exit Sub
            End If

            spdBody.Visible = False

            'ファンクションキー設定
            Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)

            '集計処理中メッセージを表示
            If m_frmSyori Is Nothing Then
                ' The progress form is created only if none is open. Its two labels match the read
                ' stage and the display stage.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' Select Case True runs only the branch for the first checked target radio, so exactly
            ' one read runs.
            Select Case True
                Case radTaisyo_Hin.Checked
                    FK01_WriteOpeLog("検索", "対象:商品, 商品コード: " + txtHinCdFr.Text + " ～ " + txtHinCdTo.Text + ", 仕入先コード: " + txtSirskCd.Text + ", 登録日: " + txtTrkYmdFr.Text + " ～ " + txtTrkYmdTo.Text)
                    intError = ReadData_Hin()
                Case radTaisyo_Toksk.Checked
                    FK01_WriteOpeLog("検索", "対象:得意先, 得意先コード: " + txtTok_TokskCdFr.Text + " ～ " + txtTok_TokskCdTo.Text + ", 得意先分類: " + txtTok_TokskBnrCd.Text + ", 登録日: " + txtTok_TrkYmdFr.Text + " ～ " + txtTok_TrkYmdTo.Text)
                    intError = ReadData_Toksk()
                Case radTaisyo_Sirsk.Checked
                    FK01_WriteOpeLog("検索", "対象:仕入先, 仕入先コード: " + txtSir_SirskCdFr.Text + " ～ " + txtSir_SirskCdTo.Text + ", 仕入先分類: " + txtSir_SirskBnrCd.Text + ", 登録日: " + txtSir_TrkYmdFr.Text + " ～ " + txtSir_TrkYmdTo.Text)
                    intError = ReadData_Sirsk()
                Case radTaisyo_Nini.Checked
                    If radNini_Houhou_File.Checked Then
                        FK01_WriteOpeLog("検索", "対象:任意, 方法:ファイルから読み込み")
                    Else
                        FK01_WriteOpeLog("検索", "対象:任意, 方法:指定, コード指定: " + If(radNini_Renban.Checked, "連番," + txtNini_RenbanCdFr.Text + " ～ " + txtNini_RenbanCdTo.Text, "指定文字"))
                    End If
                    intError = ReadData_Nini()
            End Select

            ' A negative result also covers cancel and zero rows; ReadData_* has already shown the
            ' message for each.
            If intError < 0 Then
                Exit Sub
            End If

            If m_dtMastar.Rows.Count <> 0 Then

                If m_frmSyori IsNot Nothing Then
                    ' The bar is set again with the row count so the display stage can count up
                    ' per row.
                    m_frmSyori.SetBarValue(m_dtMastar.Rows.Count, 0, 0)
                End If

                Select Case True
                    Case radTaisyo_Hin.Checked
                        intError = ShowData_Hin()
                    Case radTaisyo_Toksk.Checked
                        intError = ShowData_Toksk()
                    Case radTaisyo_Sirsk.Checked
                        intError = ShowData_Sirsk()
                    Case radTaisyo_Nini.Checked
                        intError = ShowData_Nini()
                End Select

                If intError < 0 Then
                    Exit Sub
                End If

                spdBody.Visible = True

                ' Moving to column 1 with Top/Left first scrolls the grid back to the top-left
                ' corner. Returning to column 0 with Nearest then sets the current cell without
                ' scrolling again.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            If m_frmSyori IsNot Nothing Then
                FK01_FncToTopGamen(Me.Handle, strErrMsg)

                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Passing Nothing as sender and args means that handler must not use them.
            Call btnAllChoose_Click(Nothing, Nothing)

            '画面の利用者操作を制限を解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '画面モードを表示にセット
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ' A new StackTrace here has this method as frame 0. The message names btnSearch_Click
            ' and its class, not the place that threw.
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            '集計中メッセージを非表示
            Try
                ' This repeats the close so the progress form also goes away on early exits and
                ' exceptions. The empty Catch keeps a failed close from skipping the re-enable
                ' below.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            '画面の利用者操作を制限を解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Only the Catch above fills strErrMsg. Validation and read warnings were shown by the
            ' called functions.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub


    '機能　：エラーチェック処理
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        FncErrCheck = -255

        Try
            Select Case True
                Case radTaisyo_Hin.Checked
                    'コード入力項目フォーカス解除
                    txtHinCdFr.CdCheck()
                    txtHinCdTo.CdCheck()
                    txtSirskCd.CdCheck()
                    txtHinBnrCd1.CdCheck()
                    txtHinBnrCd2.CdCheck()
                    txtHinBnrCd3.CdCheck()

                    'エラーチェック実行
                    With Me
                        'コードFromToのエラーチェック
                        If Trim(.txtHinCdFr.Text) <> "" And Trim(.txtHinCdTo.Text) <> "" Then
                            ' The codes are compared as text, not as numbers. "9" > "10" is True,
                            ' so a From of 9 with a To of 10 is rejected.
                            If .txtHinCdFr.Text > .txtHinCdTo.Text Then
                                Me.ActiveControl = .txtHinCdTo

                                MessageBox.Show("商品ｺｰﾄﾞの範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                        '登録日
                        If Trim(.txtTrkYmdFr.Text) <> "" And Trim(.txtTrkYmdTo.Text) <> "" Then
                            ' Dates are compared as text too. The order is right only while both
                            ' boxes use the same fixed-width format.
                            If .txtTrkYmdFr.Text > .txtTrkYmdTo.Text Then
                                Me.ActiveControl = .txtTrkYmdTo

                                MessageBox.Show("登録日の範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    End With


                Case radTaisyo_Toksk.Checked
                    'コード入力項目フォーカス解除
                    txtTok_TokskCdFr.CdCheck()
                    txtTok_TokskCdTo.CdCheck()
                    txtTok_TokskBnrCd.CdCheck()

                    'エラーチェック実行
                    With Me
                        'コードFromToのエラーチェック
                        If Trim(.txtTok_TokskCdFr.Text) <> "" And Trim(.txtTok_TokskCdTo.Text) <> "" Then
                            If .txtTok_TokskCdFr.Text > .txtTok_TokskCdTo.Text Then
                                Me.ActiveControl = .txtTok_TokskCdTo

                                MessageBox.Show("得意先ｺｰﾄﾞの範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                        '登録日
                        If Trim(.txtTok_TrkYmdFr.Text) <> "" And Trim(.txtTok_TrkYmdTo.Text) <> "" Then
                            If .txtTok_TrkYmdFr.Text > .txtTok_TrkYmdTo.Text Then
                                Me.ActiveControl = .txtTok_TrkYmdTo

                                MessageBox.Show("登録日の範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    End With


                Case radTaisyo_Sirsk.Checked
                    'コード入力項目フォーカス解除
                    txtSir_SirskCdFr.CdCheck()
                    txtSir_SirskCdTo.CdCheck()
                    txtSir_SirskBnrCd.CdCheck()

                    'エラーチェック実行
                    With Me
                        'コードFromToのエラーチェック
                        If Trim(.txtSir_SirskCdFr.Text) <> "" And Trim(.txtSir_SirskCdTo.Text) <> "" Then
                            If .txtSir_SirskCdFr.Text > .txtSir_SirskCdTo.Text Then
                                Me.ActiveControl = .txtSir_SirskCdTo

                                MessageBox.Show("仕入先ｺｰﾄﾞの範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                        '登録日
                        If Trim(.txtSir_TrkYmdFr.Text) <> "" And Trim(.txtSir_TrkYmdTo.Text) <> "" Then
                            If .txtSir_TrkYmdFr.Text > .txtSir_TrkYmdTo.Text Then
                                Me.ActiveControl = .txtSir_TrkYmdTo

                                MessageBox.Show("登録日の範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    End With


                ' Arbitrary codes: a numbered sequence, a list of codes, or a file.
                Case radTaisyo_Nini.Checked
                    If radNini_Houhou_Sitei.Checked Then
                        If radNini_Renban.Checked Then
                            Dim strCdFr As String = txtNini_RenbanCdFr.Text.Trim
                            Dim strCdTo As String = txtNini_RenbanCdTo.Text.Trim


                            Dim intRenCdNoStr As Integer = 0
                            Dim intRenCdNoLen As Integer = 0
                            '連番コード部分開始位置を算出
                            If txtNini_RenbanCdFr.Text.Trim = "" Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("出力ｺｰﾄﾞFromを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                            If txtNini_RenbanCdTo.Text.Trim = "" Then
                                Me.ActiveControl = txtNini_RenbanCdTo

                                MessageBox.Show("出力ｺｰﾄﾞToを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If


                            ' The whole codes must be the same length. This makes the number parts
                            ' the same width, which ReadData_Nini relies on when padding.
                            If strCdFr.Length <> strCdTo.Length Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("連番を出力する場合はｺｰﾄﾞのFromとToの数字部分の桁数を合わせてください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If

                            If Not IsNumeric(strCdFr.Substring(strCdFr.Length - 1, 1)) Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("連番を出力する場合はｺｰﾄﾞの最後には数字を指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If


                            ' Scans back from the end over the trailing digits. For "AB0012" this
                            ' gives intRenCdNoStr = 2 and intRenCdNoLen = 4. An all-digit code
                            ' gives a start of 0.
                            For intIndex As Integer = strCdFr.Length - 1 To 0 Step -1
                                If Not IsNumeric(strCdFr.Substring(intIndex, 1)) Then
                                    Exit For
                                End If
                                intRenCdNoStr = intIndex
                                intRenCdNoLen = strCdFr.Length - intRenCdNoStr
                            Next

                            ' The To code's trailing digits must begin at the same index. A To
                            ' that is all digits passes this loop, and the prefix check below then
                            ' compares it.
                            For intIndex As Integer = strCdTo.Length - 1 To 0 Step -1
                                If Not IsNumeric(strCdTo.Substring(intIndex, 1)) Then
                                    If intIndex + 1 = intRenCdNoStr Then
                                        Exit For
                                    End If

                                    Me.ActiveControl = txtNini_RenbanCdFr

                                    MessageBox.Show("ｺｰﾄﾞFromとToの数字部分の桁数が異なるため、連番を作成できません", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    Exit Function
                                End If
                            Next


                            ' The part before the digits must match. "AB0012" to "AB0150" passes,
                            ' but "AB0012" to "AC0150" does not. A From number above the To number
                            ' is not rejected here; the read then produces no rows and reports
                            ' zero results.
                            If strCdFr.Substring(0, intRenCdNoStr) <> strCdTo.Substring(0, intRenCdNoStr) Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("連番を出力する場合はｺｰﾄﾞFromとToの数字より前の部分は同じ値を指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        Else

                            ' At least one box must hold a non-blank code.
                            Dim IsInput As Boolean = False
                            '指定コード入力チェック
                            For i As Integer = 0 To m_CdSitei_Nini.Count - 1
                                If m_CdSitei_Nini(i).Text.Trim <> "" Then
                                    IsInput = True
                                End If
                            Next

                            If Not IsInput Then
                                Me.ActiveControl = m_CdSitei_Nini(0)

                                MessageBox.Show("出力するコードを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    Else
                        ' Only a blank path is rejected here. A missing or unreadable file throws
                        ' in ReadData_Nini, and its Catch reports it.
                        If txtNini_FilePath.Text.Trim = "" Then
                            Me.ActiveControl = txtNini_FilePath

                            MessageBox.Show("読み込むファイルのパスを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            Exit Function
                        End If
                    End If
            End Select

            FncErrCheck = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '機能　：データ取得処理
    Private Function ReadData_Hin() As Integer

        Dim strErrMsg As String = ""

        ReadData_Hin = -255

        Try
            With m_JokenHin

                .HinCdFr = txtHinCdFr.Text.Trim
                .HinCdTo = txtHinCdTo.Text.Trim
                .HinNm_Like = txHinNm_Like.Text.Trim
                .SirskCd = txtSirskCd.Text.Trim
                .HinBnrCd1 = txtHinBnrCd1.Text.Trim
                .HinBnrCd2 = txtHinBnrCd2.Text.Trim
                .HinBnrCd3 = txtHinBnrCd3.Text.Trim
                .HinKbn1 = txtHinKbn1.Text.Trim
                .HinKbn2 = txtHinKbn2.Text.Trim
                .HinKbn3 = txtHinKbn3.Text.Trim
                .HinKbn4 = txtHinKbn4.Text.Trim
                .HinKbn5 = txtHinKbn5.Text.Trim
                .TrkYmdFr = txtTrkYmdFr.Text.Trim
                .TrkYmdTo = txtTrkYmdTo.Text.Trim
                .ZaikoYou = chkZaikoYou.Checked
                .SiyoOn = chkSiyoOn.Checked
            End With


            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            ' The previous DataSet is disposed before a new one replaces it, so repeated searches
            ' do not keep old tables.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Hin(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            If m_frmSyori IsNot Nothing Then
                '一覧表示データ集計数インクリメント
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress form handle a Cancel click. Cancel is checked only
                ' after GetData_Hin has returned, so it cannot stop the fetch partway.
                Application.DoEvents()

                '集計処理中に中止が押されたとき処理を抜ける
                If m_frmSyori.CancelClicked Then
                    ' Cancel and zero rows put text in strErrMsg so the Finally shows it. The
                    ' function still returns -255.
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Hin
                Exit Function
            End If


            ReadData_Hin = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
    '機能　：データ取得処理
    Private Function ReadData_Toksk() As Integer

        Dim strErrMsg As String = ""

        ReadData_Toksk = -255

        Try
            With m_JokenToksk

                .TokskCdFr = txtTok_TokskCdFr.Text.Trim
                .TokskCdTo = txtTok_TokskCdTo.Text.Trim
                .TokskNm_Like = txtTok_TokskNmLike.Text.Trim
                .TokskBnrCd = txtTok_TokskBnrCd.Text.Trim
                .TokskKbn1 = txtTok_TokskKbn1.Text.Trim
                .TokskKbn2 = txtTok_TokskKbn2.Text.Trim
                .TokskKbn3 = txtTok_TokskKbn3.Text.Trim
                .TokskKbn4 = txtTok_TokskKbn4.Text.Trim
                .TokskKbn5 = txtTok_TokskKbn5.Text.Trim
                .TrkYmdFr = txtTok_TrkYmdFr.Text.Trim
                .TrkYmdTo = txtTok_TrkYmdTo.Text.Trim
                .SiyoOn = chkTok_SiyoOn.Checked
            End With


            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Toksk(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            If m_frmSyori IsNot Nothing Then
                '一覧表示データ集計数インクリメント
                m_frmSyori.CountUp(0)
                Application.DoEvents()

                '集計処理中に中止が押されたとき処理を抜ける
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Toksk
                Exit Function
            End If


            ReadData_Toksk = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
    '機能　：データ取得処理
    Private Function ReadData_Sirsk() As Integer

        Dim strErrMsg As String = ""

        ReadData_Sirsk = -255

        Try
            With m_JokenSirsk

                .SirskCdFr = txtSir_SirskCdFr.Text.Trim
                .SirskCdTo = txtSir_SirskCdTo.Text.Trim
                .SirskNm_Like = txtSir_SirskNmLike.Text.Trim
                .SirskBnrCd = txtSir_SirskBnrCd.Text.Trim
                .SirskKbn1 = txtSir_SirskKbn1.Text.Trim
                .SirskKbn2 = txtSir_SirskKbn2.Text.Trim
                .SirskKbn3 = txtSir_SirskKbn3.Text.Trim
                .SirskKbn4 = txtSir_SirskKbn4.Text.Trim
                .SirskKbn5 = txtSir_SirskKbn5.Text.Trim
                .TrkYmdFr = txtSir_TrkYmdFr.Text.Trim
                .TrkYmdTo = txtSir_TrkYmdTo.Text.Trim
                .SiyoOn = chkTok_SiyoOn.Checked
            End With


            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Sirsk(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            If m_frmSyori IsNot Nothing Then
                '一覧表示データ集計数インクリメント
                m_frmSyori.CountUp(0)
                Application.DoEvents()

                '集計処理中に中止が押されたとき処理を抜ける
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Sirsk
                Exit Function
            End If


            ReadData_Sirsk = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '機能　：データ取得処理
    Private Function ReadData_Nini() As Integer

        Dim strErrMsg As String = ""

        ReadData_Nini = -255

        Try
            m_ds = New DataSet
            m_dtMastar = New DataTable
            m_dtMastar.Columns.Add("CD", Type.GetType("System.String"))

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            Select Case True
                Case radNini_Houhou_Sitei.Checked
                    ' From and To are read in both modes but used only for a sequence.
                    Dim strCdFr As String = txtNini_RenbanCdFr.Text.Trim
                    Dim strCdTo As String = txtNini_RenbanCdTo.Text.Trim
                    Dim intRenCdNoStr As Integer = 0
                    Dim intRenCdNoLen As Integer = 0

                    If radNini_Renban.Checked Then
                        '連番コード部分開始位置を算出
                        For intIndex As Integer = strCdFr.Length - 1 To 0 Step -1
                            If Not IsNumeric(strCdFr.Substring(intIndex, 1)) Then
                                Exit For
                            End If
                            intRenCdNoStr = intIndex
                            intRenCdNoLen = strCdFr.Length - intRenCdNoStr
                        Next


                        Dim strBigenCd As String = strCdFr.Substring(0, intRenCdNoStr)
                        ' A digit part above Integer.MaxValue (2147483647) makes CInt throw. The
                        ' Catch then reports it.
                        Dim intFrNo As Integer = CInt(strCdFr.Substring(intRenCdNoStr, intRenCdNoLen))
                        Dim intToNo As Integer = CInt(strCdTo.Substring(intRenCdNoStr, intRenCdNoLen))
                        Dim intCdLen As Integer = strCdFr.Length - intRenCdNoStr

                        ' Each number is zero-padded to the From width. For example, "AB0098" to
                        ' "AB0102" gives AB0098, AB0099, AB0100, AB0101, AB0102.
                        For intCdNo As Integer = intFrNo To intToNo
                            m_dtMastar.Rows.Add(strBigenCd & intCdNo.ToString("D" & intCdLen))
                        Next
                    Else
                        ' Reads the first six boxes. Blank ones are skipped; the others are added
                        ' as typed, untrimmed, and duplicates are kept.
                        For i As Integer = 0 To 5
                            If m_CdSitei_Nini(i).Text.Trim <> "" Then
                                m_dtMastar.Rows.Add(m_CdSitei_Nini(i).Text)
                            End If
                        Next
                    End If

                Case radNini_Houhou_File.Checked
                    ' Code page 932 is Shift_JIS. Each line of the file is one code.
                    Dim strLine() As String = System.IO.File.ReadAllLines(txtNini_FilePath.Text.Trim, System.Text.Encoding.GetEncoding(932))

                    For i As Integer = 0 To strLine.Length - 1
                        ' Trimming and removing every double quote turns a quoted value such as
                        ' "ABC" into ABC. Blank lines are not skipped and become empty codes.
                        strLine(i) = strLine(i).Trim
                        strLine(i) = strLine(i).Replace("""", "")

                        ' One line longer than 14 characters fails the whole read, even though
                        ' earlier lines were already added.
                        If strLine(i).Length > 14 Then
                            strErrMsg = "ｺｰﾄﾞは14桁以内で指定してください"
                            Exit Function
                        End If
                        m_dtMastar.Rows.Add(strLine(i))
                    Next

            End Select

            m_ds.Tables.Add(m_dtMastar)

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Nini
                Exit Function
            End If


            ReadData_Nini = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function


End Class
