Imports GrapeCity.Win.Editors

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    '一時DB接続クラス

    ''' <summary>
    ''' Loads all return-inspection rows from the temporary database into the grid, ordered by
    ''' company, data number and detail sequence.
    ''' </summary>
    Private Sub btnRefresh_Henk_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh_Henk.Click
        Dim sql As New System.Text.StringBuilder()
        Dim dts As System.Data.DataSet = Nothing
        Dim sErMsg As String = ""

        Try
            sql.Length = 0
            sql.AppendLine("SELECT * FROM H02_HENKYAK ")
            sql.AppendLine("ORDER BY ")
            sql.AppendLine(" KAISYA_CD, DATA_NO ASC , MEI_SEQ  ")

            dts = New System.Data.DataSet()
            If m_cnnTempDB_Sub.ExecuteAdapter(sql.ToString, dts, "") < 0 Then
                sErMsg = "一時DBのハンディ返却検品データの読み込みに失敗しました。"
                Exit Try
            End If

            ' The grid is emptied before the empty check, so a refresh that returns no rows still
            ' removes the old ones.
            spd_Henk_sheet.RowCount = 0
            If dts.Tables(0).Rows.Count = 0 Then
                Exit Try
            End If

            spd_Henk_sheet.RowCount = dts.Tables(0).Rows.Count


            For i As Integer = 0 To dts.Tables(0).Rows.Count - 1
                Dim dr As System.Data.DataRow = dts.Tables(0).Rows(i)

                ' A database null in any column makes CInt or CStr throw, and the whole refresh
                ' ends in the error message.
                spd_Henk_sheet.Cells(i, 0).Text = CStr(CInt(dr("KENPIN_SUR")))
                spd_Henk_sheet.Cells(i, 1).Text = Com06.Com06_DayFmt(CStr(dr("KENPIN_YMD")).Trim)
                spd_Henk_sheet.Cells(i, 2).Text = CStr(CInt(dr("ZAN_SUR")))
                spd_Henk_sheet.Cells(i, 3).Text = CStr(dr("TUISEKI_CD_CSV"))
                spd_Henk_sheet.Cells(i, 4).Text = Com06.Com06_DayFmt(CStr(dr("HAIT_YMD")).Trim)
                spd_Henk_sheet.Cells(i, 5).Text = CStr(dr("DEN_NO")).Trim
                spd_Henk_sheet.Cells(i, 6).Text = CStr(dr("TOKSK_CD")).Trim
                spd_Henk_sheet.Cells(i, 7).Text = CStr(dr("TOKSK_NM1")).Trim
                spd_Henk_sheet.Cells(i, 8).Text = CStr(dr("TOKSK_NM2")).Trim
                spd_Henk_sheet.Cells(i, 9).Text = CStr(dr("LINE_NO")).Trim
                spd_Henk_sheet.Cells(i, 10).Text = CStr(dr("HIN_CD")).Trim
                spd_Henk_sheet.Cells(i, 11).Text = CStr(dr("HIN_NM1")).Trim
                spd_Henk_sheet.Cells(i, 12).Text = CStr(dr("KIKAKU")).Trim
                spd_Henk_sheet.Cells(i, 13).Text = CStr(dr("SOUKO_RM")).Trim
                spd_Henk_sheet.Cells(i, 14).Text = CStr(dr("DATA_NO")).Trim
                spd_Henk_sheet.Cells(i, 15).Text = Com06.Com06_DayFmt(CStr(dr("DEN_YMD")).Trim)
                spd_Henk_sheet.Cells(i, 16).Text = CStr(dr("TUISEKI_FL")).Trim
                spd_Henk_sheet.Cells(i, 17).Text = CStr(dr("KAISYA_CD")).Trim
                spd_Henk_sheet.Cells(i, 18).Text = CStr(dr("MEI_SEQ")).Trim
            Next

            ' This is reached only when at least one row was loaded. Focus then goes back to the
            ' button that was clicked.
            spd_Henk_sheet.SetActiveCell(0, 0)
            Me.ActiveControl = CType(sender, Control)

        Catch ex As System.Exception
            ' Frame 0 of a new stack trace is this method, so the message names this handler.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '後処理
            If Not dts Is Nothing Then
                ' A failure while disposing is swallowed so that it cannot replace the error
                ' message shown below.
                Try
                    dts.Dispose()
                Catch ex As Exception

                End Try
            End If

            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a return quantity, a return date and, when required, tracking numbers for one
    ''' selected row. It then writes them to the temporary database. Any blank or invalid answer
    ''' stops the update before anything is written.
    ''' </summary>
    Private Sub btnKenpinOn_Henk_Click(sender As System.Object, e As System.EventArgs) Handles btnKenpinOn_Henk.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = spd_Henk_sheet.GetSelections
            If ranges.Length = 0 Then
                Exit Try
            End If

            ' No is the default button, so pressing Enter on this prompt does not commit anything.
            If MessageBox.Show("返却検品ﾃﾞｰﾀを更新してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ' Only the first row of the first selection is processed; other selected rows are
            ' ignored by this update.
            For ranID As Integer = 0 To 0
                For r As Integer = 0 To 0
                    Dim l_Row = ranges(ranID).Row + r

                    Dim l_DATA_NO As String = spd_Henk_sheet.Cells(l_Row, 14).Text
                    Dim l_LINE_NO As String = spd_Henk_sheet.Cells(l_Row, 9).Text
                    Dim l_HIN_NM1 As String = spd_Henk_sheet.Cells(l_Row, 11).Text
                    Dim l_MEI_SEQ As String = spd_Henk_sheet.Cells(l_Row, 18).Text
                    Dim l_KAISYA_CD As String = spd_Henk_sheet.Cells(l_Row, 17).Text
                    Dim l_DENY_YMD As String = spd_Henk_sheet.Cells(l_Row, 4).Text
                    Dim l_ZAN_SUR As String = spd_Henk_sheet.Cells(l_Row, 2).Text

                    ' InputBox returns an empty string on Cancel, so Cancel is handled by the
                    ' blank check below.
                    Dim l_HENKY_SUR As String = InputBox("返却数を入力してください", "追跡番号指定")

                    If l_HENKY_SUR.Trim = "" Then
                        sErMsg = "更新を中止します"
                        Exit Try
                    End If
                    If IsNumeric(l_HENKY_SUR) = False Then
                        sErMsg = "返却数を数値に変換できないため、更新を中止します"
                        Exit Try
                    End If
                    ' With a remaining count of 5, an entry of 5 is accepted and 6 stops the
                    ' update.
                    If CInt(l_HENKY_SUR) > CInt(l_ZAN_SUR) Then
                        sErMsg = "返却数が返却残数を超えているため、更新を中止します"
                        Exit Try
                    End If

                    Dim l_HENKY_YMD As String = InputBox("返却日を入力してください（yyyymmdd形式）", "追跡番号指定")
                    If l_HENKY_YMD.Trim = "" Then
                        sErMsg = "更新を中止します"
                        Exit Try
                    End If
                    If Com06.Com06_CheckYmd(l_HENKY_YMD.Trim) < 0 Then
                        sErMsg = "日付として正しくないため、更新を中止します"
                        Exit Try
                    End If
                    ' This is a text comparison against the grid's formatted delivery date, not a
                    ' date comparison.
                    If l_HENKY_YMD.Trim < l_DENY_YMD Then
                        sErMsg = "返却日が配達日より前のため、更新を中止します"
                        Exit Try
                    End If

                    ' Tracking numbers are asked for only when the row's tracking flag column
                    ' holds 1. A blank flag cell makes CInt throw.
                    If CInt(spd_Henk_sheet.Cells(l_Row, 16).Text) = 1 Then
                        ' The entries are not trimmed, so spaces typed around the commas are
                        ' stored as part of each tracking number.
                        Dim tuiseki() As String = InputBox("追跡番号をカンマ区切りで" & l_HENKY_SUR & "個入力してください", "追跡番号指定").Split(","c)
                        ' The count must equal the return quantity: a quantity of 3 needs "A,B,C".
                        ' A quantity of 0 always stops here, because Split yields at least one
                        ' element.
                        If tuiseki.Length <> CInt(l_HENKY_SUR) Then
                            sErMsg = "指定された追跡番号が返却数と一致しないため更新処理を中止しました"
                            Exit Try
                        End If

                        ' Each tracking number is inserted by its own statement before the
                        ' quantity update. If one insert fails, the loop stops, the update below
                        ' is skipped, and numbers already inserted stay in H03_TUISEKI.
                        For t As Integer = 0 To tuiseki.Length - 1
                            sql.Length = 0
                            sql.AppendLine("INSERT INTO H03_TUISEKI (KAISYA_CD,SYORI_FL,DATA_NO,MEI_SEQ,TUISEKI_CD) ")
                            sql.AppendLine("VALUES (" & "'" & l_KAISYA_CD.Replace("'", "''") & "', 1, " & ToSqlNumber(l_DATA_NO) & ", " & ToSqlNumber(l_MEI_SEQ) & ",'" & tuiseki(t).Replace("'", "''") & "'); ")

                            If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                                sErMsg = "一時DBの追跡番号データへの追加に失敗しました。(売上データNo=" & l_DATA_NO & "、行No=" & l_LINE_NO & "、追跡番号=" & tuiseki(t) & "、会社ｺｰﾄﾞ=" & l_KAISYA_CD & ")"
                                Exit Try
                            End If
                        Next
                    End If

                    sql.Length = 0
                    sql.AppendLine("UPDATE H02_HENKYAK SET ")
                    sql.AppendLine(" KENPIN_SUR = " & ToSqlNumber(l_HENKY_SUR) & ", ")
                    ' The return date is stored as a number, so an eight-digit yyyymmdd entry goes
                    ' in as that integer.
                    sql.AppendLine(" KENPIN_YMD = " & ToSqlNumber(l_HENKY_YMD) & " ")
                    sql.AppendLine("WHERE ")
                    sql.AppendLine(" DATA_NO = " & ToSqlNumber(l_DATA_NO) & " AND ")
                    sql.AppendLine(" MEI_SEQ = " & ToSqlNumber(l_MEI_SEQ) & " AND ")
                    sql.AppendLine(" KAISYA_CD = " & "'" & l_KAISYA_CD.Replace("'", "''") & "' ")

                    If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                        sErMsg = "一時DBのハンディ返却検品データの更新に失敗しました。(売上データNo=" & l_DATA_NO & "、行No=" & l_LINE_NO & "、会社ｺｰﾄﾞ=" & l_KAISYA_CD & ")"
                        Exit Try
                    End If
                Next
            Next

            ' The grid is cleared rather than patched, so the user must refresh to see the stored
            ' values.
            spd_Henk_sheet.RowCount = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row in every selection from the return-inspection table. The first failure
    ''' stops the loop, and rows deleted before it stay deleted.
    ''' </summary>
    Private Sub btnDelete_Henk_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete_Henk.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = spd_Henk_sheet.GetSelections
            If ranges.Length = 0 Then
                Exit Try
            End If

            If MessageBox.Show("選択中の返却検品ﾃﾞｰﾀを削除してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ' Rows are deleted only in the database while looping. The grid is not changed until
            ' the loop ends, so each selection's row numbers stay valid throughout.
            For ranID As Integer = 0 To ranges.Length - 1
                For r As Integer = 0 To ranges(ranID).RowCount - 1
                    Dim l_Row = ranges(ranID).Row + r

                    Dim l_DATA_NO As String = spd_Henk_sheet.Cells(l_Row, 14).Text
                    Dim l_LINE_NO As String = spd_Henk_sheet.Cells(l_Row, 9).Text
                    Dim l_KAISYA_CD As String = spd_Henk_sheet.Cells(l_Row, 17).Text

                    sql.Length = 0
                    sql.AppendLine("DELETE FROM H02_HENKYAK ")
                    sql.AppendLine("WHERE ")
                    ' Rows are matched on line number here, while the update matches on MEI_SEQ.
                    sql.AppendLine(" DATA_NO = " & ToSqlNumber(l_DATA_NO) & " AND ")
                    sql.AppendLine(" LINE_NO = " & ToSqlNumber(l_LINE_NO) & " AND ")
                    sql.AppendLine(" KAISYA_CD = " & "'" & l_KAISYA_CD.Replace("'", "''") & "' ")

                    If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                        sErMsg = "一時DBのハンディ返却検品データの削除に失敗しました。(売上データNo=" & l_DATA_NO & "、行No=" & l_LINE_NO & "、会社ｺｰﾄﾞ=" & l_KAISYA_CD & ")"
                        Exit Try
                    End If
                Next
            Next

            spd_Henk_sheet.RowCount = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads all receiving-inspection rows into the grid.
    ''' </summary>
    Private Sub btnRefresh_Nyuka_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh_Nyuka.Click
        Dim sql As New System.Text.StringBuilder()
        Dim dts As System.Data.DataSet = Nothing
        Dim sErMsg As String = ""

        Try
            sql.Length = 0
            sql.AppendLine("SELECT * FROM H04_NYUKA ")
            sql.AppendLine("ORDER BY ")
            ' AUTO_NO comes first, so the other keys only decide order between rows with equal
            ' AUTO_NO.
            sql.AppendLine(" AUTO_NO, KAISYA_CD, SOUKO_CD, SIRSK_CD, KENPIN_YMD, HIN_CD")

            dts = New System.Data.DataSet()
            If m_cnnTempDB_Sub.ExecuteAdapter(sql.ToString, dts, "") < 0 Then
                sErMsg = "一時DBのハンディ入荷検品データの読み込みに失敗しました。"
                Exit Try
            End If

            spd_Nyuka_sheet.RowCount = 0
            If dts.Tables(0).Rows.Count = 0 Then
                Exit Try
            End If

            spd_Nyuka_sheet.RowCount = dts.Tables(0).Rows.Count


            For i As Integer = 0 To dts.Tables(0).Rows.Count - 1
                Dim dr As System.Data.DataRow = dts.Tables(0).Rows(i)

                spd_Nyuka_sheet.Cells(i, 0).Text = CStr(dr("AUTO_NO")).Trim
                spd_Nyuka_sheet.Cells(i, 1).Text = CStr(dr("KAISYA_CD")).Trim
                spd_Nyuka_sheet.Cells(i, 2).Text = CStr(dr("SOUKO_CD")).Trim
                spd_Nyuka_sheet.Cells(i, 3).Text = CStr(dr("HDATA_NO")).Trim
                spd_Nyuka_sheet.Cells(i, 4).Text = CStr(dr("SIRSK_CD")).Trim
                spd_Nyuka_sheet.Cells(i, 5).Text = Com06.Com06_DayFmt(CStr(dr("KENPIN_YMD")).Trim)
                spd_Nyuka_sheet.Cells(i, 6).Text = CStr(dr("HIN_CD")).Trim
                spd_Nyuka_sheet.Cells(i, 7).Text = CStr(CInt(dr("KENPIN_SUR")))
                spd_Nyuka_sheet.Cells(i, 8).Text = CStr(dr("INPMAN"))
                spd_Nyuka_sheet.Cells(i, 9).Text = CStr(dr("TRK_YMD"))
            Next

            spd_Nyuka_sheet.SetActiveCell(0, 0)
            Me.ActiveControl = CType(sender, Control)

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '後処理
            If Not dts Is Nothing Then
                Try
                    dts.Dispose()
                Catch ex As Exception

                End Try
            End If

            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one receiving-inspection row from the input boxes. The boxes are cleared only after the
    ''' insert succeeds, so a failed insert leaves the entries in place for another try.
    ''' </summary>
    Private Sub btnKenpinOn_Nyuka_Click(sender As System.Object, e As System.EventArgs) Handles btnKenpinOn_Nyuka.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            If MessageBox.Show("入荷検品ﾃﾞｰﾀに追加してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ' The company code is checked first because the other code boxes stay read-only while
            ' it is empty.
            If (txtKaisyaCd.Text = "") Then
                sErMsg = "会社ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            txtSoukoCd.CdCheck()
            If (txtSoukoCd.Text = "") Then
                sErMsg = "倉庫ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            txtSirskCd.CdCheck()
            If (txtSirskCd.Text = "") Then
                sErMsg = "仕入先ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            If (txtKenpinYmd.Text = "") Then
                sErMsg = "今回入荷日を入力してください"
                Exit Try
            End If
            txtHinCd.CdCheck()
            If (txtHinCd.Text = "") Then
                sErMsg = "商品ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            If txtKenpinSur.Value <= 0 Then
                sErMsg = "今回入荷数はプラスで入力してください"
                Exit Try
            End If
            txtInpman.CdCheck()
            If (txtInpman.Text = "") Then
                sErMsg = "検品担当者ｺｰﾄﾞを入力してください"
                Exit Try
            End If

            sql.Length = 0
            sql.AppendLine("INSERT INTO H04_NYUKA　")
            ' AUTO_NO is not supplied here. The grid and the delete button use whatever value the
            ' table holds for it.
            sql.AppendLine("(KAISYA_CD,SOUKO_CD,HDATA_NO,SIRSK_CD,KENPIN_YMD,HIN_CD,KENPIN_SUR,INPMAN) ")
            sql.AppendLine("VALUES ")
            sql.AppendLine("(" & "'" & txtKaisyaCd.Text.Replace("'", "''") & "', ")
            sql.AppendLine("'" & txtSoukoCd.Text.Replace("'", "''") & "', ")
            ' A blank order data number is stored as 0. Text that CInt cannot convert throws and
            ' is reported by the Catch.
            sql.AppendLine(If(txtHdataNo.Text = "", 0, CInt(txtHdataNo.Text)) & ", ")
            sql.AppendLine("'" & txtSirskCd.Text.Replace("'", "''") & "', ")
            sql.AppendLine("'" & txtKenpinYmd.Text.Replace("'", "''") & "', ")
            sql.AppendLine("'" & txtHinCd.Text.Replace("'", "''") & "', ")
            sql.AppendLine(CStr(txtKenpinSur.Value) & ", ")
            sql.AppendLine("'" & txtInpman.Text.Replace("'", "''") & "') ")

            If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                sErMsg = "一時DBの入荷検品データへの追加に失敗しました"
                Exit Try
            End If
            txtKaisyaCd.Text = ""
            txtSoukoCd.Text = ""
            txtHdataNo.Text = ""
            txtSirskCd.Text = ""
            txtKenpinYmd.Text = ""
            txtHinCd.Text = ""
            txtKenpinSur.Text = ""
            txtInpman.Text = ""
            ' Resets the dependent boxes and gstrKaiCd the same way as an empty company code. The
            ' handler does not use its arguments, so Nothing is passed.
            Call txtKaisyaCd_TextChanged(Nothing, Nothing)
            spd_Nyuka_sheet.RowCount = 0


        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every selected receiving row by its AUTO_NO. The first failure stops the loop.
    ''' </summary>
    Private Sub btnDelete_Nyuka_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete_Nyuka.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = spd_Nyuka_sheet.GetSelections
            If ranges.Length = 0 Then
                Exit Try
            End If

            If MessageBox.Show("選択中の入荷検品ﾃﾞｰﾀを削除してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            For ranID As Integer = 0 To ranges.Length - 1
                For r As Integer = 0 To ranges(ranID).RowCount - 1
                    Dim l_Row = ranges(ranID).Row + r

                    Dim l_AUTO_NO As String = spd_Nyuka_sheet.Cells(l_Row, 0).Text

                    sql.Length = 0
                    sql.AppendLine("DELETE FROM H04_NYUKA ")
                    sql.AppendLine("WHERE ")
                    ' AUTO_NO alone identifies the receiving row, so one statement is run per
                    ' selected grid row.
                    sql.AppendLine(" AUTO_NO = " & ToSqlNumber(l_AUTO_NO) & " ")

                    If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                        sErMsg = "一時DBのハンディ入荷検品データの削除に失敗しました。(自動データNo=" & l_AUTO_NO & ")"
                        Exit Try
                    End If
                Next
            Next

            spd_Nyuka_sheet.RowCount = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every input box and shows the matching prompt in the status label. Any
    ''' other sender clears the label.
    ''' </summary>
    Private Sub txtKaisyaCd_Enter(sender As Object, e As EventArgs) Handles txtKaisyaCd.Enter, txtSoukoCd.Enter, txtHdataNo.Enter, txtSirskCd.Enter, txtHinCd.Enter, txtKenpinSur.Enter, txtKenpinYmd.Enter, txtInpman.Enter
        'ステータスエリア
        Select Case True
            Case sender Is Me.txtKaisyaCd
                Me.lblInputInfo.Text = "会社ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtSoukoCd
                Me.lblInputInfo.Text = "倉庫ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtHdataNo
                Me.lblInputInfo.Text = "発注ﾃﾞｰﾀNoを入力してください"

            Case sender Is Me.txtSirskCd
                Me.lblInputInfo.Text = "仕入先ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtHinCd
                Me.lblInputInfo.Text = "商品ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtKenpinSur
                Me.lblInputInfo.Text = "数量を入力してください"

            Case sender Is Me.txtKenpinYmd
                Me.lblInputInfo.Text = "日付を入力してください"

            Case sender Is Me.txtInpman
                Me.lblInputInfo.Text = "検品担当者ｺｰﾄﾞを入力してください"

            Case Else
                Me.lblInputInfo.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Parses trimmed grid or input text as a Long and writes it back with invariant digits, so "
    ''' 0042 " becomes 42 in the SQL. Text that is not numeric throws, and the handler's Catch
    ''' reports it.
    ''' </summary>
    Private Shared Function ToSqlNumber(ByVal value As String) As String
        Return CLng(value.Trim).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Keeps gstrKaiCd in step with the company box. The warehouse, item, supplier and inspector
    ''' boxes are cleared and locked while no company is entered.
    ''' </summary>
    Private Sub txtKaisyaCd_TextChanged(sender As Object, e As EventArgs) Handles txtKaisyaCd.TextChanged
        If txtKaisyaCd.Text = "" Then
            ' With no company entered, gstrKaiCd falls back to "0001".
            gstrKaiCd = "0001"
            txtSoukoCd.Text = ""
            CType(txtSoukoCd, EditBase).ReadOnly = True
            txtHinCd.Text = ""
            CType(txtHinCd, EditBase).ReadOnly = True
            txtSirskCd.Text = ""
            CType(txtSirskCd, EditBase).ReadOnly = True
            txtInpman.Text = ""
            CType(txtInpman, EditBase).ReadOnly = True

        Else
            gstrKaiCd = txtKaisyaCd.Text
            CType(txtSoukoCd, EditBase).ReadOnly = False
            CType(txtHinCd, EditBase).ReadOnly = False
            CType(txtSirskCd, EditBase).ReadOnly = False
            CType(txtInpman, EditBase).ReadOnly = False
        End If
    End Sub

End Class
