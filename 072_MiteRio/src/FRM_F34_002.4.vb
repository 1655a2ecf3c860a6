Imports System.Data.OleDb
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class FRM_F34_002
    Inherits System.Windows.Forms.Form

#Region "列挙"

    ''' <summary>発注明細</summary>
    Private Enum enmCol_Hattyu
        'スプレッドシートの列定義
        KaisyaCd                                                'A列:KAISYA_CD
        ''' <summary>
        ''' Members are zero-based sheet column indexes in declaration order, so KaisyaCd is 0 and
        ''' TnkYmd is 4. Inserting or reordering a member moves every cell read and written through
        ''' this enum.
        ''' </summary>
        HdataNo                                                 'B列:HDATA_NO
        HtuNo                                                   'C列:HTU_NO
        SirskCd                                                 'D列:SIRSK_CD
        TnkYmd                                                  'E列:TRK_YMD

    End Enum

    ''' <summary>変更明細</summary>
    Private Enum enmCol_Henk
        'スプレッドシートの列定義
        kenpinSur                                                 'A列:検品数量
        ''' <summary>
        ''' Position fixes the column, as in the other column enums, so TuisekiCdCSV sits at index 3
        ''' between the members labelled C and E.
        ''' </summary>
        kenpinYmd                                                 'B列:検品日
        ZanSur                                                  'C列：発注残数
        TuisekiCdCSV                                            'CSV貼付け用
        HaitYmd                                                 'E列:配達日
        DenNo                                                   'F列:(伝票番号)取引先-部課連番
        TokskCd                                                 'G列:(取引先コード)取引先-取引先CD
        TokskNm1                                                'H列:(取引先名１)取引先-取引先名１
        TokskNm2                                                'I列:(取引先名称２)取引先-取引先名２
        LineNo                                                  'J列:(行番号)取引先-部課連番
        HinCd                                                   'K列:(商品ｺｰド)商品-商品CD
        HinNm                                                   'L列:(商品名)商品-商品名
        Kikaku                                                  'M列:(規格)商品-規格
        SoukoRm                                                  'N列:(ロット番号)商品－ロット番号
        DataNo                                                  'O列:(自動連番)売上-ヘッダデータNo
        DenYmd                                                  'P列:(伝票日付)売上-売上伝票日付
        TuisekiFl                                               'Q列:(売上-処理フラグ)追跡番号有無
        KaisyaCd                                                'R列:(売上-会社コード)会社CD
        MeiSeq                                                  'S列:(売上明細-明細連番)明細連番

    End Enum

    ''' <summary>入荷検品一覧明細</summary>
    Private Enum enmCol_Nyuka
        'スプレッドシートの列定義
        AutoNo                                                  'A列:AUTO_NO
        KaisyaCd                                                'B列:KAISYA_CD
        SoukoCd                                                 'C列:SOUKO_CD
        HdataNo                                                 'D列:HDATA_NO
        SirskCd                                                 'E列:SIRSK_CD
        kenpinYmd                                                 'F列:KENPIN_YMD
        HinCd                                                   'G列:HIN_CD
        kenpinSur                                                 'H列:KENPIN_SUR
        Inpman                                                  'I列:INPMAN
        TnkYmd                                                  'J列:TRK_YMD

    End Enum

    ''' <summary>出荷検品一覧明細</summary>
    Private Enum enmCol_Syukka
        'スプレッドシートの列定義
        KenpinSumiFl                                            'A列:検品済みフラグ
        HaitYmd                                                 'B列:配達日
        DenNo                                                   'C列:(伝票番号)取引先-部課連番
        TokskCd                                                 'D列:(取引先コード)取引先-取引先CD
        TokskNm1                                                'E列:(取引先名１)取引先-取引先名１
        TokskNm2                                                'F列:(取引先名称２)取引先-取引先名２
        LineNo                                                  'G列:(行番号)取引先-部課連番
        HinCd                                                   'H列:(商品ｺｰド)商品-商品CD
        HinNm                                                   'I列:(商品名)商品-商品名
        Kikaku                                                  'J列:(規格)商品-規格
        Sur                                                     'K列:(残数)売上明細-残数
        SoukoRm                                                  'L列:(ロット番号)商品－ロット番号
        DataNo                                                  'M列:(自動連番)売上-ヘッダデータNo
        DenYmd                                                  'N列:(伝票日付)売上-売上伝票日付
        TuisekiFl                                               'O列:(売上-処理フラグ)追跡番号有無
        KaisyaCd                                                'P列:(売上-会社コード)会社CD
        MeiSeq                                                  'Q列:(売上明細-明細連番)明細連番
    End Enum

    ''' <summary>棚卸検品一覧明細</summary>
    Private Enum enmCol_Tana
        'スプレッドシートの列定義
        AutoNo                                                  'A列:AUTO_NO
        ''' <summary>
        ''' Columns run from AutoNo at 0 to TnkYmd at 7. The delete handler takes its key from the
        ''' AutoNo column, so that cell must keep holding AUTO_NO as loaded.
        ''' </summary>
        KaisyaCd                                                'B列:KAISYA_CD
        SoukoCd                                                 'C列:SOUKO_CD
        kenpinYmd                                                 'D列:KENPIN_YMD
        HinCd                                                   'E列:HIN_CD
        kenpinSur                                                 'F列:KENPIN_SUR
        Inpman                                                  'G列:INPMAN
        TnkYmd                                                  'H列:TRK_YMD

    End Enum

    ''' <summary>追跡一覧明細</summary>
    Private Enum enmCol_Tuiseki
        'スプレッドシートの列定義
        KaisyaCd                                                'A列:KAISYA_CD
        ''' <summary>
        ''' DataNo, SyoriFl, TuisekiCd and KaisyaCd together form the delete key read back from the
        ''' sheet. MeiSeq is shown but is not part of it.
        ''' </summary>
        DataNo                                                  'B列:DATA_NO
        SyoriFl                                                 'C列:SYORI_FL
        MeiSeq                                                  'D列:MEI_SEQ
        TuisekiCd                                               'E列:TUISEKI_CD
    End Enum

#End Region

#Region "棚卸検品明細一覧"

    ''' <summary>
    ''' 一時DBのハンディ棚卸検品データをシートに読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRefresh_Tana_Click(sender As Object, e As EventArgs) Handles btnRefresh_Tana.Click
        Dim b As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim strMessage As String = ""

        Try
            ''取得SQL
            b.Length = 0
            b.AppendLine("SELECT * FROM H05_TANA ")
            b.AppendLine("ORDER BY ")
            ' AUTO_NO leads the sort, so the other columns only order rows that share an AUTO_NO.
            b.AppendLine(" AUTO_NO, KAISYA_CD, SOUKO_CD, KENPIN_YMD, HIN_CD")

            ''SQL実行
            ds = New DataSet
            ' Return inside Try still runs Finally, so the failure message is shown and the
            ' DataSet disposed. The sheet keeps its previous rows, because it is cleared only
            ' after a successful read.
            If m_cnnTempDB_Sub.ExecuteAdapter(b.ToString, ds, "") < 0 Then
                strMessage = "一時DBのハンディ棚卸検品データの読み込みに失敗しました。"
                Return
            End If

            ''結果内容を反映
            Dim intRowCnt As Integer                        '設定先行番号
            Dim r As DataRow

            '値クリア
            With spd_Tana_sheet
                ' The sheet is emptied before the zero-row check, so an empty table leaves a blank
                ' list rather than the earlier rows.
                .RowCount = 0
            End With

            ''値が0件の場合、処理終了
            If ds.Tables(0).Rows.Count = 0 Then
                Return
            End If

            With spd_Tana_sheet
                .RowCount = ds.Tables(0).Rows.Count

                For intRowCnt = 0 To ds.Tables(0).Rows.Count - 1
                    r = ds.Tables(0).Rows(intRowCnt)

                    ' CStr on a DBNull column throws. The Catch then reports it, and the sheet
                    ' keeps the rows filled so far.
                    .Cells(intRowCnt, enmCol_Tana.AutoNo).Text = CStr(r("AUTO_NO")).Trim
                    .Cells(intRowCnt, enmCol_Tana.KaisyaCd).Text = CStr(r("KAISYA_CD")).Trim
                    .Cells(intRowCnt, enmCol_Tana.SoukoCd).Text = CStr(r("SOUKO_CD")).Trim
                    .Cells(intRowCnt, enmCol_Tana.kenpinYmd).Text = Com06_DayFmt(CStr(r("KENPIN_YMD")).Trim)
                    .Cells(intRowCnt, enmCol_Tana.HinCd).Text = CStr(r("HIN_CD")).Trim
                    ' CInt rounds a fractional quantity to the nearest integer, ties to even, so
                    ' 2.5 shows as 2 and 3.5 as 4.
                    .Cells(intRowCnt, enmCol_Tana.kenpinSur).Text = CStr(CInt(r("KENPIN_SUR")))
                    .Cells(intRowCnt, enmCol_Tana.TnkYmd).Text = CStr(r("TRK_YMD"))
                    .Cells(intRowCnt, enmCol_Tana.Inpman).Text = CStr(r("INPMAN"))
                Next intRowCnt
            End With

            ''XXX.上記と同時にSELLCHANGEイベントが発生し、エラーが発生するため、強制的にフォーカスをセルに当てる。
            spd_Tana_sheet.SetActiveCell(0, 0)
            ' Focus returns to the clicked button. This line is reached only when at least one row
            ' was loaded, so cell (0, 0) exists.
            Me.ActiveControl = sender

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this handler, so the message ends with this form's
            ' type and the handler name.
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                ' A failure while disposing is swallowed so it cannot replace the message shown
                ' next.
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 棚卸検品ﾃﾞｰﾀを追加する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKenpinOn_Tana_Click(sender As Object, e As EventArgs) Handles btnKenpinOn_Tana.Click
        ' The confirmation comes before the input checks, so a Yes can still be followed by an
        ' input message. The default button is No, so pressing Enter alone cancels.
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""

        Try
            ''確認メッセージを表示
            If MessageBox.Show("棚卸検品ﾃﾞｰﾀに追加してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                ' Exit Try jumps to Finally. With no message set, cancelling shows nothing.
                Exit Try
            End If

            ''入力チェック
            If txtKaisyaCd_Tana.Text = "" Then
                strMessage = "会社ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            ''倉庫コード確認
            txtSoukoCd_Tana.CdCheck()
            ' This check runs after CdCheck, so it tests the text as CdCheck left it.
            If txtSoukoCd_Tana.Text = "" Then
                strMessage = "倉庫ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            If txtKenpinYmd_Tana.Text = "" Then
                strMessage = "棚卸日を入力してください"
                Exit Try
            End If
            ''商品コード確認
            txtHinCd_Tana.CdCheck()
            If txtHinCd_Tana.Text = "" Then
                strMessage = "商品ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            ' Zero is rejected as well as negative counts.
            If txtKenpinSur_Tana.Value <= 0 Then
                strMessage = "棚卸数はプラスで入力してください"
                Exit Try
            End If
            ''検品担当者コード確認
            txtInpman_Tana.CdCheck()
            If txtInpman_Tana.Text = "" Then
                strMessage = "検品担当者ｺｰﾄﾞを入力してください"
                Exit Try
            End If

            ''棚卸検品ﾃﾞｰﾀへINSERT
            b.Length = 0
            b.AppendLine("INSERT INTO H05_TANA　")
            ' AUTO_NO is left out of the column list, so its value comes from the table and not
            ' from this screen.
            b.AppendLine("(KAISYA_CD,SOUKO_CD,KENPIN_YMD,HIN_CD,KENPIN_SUR, INPMAN) ")
            b.AppendLine("VALUES ")
            ' Text values are quoted with any single quote doubled. For example, O'K is written as
            ' 'O''K'.
            b.AppendLine("('" & txtKaisyaCd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine("'" & txtSoukoCd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine("'" & txtKenpinYmd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine("'" & txtHinCd_Tana.Text.Replace("'", "''") & "', ")
            ' The quantity is written unquoted, as a number.
            b.AppendLine(txtKenpinSur_Tana.Value & ", ")
            b.AppendLine("'" & txtInpman_Tana.Text.Replace("'", "''") & "') ")
            ' On failure the inputs are kept, so the user can retry without typing them again.
            If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                strMessage = "一時DBの棚卸検品データへの追加に失敗しました"
                Exit Try
            End If

            ''次データ入力のため入力項目をクリア
            txtKaisyaCd_Tana.Text = ""
            txtSoukoCd_Tana.Text = ""
            txtKenpinYmd_Tana.Text = ""
            txtHinCd_Tana.Text = ""
            txtKenpinSur_Tana.Text = ""
            txtInpman_Tana.Text = ""
            ' Called directly so the company reset always runs, whether or not the assignment
            ' above raised TextChanged. The reset sets the code to "0001" and clears and locks the
            ' dependent boxes.
            txtKaisyaCd_Tana_TextChanged(Nothing, Nothing)
            ' The list is emptied rather than reloaded, so the new record appears only after the
            ' next refresh.
            spd_Tana_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一時DBの棚卸検品ﾃﾞｰﾀを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Tana_Click(sender As Object, e As EventArgs) Handles btnDelete_Tana.Click
        ' Deletes each selected row by its AUTO_NO, with one statement per row.
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""
        Dim cellRangeArray() As FarPoint.Win.Spread.Model.CellRange = Nothing

        Try
            cellRangeArray = spd_Tana_sheet.GetSelections

            ''選択されている明細が無い場合、処理終了
            If cellRangeArray.Length = 0 Then
                Exit Try
            End If

            ''確認メッセージを表示
            If MessageBox.Show("選択中の棚卸検品ﾃﾞｰﾀを削除してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''選択明細をすべて削除する
            For intSelCnt As Integer = 0 To cellRangeArray.Length - 1
                For intRowCnt As Integer = 0 To cellRangeArray(intSelCnt).RowCount - 1

                    ' A range covers RowCount rows starting at Row. For example, Row 3 with
                    ' RowCount 2 deletes the records shown in sheet rows 3 and 4.
                    Dim rowIndex As Integer = cellRangeArray(intSelCnt).Row + intRowCnt

                    Dim strAutoNo As String = spd_Tana_sheet.Cells(rowIndex, enmCol_Tana.AutoNo).Text

                    ''一時DBの棚卸検品データを削除
                    b.Length = 0
                    b.AppendLine("DELETE FROM H05_TANA ")
                    b.AppendLine("WHERE ")
                    ' AUTO_NO is taken from the sheet text and written unquoted, as a number.
                    b.AppendLine(" AUTO_NO = " & strAutoNo & " ")
                    ' The first failure ends both loops. Records already deleted stay deleted, and
                    ' the sheet is not cleared, so it shows them until the next refresh.
                    If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                        strMessage = "一時DBのハンディ棚卸検品データの削除に失敗しました。" & _
                                     "(自動データNo=" & strAutoNo & ")"
                        Exit Try
                    End If
                Next intRowCnt
            Next intSelCnt

            ''明細をクリアする
            spd_Tana_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 説明文表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKaisyaCd_Tana_Enter(sender As Object, e As EventArgs) Handles txtKaisyaCd_Tana.Enter, _
                                                                                txtKenpinYmd_Tana.Enter, _
                                                                                txtKenpinSur_Tana.Enter, _
                                                                                txtSoukoCd_Tana.Enter, _
                                                                                txtHinCd_Tana.Enter, _
                                                                                txtInpman_Tana.Enter
        ''入力情報エリア
        Select Case True
            ' One handler shows the hint for each input box. Add a Case here when another box is
            ' wired to it.
            Case sender Is txtKaisyaCd_Tana
                lblInputInfo_Tana.Text = "会社ｺｰﾄﾞを入力してください"
            Case sender Is txtSoukoCd_Tana
                lblInputInfo_Tana.Text = "倉庫ｺｰﾄﾞを入力してください"
            Case sender Is txtHinCd_Tana
                lblInputInfo_Tana.Text = "商品ｺｰﾄﾞを入力してください"
            Case sender Is txtKenpinSur_Tana
                lblInputInfo_Tana.Text = "棚卸数量を入力してください"
            Case sender Is txtKenpinYmd_Tana
                lblInputInfo_Tana.Text = "棚卸日を入力してください"
            Case sender Is txtInpman_Tana
                lblInputInfo_Tana.Text = "検品担当者ｺｰﾄﾞを入力してください"
            Case Else
                lblInputInfo_Tana.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' 会社コードのテキストが変わった
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKaisyaCd_Tana_TextChanged(sender As Object, e As EventArgs) Handles txtKaisyaCd_Tana.TextChanged
        ' An empty company code falls back to "0001" in FK01.gstrKaiCd and clears and locks the
        ' warehouse, item and staff boxes. Those boxes are editable only while a company code is
        ' entered.
        If txtKaisyaCd_Tana.Text = "" Then
            'グローバル変数に会社コードセット
            FK01.gstrKaiCd = "0001"

            txtSoukoCd_Tana.Text = ""
            DirectCast(txtSoukoCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = True
            txtHinCd_Tana.Text = ""
            DirectCast(txtHinCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = True
            txtInpman_Tana.Text = ""
            DirectCast(txtInpman_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = True
        Else
            'グローバル変数に会社コードセット
            FK01.gstrKaiCd = txtKaisyaCd_Tana.Text

            ' Unlocking keeps whatever text the boxes already hold.
            DirectCast(txtSoukoCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = False
            DirectCast(txtHinCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = False
            DirectCast(txtInpman_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = False
        End If
    End Sub

#End Region

#Region "発注明細一覧"

    ''' <summary>
    ''' 一時DBのハンディ発注データをシートに読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRefresh_Hattyu_Click(sender As Object, e As EventArgs) Handles btnRefresh_Hattyu.Click
        Dim b As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim strMessage As String = ""

        Try
            ''取得SQL
            b.Length = 0
            b.AppendLine("SELECT * FROM D21_HTU_HD ")
            b.AppendLine("ORDER BY ")
            ' Rows are sorted by company, then order number, which is the same pair the delete
            ' uses as its key.
            b.AppendLine(" KAISYA_CD, HDATA_NO  ")

            ''SQL実行
            ds = New DataSet
            If m_cnnTempDB_Sub.ExecuteAdapter(b.ToString, ds, "") < 0 Then
                strMessage = "一時DBのハンディ発注データの読み込みに失敗しました。"
                Return
            End If

            ''結果内容を反映
            Dim intRowCnt As Integer                        '設定先行番号
            Dim r As DataRow

            '値クリア
            With spd_Hattyu_sheet
                .RowCount = 0
            End With

            ''値が0件の場合、処理終了
            If ds.Tables(0).Rows.Count = 0 Then
                Return
            End If

            With spd_Hattyu_sheet
                .RowCount = ds.Tables(0).Rows.Count

                For intRowCnt = 0 To ds.Tables(0).Rows.Count - 1
                    r = ds.Tables(0).Rows(intRowCnt)

                    .Cells(intRowCnt, enmCol_Hattyu.KaisyaCd).Text = CStr(r("KAISYA_CD")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.HdataNo).Text = CStr(r("HDATA_NO")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.HtuNo).Text = CStr(r("HTU_NO")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.SirskCd).Text = CStr(r("SIRSK_CD")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.TnkYmd).Text = CStr(r("TRK_YMD")).Trim
                Next intRowCnt
            End With

            ''XXX.上記と同時にSELLCHANGEイベントが発生し、エラーが発生するため、強制的にフォーカスをセルに当てる。
            spd_Hattyu_sheet.SetActiveCell(0, 0)
            Me.ActiveControl = sender

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一時DBの発注ﾃﾞｰﾀを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Hattyu_Click(sender As Object, e As EventArgs) Handles btnDelete_Hattyu.Click
        ' Deletes the selected headers one by one, keyed by the HDATA_NO and KAISYA_CD pair read
        ' back from each row.
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""
        Dim cellRangeArray() As FarPoint.Win.Spread.Model.CellRange = Nothing

        Try
            cellRangeArray = spd_Hattyu_sheet.GetSelections

            ''選択されている明細が無い場合、処理終了
            If cellRangeArray.Length = 0 Then
                Exit Try
            End If

            ''確認メッセージを表示
            If MessageBox.Show("選択中の発注ﾃﾞｰﾀを削除してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''選択明細をすべて削除する
            For intSelCnt As Integer = 0 To cellRangeArray.Length - 1
                For intRowCnt As Integer = 0 To cellRangeArray(intSelCnt).RowCount - 1

                    Dim rowIndex As Integer = cellRangeArray(intSelCnt).Row + intRowCnt

                    Dim strHdataNo As String = spd_Hattyu_sheet.Cells(rowIndex, enmCol_Hattyu.HdataNo).Text
                    Dim strKaisyaCd As String = spd_Hattyu_sheet.Cells(rowIndex, enmCol_Hattyu.KaisyaCd).Text

                    ''一時DBの発注データを削除
                    b.Length = 0
                    b.AppendLine("DELETE FROM D21_HTU_HD ")
                    b.AppendLine("WHERE ")
                    ' HDATA_NO is written unquoted, as a number. KAISYA_CD is written as quoted
                    ' text with single quotes doubled.
                    b.AppendLine(" HDATA_NO = " & strHdataNo & " AND ")
                    b.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")

                    ' As in the count list, the first failure ends the loops. Earlier deletions
                    ' are kept and the sheet is not cleared.
                    If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                        strMessage = "一時DBのハンディ発注データの削除に失敗しました。" & _
                                     "(発注データNo=" & strHdataNo & "、" & _
                                     "会社ｺｰﾄﾞ=" & strKaisyaCd & ")"

                        Exit Try
                    End If
                Next intRowCnt
            Next intSelCnt

            ''明細をクリアする
            spd_Hattyu_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "追跡一覧"

    ''' <summary>
    ''' 一時DBのハンディ追跡データをシートに読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRefresh_Tuiseki_Click(sender As Object, e As EventArgs) Handles btnRefresh_Tuiseki.Click
        Dim b As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim strMessage As String = ""

        Try
            ''取得SQL
            b.Length = 0
            b.AppendLine("SELECT * FROM H03_TUISEKI ")
            b.AppendLine("ORDER BY ")
            ' Rows are sorted by the full record key, so the rows of one data number and flag sit
            ' together.
            b.AppendLine(" KAISYA_CD, DATA_NO, SYORI_FL, MEI_SEQ, TUISEKI_CD")

            ''SQL実行
            ds = New DataSet
            If m_cnnTempDB_Sub.ExecuteAdapter(b.ToString, ds, "") < 0 Then
                strMessage = "一時DBのハンディ追跡データの読み込みに失敗しました。"
                Return
            End If

            ''結果内容を反映
            Dim intRowCnt As Integer                        '設定先行番号
            Dim r As DataRow

            '値クリア
            With spd_Tuiseki_sheet
                .RowCount = 0
            End With

            ''値が0件の場合、処理終了
            If ds.Tables(0).Rows.Count = 0 Then
                Return
            End If

            With spd_Tuiseki_sheet
                .RowCount = ds.Tables(0).Rows.Count

                For intRowCnt = 0 To ds.Tables(0).Rows.Count - 1
                    r = ds.Tables(0).Rows(intRowCnt)

                    .Cells(intRowCnt, enmCol_Tuiseki.KaisyaCd).Text = CStr(r("KAISYA_CD")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.DataNo).Text = CStr(r("DATA_NO")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.SyoriFl).Text = CStr(r("SYORI_FL")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.MeiSeq).Text = CStr(r("MEI_SEQ")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.TuisekiCd).Text = CStr(r("TUISEKI_CD")).Trim
                Next intRowCnt
            End With

            ''XXX.上記と同時にSELLCHANGEイベントが発生し、エラーが発生するため、強制的にフォーカスをセルに当てる。
            spd_Tuiseki_sheet.SetActiveCell(0, 0)
            Me.ActiveControl = sender

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一時DBの追跡ﾃﾞｰﾀを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Tuiseki_Click(sender As Object, e As EventArgs) Handles btnDelete_Tuiseki.Click
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""
        Dim cellRangeArray() As FarPoint.Win.Spread.Model.CellRange = Nothing

        Try
            cellRangeArray = spd_Tuiseki_sheet.GetSelections

            ''選択されている明細が無い場合、処理終了
            If cellRangeArray.Length = 0 Then
                Exit Try
            End If

            ''確認メッセージを表示
            If MessageBox.Show("選択中の追跡ﾃﾞｰﾀを削除してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''選択明細をすべて削除する
            For intSelCnt As Integer = 0 To cellRangeArray.Length - 1
                For intRowCnt As Integer = 0 To cellRangeArray(intSelCnt).RowCount - 1

                    Dim rowIndex As Integer = cellRangeArray(intSelCnt).Row + intRowCnt

                    Dim strDataNo As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.DataNo).Text
                    Dim strSyoriFl As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.SyoriFl).Text
                    Dim strTuisekiCd As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.TuisekiCd).Text
                    Dim strKaisyaCd As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.KaisyaCd).Text

                    ''一時DBの追跡データを削除
                    b.Length = 0
                    b.AppendLine("DELETE FROM H03_TUISEKI ")
                    b.AppendLine("WHERE ")
                    ' DATA_NO and SYORI_FL are written unquoted, as numbers. The two code columns
                    ' are quoted text with single quotes doubled.
                    b.AppendLine(" DATA_NO = " & strDataNo & " AND ")
                    b.AppendLine(" SYORI_FL = " & strSyoriFl & " AND ")
                    b.AppendLine(" TUISEKI_CD = '" & strTuisekiCd.Replace("'", "''") & "' AND ")
                    ' MEI_SEQ is not part of the condition, so one delete removes every row
                    ' sharing these four values, including rows with another MEI_SEQ that were not
                    ' selected.
                    b.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")


                    ' The first failure ends the loops. Rows already deleted stay deleted, and the
                    ' message lists the key of the row that failed.
                    If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                        strMessage = "一時DBのハンディ追跡データの削除に失敗しました。" & _
                                     "(売上データNo=" & strDataNo & "、" & _
                                     "処理ﾌﾗｸﾞ=" & strSyoriFl & "、" & _
                                     "追跡番号=" & strTuisekiCd & "、" & _
                                     "会社ｺｰﾄﾞ=" & strKaisyaCd & ")"

                        Exit Try
                    End If
                Next intRowCnt
            Next intSelCnt

            ''明細をクリアする
            spd_Tuiseki_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
