Partial Public Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    '*******************************************************************************
    '　機能：　画面起動
    '　引数：  なし
    '　戻値：　なし
    '*******************************************************************************
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        Dim ErrMsg As String = ""

        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            '変数の初期化
            InitControl(ErrMsg)

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
    '*******************************************************************************
    '　機能：　初期表示処理を行う
    '　引数：　なし
    '　戻値：　なし
    '*******************************************************************************
    Private Sub FRM_F34_002_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ErrMsg As String = ""

        Try
            If m_Kyoka_DataUpdate = False Then
                btnKenpinOn.Visible = False
                btnDelete_Syukka.Visible = False
                lblDeleteMeg_Syukka.Visible = False

                btnKenpinOn_Henk.Visible = False
                btnDelete_Henk.Visible = False
                lblKenpinMsg_Henk.Visible = False
                lblDeleteMeg_Henk.Visible = False

                btnKenpinOn_Nyuka.Visible = False
                btnDelete_Nyuka.Visible = False
                pnlInput_Nyuka.Visible = False

                btnKenpinOn_Tana.Visible = False
                btnDelete_Tana.Visible = False
                pnlInput_Tana.Visible = False

                btnDelete_Hattyu.Visible = False
                btnDelete_Tuiseki.Visible = False
            End If

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '*******************************************************************************
    '　概　要： キーの押下げ処理を行う
    '*******************************************************************************
    Private Sub FRM_F34_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    '*******************************************************************************
    '　機能：　画面を閉じる
    '　引数：  Sender    : イベントの発生元
    '　戻値：  なし
    '*******************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    '*******************************************************************************
    '　機能：　数値項目をSQL用の数値表記に変換する
    '　引数：　value     : 数値の文字列
    '　戻値：　SQL用の数値表記
    '*******************************************************************************
    Private Function ToSqlNumber(ByVal value As String) As String
        Return Decimal.Parse(value.Trim, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    '*******************************************************************************
    '　機能：　変数の初期化
    '　引数：　PO_ErrMsg     : エラーメッセージ(OUT)
    '　戻値：　0:正常　それ以外：異常
    '*******************************************************************************
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255
        Try
            '-----一時DBのコネクションを取得
            m_cnnTempDB_Sub = New Com01

            If m_cnnTempDB_Sub.SetConnectionString("", gstrRegDirNm & "\HandyDB.udl") < 0 Then
                PO_ErrMsg = m_cnnTempDB_Sub.ErrorMessage
                Exit Function
            End If

            m_cnnTempDB_Sub.m_logDir = gstrMyLogDirNm
            m_cnnTempDB_Sub.m_logFileNm = "HandyDBErr_" & Today.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log"

            'スプレッドの設定
            spd_Syukka_Sheet.RowCount = 0
            spd_Syukka.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Syukka)
            ChangeInputmap(spd_Syukka)
            spd_Syukka_Sheet.Columns.Default.Resizable = True
            spd_Syukka_Sheet.Rows.Default.Resizable = False
            spd_Syukka_Sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Syukka_Sheet.RowHeader.Visible = False

            'スプレッドの設定
            spd_Henk_sheet.RowCount = 0
            spd_Henk.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Henk)
            ChangeInputmap(spd_Henk)
            spd_Henk_sheet.Columns.Default.Resizable = True
            spd_Henk_sheet.Rows.Default.Resizable = False
            spd_Henk_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Henk_sheet.RowHeader.Visible = False

            '入荷
            spd_Nyuka_sheet.RowCount = 0
            spd_Nyuka.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Nyuka)
            ChangeInputmap(spd_Nyuka)
            spd_Nyuka_sheet.Columns.Default.Resizable = True
            spd_Nyuka_sheet.Rows.Default.Resizable = False
            spd_Nyuka_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Nyuka_sheet.RowHeader.Visible = False
            pnlInput_Nyuka.Text = ""
            txtKaisyaCd_TextChanged(Nothing, Nothing)

            '棚卸
            spd_Tana_sheet.RowCount = 0
            spd_Tana.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Tana)
            ChangeInputmap(spd_Tana)
            spd_Tana_sheet.Columns.Default.Resizable = True
            spd_Tana_sheet.Rows.Default.Resizable = False
            spd_Tana_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Tana_sheet.RowHeader.Visible = False
            lblInputInfo_Tana.Text = ""
            txtKaisyaCd_Tana_TextChanged(Nothing, Nothing)

            '発注
            spd_Hattyu_sheet.RowCount = 0
            spd_Hattyu.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Hattyu)
            ChangeInputmap(spd_Hattyu)
            spd_Hattyu_sheet.Columns.Default.Resizable = True
            spd_Hattyu_sheet.Rows.Default.Resizable = False
            spd_Hattyu_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Hattyu_sheet.RowHeader.Visible = False
            lblLastCopy_Hattyu.Text = ""

            '追跡
            spd_Tuiseki_sheet.RowCount = 0
            spd_Tuiseki.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Tuiseki)
            ChangeInputmap(spd_Tuiseki)
            spd_Tuiseki_sheet.Columns.Default.Resizable = True
            spd_Tuiseki_sheet.Rows.Default.Resizable = False
            spd_Tuiseki_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Tuiseki_sheet.RowHeader.Visible = False

            InitControl = 0
        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        End Try
    End Function

    '*******************************************************************************
    '　機能：　画面表示情報の検索条件をセット
    '　引数：　PO_ErrMsg     : エラーメッセージ(OUT)
    '　戻値：　0:正常　それ以外：異常
    '*******************************************************************************
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try

            SetJoken = 0
        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        End Try
    End Function

    '*******************************************************************************
    '　機能：　出荷検品データの再表示
    '　引数：　Sender    : イベントの発生元
    '　戻値：　なし
    '*******************************************************************************
    Private Sub btnRefresh_Syukka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh_Syukka.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim drdr As DataRow = Nothing
        Dim lngRowCNT As Integer
        Dim ErrMsg As String = ""

        Try
            strSQL.Length = 0
            strSQL.AppendLine("SELECT * FROM H01_SYUKKA ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" KAISYA_CD, DATA_NO, MEI_SEQ  ")

            '-----SQLの設定(一時DB_SUB)
            ds = New DataSet

            If m_cnnTempDB_Sub.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                ErrMsg = "一時DBのハンディ出荷検品データの読み込みに失敗しました。"
                Exit Sub
            End If

            spd_Syukka_Sheet.RowCount = 0

            If ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            spd_Syukka_Sheet.RowCount = ds.Tables(0).Rows.Count

            For lngRowCNT = 0 To ds.Tables(0).Rows.Count - 1
                drdr = ds.Tables(0).Rows(lngRowCNT)

                spd_Syukka_Sheet.Cells(lngRowCNT, 0).Text = CStr(drdr("KENPIN_SUMI_FL")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 1).Text = Com06_DayFmt(CStr(drdr("HAIT_YMD")).Trim)
                spd_Syukka_Sheet.Cells(lngRowCNT, 2).Text = CStr(drdr("DEN_NO")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 3).Text = CStr(drdr("TOKSK_CD")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 4).Text = CStr(drdr("TOKSK_NM1")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 5).Text = CStr(drdr("TOKSK_NM2")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 6).Text = CStr(drdr("LINE_NO")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 7).Text = CStr(drdr("HIN_CD")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 8).Text = CStr(drdr("HIN_NM1")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 9).Text = CStr(drdr("KIKAKU")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 10).Text = CStr(CInt(drdr("SUR")))
                spd_Syukka_Sheet.Cells(lngRowCNT, 11).Text = CStr(drdr("SOUKO_RM")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 12).Text = CStr(drdr("DATA_NO")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 13).Text = Com06_DayFmt(CStr(drdr("DEN_YMD")).Trim)
                spd_Syukka_Sheet.Cells(lngRowCNT, 14).Text = CStr(drdr("TUISEKI_FL")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 15).Text = CStr(drdr("KAISYA_CD")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, 16).Text = CStr(drdr("MEI_SEQ")).Trim
            Next

            spd_Syukka_Sheet.SetActiveCell(0, 0)
            Me.ActiveControl = CType(sender, Control)

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            'データセットの破棄
            If Not ds Is Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '*******************************************************************************
    '　機能：　出荷検品データの検品済フラグをONにする
    '　引数：　Sender    : イベントの発生元
    '　戻値：　なし
    '*******************************************************************************
    Private Sub btnKenpinOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKenpinOn.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim SelectedList() As FarPoint.Win.Spread.Model.CellRange
        Dim lngSelCnt As Integer                 '選択範囲ループカウンタ
        Dim lngRowCnt As Integer                 '選択範囲内の行カウンタ
        Dim lngCurrentRow As Integer             '現在の行
        Dim ErrMsg As String = ""
        Dim strAns() As String
        Dim i As Integer

        Dim strDataNo As String
        Dim strLineNo As String
        Dim strHinName As String
        Dim strMeiSeq As String
        Dim strKaisyaCd As String
        Dim decSur As Decimal

        Try
            ''行が追加可能な場合は選択範囲を取得
            SelectedList = spd_Syukka_Sheet.GetSelections
            If SelectedList.Length = 0 Then Exit Sub

            If MessageBox.Show("出荷検品ﾃﾞｰﾀを更新してよろしいですか？", "ハンディ連携処理", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                '選択した行の数だけループする
                For lngSelCnt = 0 To SelectedList.Length - 1
                    For lngRowCnt = 0 To SelectedList(lngSelCnt).RowCount - 1
                        lngCurrentRow = SelectedList(lngSelCnt).Row + lngRowCnt

                        strDataNo = spd_Syukka_Sheet.Cells(lngCurrentRow, 12).Text      '売上ﾃﾞｰﾀ№
                        strLineNo = spd_Syukka_Sheet.Cells(lngCurrentRow, 6).Text       '行№
                        strHinName = spd_Syukka_Sheet.Cells(lngCurrentRow, 8).Text      '品名
                        strMeiSeq = spd_Syukka_Sheet.Cells(lngCurrentRow, 16).Text      '明細ｼｰｹﾝｽ№
                        strKaisyaCd = spd_Syukka_Sheet.Cells(lngCurrentRow, 15).Text    '会社ｺｰﾄﾞ
                        decSur = CDec(spd_Syukka_Sheet.Cells(lngCurrentRow, 10).Text)   '数量

                        If CInt(spd_Syukka_Sheet.Cells(lngCurrentRow, 14).Text) = 1 Then    '追跡ﾌﾗｸﾞがON

                            '追跡番号の入力をお願いする
                            strAns = InputBox("データNo＝" & strDataNo & "、行No＝" & strLineNo & "、品名＝" & strHinName & vbCrLf & _
                                            "の追跡番号をカンマ区切りで" & CStr(decSur) & "個入力してください", "追跡番号指定").Split(","c)
                            If strAns.Length <> decSur Then
                                ErrMsg = "指定された追跡番号が出荷数と一致しないため更新処理を中止しました"
                                Exit Sub
                            End If

                            '一時DBに追跡データをインサートする
                            For i = 0 To strAns.Length - 1
                                strSQL.Length = 0
                                strSQL.AppendLine("INSERT INTO H03_TUISEKI (KAISYA_CD,SYORI_FL,DATA_NO,MEI_SEQ,TUISEKI_CD) ")
                                strSQL.AppendLine("VALUES ('" & strKaisyaCd.Replace("'", "''") & "', 0, " & ToSqlNumber(strDataNo) & ", " & ToSqlNumber(strMeiSeq) & ",'" & strAns(i).Replace("'", "''") & "'); ")
                                '-----SQL実行(一時DB_SUB)
                                If m_cnnTempDB_Sub.RunSql(strSQL.ToString, 0) < 0 Then
                                    ErrMsg = "一時DBの追跡番号データへの追加に失敗しました。(売上データNo=" & strDataNo & "、行No=" & strLineNo & "、追跡番号=" & strAns(i) & "、会社ｺｰﾄﾞ=" & strKaisyaCd & ")"
                                    Exit Sub
                                End If
                            Next
                        End If

                        strSQL.Length = 0
                        strSQL.AppendLine("UPDATE H01_SYUKKA SET ")
                        strSQL.AppendLine(" KENPIN_SUMI_FL = 1 ")
                        strSQL.AppendLine("WHERE ")
                        strSQL.AppendLine(" DATA_NO = " & ToSqlNumber(strDataNo) & " AND ")
                        strSQL.AppendLine(" MEI_SEQ = " & ToSqlNumber(strMeiSeq) & " AND ")
                        strSQL.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")

                        '-----SQL実行(一時DB_SUB)
                        If m_cnnTempDB_Sub.RunSql(strSQL.ToString, 0) < 0 Then
                            ErrMsg = "一時DBのハンディ出荷検品データの検品済みﾌﾗｸﾞ更新に失敗しました。(売上データNo=" & strDataNo & "、行No=" & strLineNo & "、会社ｺｰﾄﾞ=" & strKaisyaCd & ")"
                            Exit Sub
                        End If
                    Next
                Next

                spd_Syukka_Sheet.RowCount = 0
            End If

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '*******************************************************************************
    '　機能：　出荷検品データの削除
    '　引数：　Sender    : イベントの発生元
    '　戻値：　なし
    '*******************************************************************************
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete_Syukka.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim SelectedList() As FarPoint.Win.Spread.Model.CellRange
        Dim lngSelCnt As Integer                 '選択範囲ループカウンタ
        Dim lngRowCnt As Integer                 '選択範囲内の行カウンタ
        Dim lngCurrentRow As Integer             '現在の行
        Dim ErrMsg As String = ""

        Dim strDataNo As String
        Dim strLineNo As String
        Dim strKaisyaCd As String

        Try
            ''行が追加可能な場合は選択範囲を取得
            SelectedList = spd_Syukka_Sheet.GetSelections

            If SelectedList.Length = 0 Then Exit Sub

            If MessageBox.Show("選択中の出荷検品ﾃﾞｰﾀを削除してよろしいですか？", "ハンディ連携処理", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                '選択した行の数だけループする
                For lngSelCnt = 0 To SelectedList.Length - 1
                    For lngRowCnt = 0 To SelectedList(lngSelCnt).RowCount - 1
                        lngCurrentRow = SelectedList(lngSelCnt).Row + lngRowCnt

                        strDataNo = spd_Syukka_Sheet.Cells(lngCurrentRow, 12).Text      '売上データNo
                        strLineNo = spd_Syukka_Sheet.Cells(lngCurrentRow, 6).Text       '行№
                        strKaisyaCd = spd_Syukka_Sheet.Cells(lngCurrentRow, 15).Text    '会社ｺｰﾄﾞ

                        strSQL.Length = 0
                        strSQL.AppendLine("DELETE FROM H01_SYUKKA ")
                        strSQL.AppendLine("WHERE ")
                        strSQL.AppendLine(" KENPIN_SUMI_FL <> 1  AND ")
                        strSQL.AppendLine(" DATA_NO = " & ToSqlNumber(strDataNo) & " AND ")
                        strSQL.AppendLine(" LINE_NO = " & ToSqlNumber(strLineNo) & " AND ")
                        strSQL.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")

                        '-----SQL実行(一時DB_SUB)
                        If m_cnnTempDB_Sub.RunSql(strSQL.ToString, 0) < 0 Then
                            ErrMsg = "一時DBのハンディ出荷検品データの削除に失敗しました。(売上データNo=" & strDataNo & "、行No=" & strLineNo & "、会社ｺｰﾄﾞ=" & strKaisyaCd & ")"
                            Exit Sub
                        End If
                    Next
                Next

                spd_Syukka_Sheet.RowCount = 0
            End If

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
