''' <summary>
''' Dialog that deletes every row of one chosen company code from each database table that has a
''' KAISYA_CD column. The constructor fills the company combo box, and the OK handler then runs
''' these checks in order: a company is selected, it is not the logged-in company, no terminal is
''' active for it, the delete password matches, and two confirmations are answered. After that it
''' writes an operation log, fills m_sTableNmLst through GetDelKaista_TableNm, and calls
''' DelKaistaData between BeginTrans and Commit on m_clsKaisya.m_Com01. The list must be filled
''' before the delete step, which only walks it. Errors are collected into a message that each
''' Finally block shows.
''' </summary>
Public Class frmDelKaisyaData

    ''' <summary>
    ''' Names of the tables to purge. GetDelKaista_TableNm rebuilds it on every run, and
    ''' DelKaistaData reads it in list order.
    ''' </summary>
    Private m_sTableNmLst As New List(Of String)()

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""
        Dim ds As DataSet = Nothing

        Try

            m_clsKaisya = New CLS_M02_Kaisya(gcnnMain)

            ds = New DataSet

            ' Only a zero return from GetKaisya counts as success. Each item is built as
            ' code:name, e.g. code 001 and name Head give "001:Head", which btnOK_Click later
            ' splits at the first colon.
            If m_clsKaisya.GetKaisya(ds, "", sErrMsg) = 0 Then

                '会社コンボボックス作成
                cboDelKaisya.Items.Add("")
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    cboDelKaisya.Items.Add(CStr(ds.Tables(0).Rows(i).Item("KAISYA_CD")) & ":" & CStr(ds.Tables(0).Rows(i).Item("KAISYA_NM")))
                Next
                ds.Dispose()
                ds = Nothing

            Else
                ' The blank first entry is kept in both branches, and blank text is rejected when
                ' OK is pressed.
                cboDelKaisya.Items.Add("")
            End If

            Me.txtPassword.Text = ""

            'ショートカットの設定
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

        Catch ex As Exception
            ' A StackTrace created here has this constructor as frame 0, so the message names this
            ' type and method.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' A non-empty message comes either from the Catch or from whatever GetKaisya put into
            ' sErrMsg; in both cases it is shown and the dialog result becomes Abort.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#Region "キーイベント"
    ''' <summary>
    ''' ファンクションキー判定処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmDelKaisyaData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Escape acts like the close button and F5 like the execute button; both handlers are
        ' called with Nothing arguments, which they do not read.
        Select Case e.KeyCode
            Case Keys.Escape

                'キャンセルボタン押下処理
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                '実行ボタン押下処理
                Call btnOK_Click(Nothing, Nothing)

            Case Else

        End Select

    End Sub
#End Region
    ''' <summary>
    ''' 実行ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim sErrMsg As String = ""
        Dim LoginKaisyaCode As String = gstrKaiCd
        ' Finally uses blnRet to decide whether the form closes. Validation stops set it to False
        ' so the form stays open for correction, while success, exceptions, failed reads and a
        ' declined password retry leave it True.
        Dim blnRet As Boolean = True
        Dim delKaisyaCode As String = ""
        ' True only between a successful BeginTrans and Commit; Finally calls RollBack while it is
        ' still set.
        Dim blnTransFlg As Boolean
        Dim dsTanmatu As DataSet = Nothing

        Try

            If cboDelKaisya.Text = "" Then
                MessageBox.Show("削除する会社を選択してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = cboDelKaisya
                blnRet = False
                Exit Sub
            End If

            ' Takes the text before the first colon as the company code, e.g. "001:Head" gives
            ' "001".
            delKaisyaCode = cboDelKaisya.Text.Substring(0, cboDelKaisya.Text.IndexOf(":"))

            If delKaisyaCode = gstrKaiCd Then
                MessageBox.Show("ログイン中の会社データは削除できません", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = cboDelKaisya
                blnRet = False
                Exit Sub
            End If


            'ユーザの稼働状況取得
            dsTanmatu = New DataSet
            ' On a negative return, any text the call put into sErrMsg is shown by Finally, and
            ' the form closes because blnRet is still True.
            If FncRead_C01_TANMATU(dsTanmatu, sErrMsg) < 0 Then
                Exit Sub
            End If

            Dim useCnt As Integer = 0

            ' Counts terminal rows that are active and logged in to the target company; a single
            ' match is enough to refuse the delete.
            For i As Integer = 0 To dsTanmatu.Tables(0).Rows.Count - 1
                If CInt(dsTanmatu.Tables(0).Rows(i).Item("ACTKBN")) = C_ACTKBN_ACTIVE And CStr(dsTanmatu.Tables(0).Rows(i).Item("KAISYA_CD")) = delKaisyaCode Then
                    useCnt += 1
                End If
            Next

            If useCnt <> 0 Then
                MessageBox.Show("削除対象の会社データでログインしているユーザーがいる為、削除できません。" & vbCrLf & "メニューのその他→端末稼働状況から該当のユーザーを確認してください。", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = cboDelKaisya
                blnRet = False
                Exit Sub
            End If

            If Me.txtPassword.Text = "" Then
                MessageBox.Show("パスワードを入力してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = Me.txtPassword
                blnRet = False
                Exit Sub
            ElseIf Me.txtPassword.Text <> GetDelPassword() Then
                If MessageBox.Show("パスワードが違います。" & vbCrLf & "もう一度入力しますか？", "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Me.ActiveControl = Me.txtPassword
                    blnRet = False
                    Exit Sub
                Else
                    blnRet = True
                    Exit Sub
                End If
            End If

            ' Both confirmations default to No (Button2), so pressing Enter cancels; a No puts
            ' focus back on the combo box and keeps the form open.
            If MessageBox.Show("【" & cboDelKaisya.Text & "】の会社データを削除します。" & vbCrLf & "よろしいですか？", "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = cboDelKaisya
                blnRet = False
                Exit Sub
            End If

            If MessageBox.Show("削除した会社データは元に戻せません。" & vbCrLf & "処理を続行しますか？", "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = cboDelKaisya
                blnRet = False
                Exit Sub
            End If

            'オペログ取得
            FK01_WriteOpeLog("削除", "会社データ削除, 対象: " & cboDelKaisya.Text)

            '削除対象テーブル名称リスト作成
            If GetDelKaista_TableNm(sErrMsg) <> 0 Then
                ' The log is written before the table list is read. A 15 return leaves sErrMsg
                ' empty and closes silently, while -255 shows the message and closes.
                Exit Sub
            End If

            'トランザクション開始
            If m_clsKaisya.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                ' blnTransFlg is still False here, so Finally shows this message without calling
                ' RollBack.
                sErrMsg = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If
            ' Set only after BeginTrans succeeded, so Finally rolls back only a transaction that
            ' was actually started.
            blnTransFlg = True

            'データ削除処理
            If DelKaistaData(delKaisyaCode, sErrMsg) <> 0 Then
                ' A nonzero result leaves blnTransFlg True, so Finally calls RollBack over the
                ' deletes already run.
                Exit Sub
            End If

            m_clsKaisya.m_Com01.Commit()
            ' Cleared right after Commit so Finally does not call RollBack on committed work.
            blnTransFlg = False

            MessageBox.Show("【" & cboDelKaisya.Text & "】の会社データを削除しました。", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            If dsTanmatu IsNot Nothing Then
                Try
                    dsTanmatu.Dispose()
                    dsTanmatu = Nothing
                Catch ex As Exception

                End Try
            End If

            ' The error is shown before the rollback and before the form closes.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'トランザクション開始時にエラーでないかチェック
            If blnTransFlg = True Then
                'コミットされていないトランザクションがあればロールバックする
                m_clsKaisya.m_Com01.RollBack()
                blnTransFlg = False
            End If

            If blnRet Then
                Me.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ジ閉じるボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' 削除対象のテーブル名称をリストに格納する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 0:正常
    ''' 15:対象なし
    ''' -255:エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function GetDelKaista_TableNm(ByRef PO_ErrMsg As String) As Integer

        ' Defaults to -255, so an exception or an early exit reports an error unless a later step
        ' replaces the value.
        GetDelKaista_TableNm = -255

        Dim oCom01Err As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Cleared first so that repeated executions do not add duplicate names.
            m_sTableNmLst.Clear()

            sb.Length = 0

            ' Queries the SQL Server catalog views sys.tables and sys.columns for tables with a
            ' column named KAISYA_CD. DISTINCT keeps one row per table name, and ORDER BY makes
            ' the deletes run in alphabetical table order.
            sb.AppendLine("SELECT DISTINCT TABLE_NAME from ( ")
            sb.AppendLine("SELECT ")
            sb.AppendLine("TBL.name AS TABLE_NAME, ")
            sb.AppendLine("COL.name AS COLUMN_NAME ")
            sb.AppendLine("FROM sys.tables AS TBL ")
            sb.AppendLine("INNER JOIN sys.columns AS COL ON ")
            sb.AppendLine("COL.object_id = TBL.object_id ")
            sb.AppendLine(") ")
            sb.AppendLine("AS S1 ")
            sb.AppendLine("WHERE   ")
            sb.AppendLine("COLUMN_NAME = 'KAISYA_CD' ")
            sb.AppendLine("ORDER BY TABLE_NAME ")

            ds = New DataSet
            oCom01Err = gcnnMain.ExecuteAdapter(sb.ToString, ds, "")

            ' Inv maps to 15 and leaves PO_ErrMsg empty, so the caller exits without an error
            ' dialog.
            Select Case oCom01Err
                Case Com01Def.Com01Err.Inv

                    GetDelKaista_TableNm = 15

                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '正常の場合、以下の処理へ
                Case Else

                    ' Any other code keeps the -255 return and passes this message to the caller.
                    PO_ErrMsg = "削除するテーブル情報の取得に失敗しました"

                    Exit Function

            End Select

            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                m_sTableNmLst.Add(ds.Tables(0).Rows(i)("TABLE_NAME").ToString)
            Next
            GetDelKaista_TableNm = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function
    ''' <summary>
    ''' データの削除処理を行う
    ''' </summary>
    ''' <param name="PI_KAISYA_CD">会社コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 0:正常
    ''' 15:対象なし
    ''' -255:エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function DelKaistaData(ByVal PI_KAISYA_CD As String, ByRef PO_ErrMsg As String) As Integer

        ' Defaults to -255, so only a completed loop reports success.
        DelKaistaData = -255

        Dim oCom01Err As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' The progress window is created before the first delete, and Finally disposes it on
            ' every outcome.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"会社データ削除中"})

            For i As Integer = 0 To m_sTableNmLst.Count - 1

                sb.Length = 0

                ' Builds one DELETE per table. The table name is bracket-quoted with ] doubled,
                ' and the code literal has ' doubled, e.g. code O'K becomes 'O''K'.
                sb.AppendLine("DELETE FROM [" & m_sTableNmLst.Item(i).Replace("]", "]]") & "] WHERE KAISYA_CD = " & "'" & PI_KAISYA_CD.Replace("'", "''") & "'")

                ds = New DataSet
                oCom01Err = gcnnMain.RunSql(sb.ToString, 0)

                Select Case oCom01Err
                    ' Stops at the current table and returns 15 with no message; deletes already
                    ' run stay inside the caller's open transaction.
                    Case Com01Def.Com01Err.Inv

                        DelKaistaData = 15

                        Exit Function

                    Case Com01Def.Com01Err.Ok
                        '正常の場合、以下の処理へ
                    Case Else

                        ' Other codes also stop the loop, returning -255 with this message, so the
                        ' caller rolls back.
                        PO_ErrMsg = "テーブルの削除に失敗しました"

                        Exit Function

                End Select

                ' Progress is reported as i of Count-1, e.g. with 5 tables the passes report 0
                ' through 4 of 4.
                m_frmSyori.ShowProgress(0, i, m_sTableNmLst.Count - 1)

            Next

            ' Reached only after every listed table was processed without a stop.
            DelKaistaData = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
            Try
                ' Disposed and cleared whether the loop finished, stopped or threw.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Dispose()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

End Class
