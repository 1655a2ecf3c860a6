' Builds a daily sales report for a chosen range of slip months, an office and a department, then
' has an Excel macro turn it into a workbook. The constructor restores the window placement and
' the last output path from the program's ini file, and FormClosing writes them back. F10 runs the
' whole job in this order: FncErrCheck validates the month range, the save dialog picks the target
' file, and GetUriageItiran copies the screen values into m_Joken and fills m_ds. MakeExcelWkTxt
' then writes a Shift-JIS tab-separated work file with one row per day and a total row per month,
' and COM08_RunMacro runs the template macro on that file. SubChangeMode decides which footer
' function keys can be used, and after a normal load only F10 is enabled.
Imports GrapeCity.Win.Editors

Public Class SalesDailyReportForm

#Region "変数定義(各画面用)"

    Private Const C_STYLENAME_TEXT As String = "styText"               'テキスト・日付型・右寄 スタイル用
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"    'テキスト・日付型・右寄 スタイル用
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"       '通貨・数値型・書式設定 スタイル用

    ''' <summary>
    ''' Starts with a backslash because SubF10Syori appends it directly to gstrMyTmpDirNm to form
    ''' the work file path.
    ''' </summary>
    Private Const C_WK_TXTFILE_NM = "\wk_売上日計表.txt"       'ワークファイル（テキストファイル）
    ''' <summary>
    ''' Name of the macro in the template workbook; COM08_RunMacro calls it with the output path and
    ''' the work file path.
    ''' </summary>
    Private Const C_LST_MACRO_NM = "gSubLU82_MakeExcel"        'エクセル作成処理（マクロ）
    ''' <summary>
    ''' SubChangeMode sets this to the mode it was last given.
    ''' </summary>
    Private m_mode As MyMode  '画面の処理モード

    ''' <summary>
    ''' Holds the query results that SalesDataLoader.GetData fills. MakeExcelWkTxt reads the tables
    ''' "Yosan", "HaitKensu", "Rental", "NotRental", "Zei" and "HaitKin" by name. A new DataSet is
    ''' created for each fetch.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Full path of the output workbook. ReadIni loads it, SubF10Syori replaces it with the save
    ''' dialog's choice, and WriteIni stores it on close, so the dialog opens in the folder used the
    ''' last time.
    ''' </summary>
    Private m_filePath As String

    ''' <summary>
    ''' Template workbook file name, built in the constructor from the program ID and name and
    ''' looked up under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

#End Region


#Region " 画面の初期処理 "

    ''' <summary>
    ''' 画面初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Any exception message collected here is shown in Finally, and the dialog result is then
        ' marked Abort.
        Dim strMsg As String = ""
        Dim strBuf As String = ""

        InitializeComponent()

        Try
            '画面タイトル
            Me.Text = Me.lblFrmTitle.Text

            'データ入力／確定エリア表示制御
            Me.pnl1.Visible = False

            '画面の大きさ、位置
            Me.pnl1.Dock = DockStyle.Fill

            ' FormClosing stores WindowState as an integer, so a saved "2" matches
            ' FormWindowState.Maximized in the Select below. The lookup result must equal 0, and
            ' blank values are skipped.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 _
            And strBuf <> "" Then
                Select Case strBuf
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                    ' Only states other than Maximized and Minimized restore the saved size and
                    ' position.
                    Case Else
                        ' Each dimension is restored on its own, so a missing key leaves only that
                        ' value at its designer default.
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 _
                        And strBuf <> "" Then
                            Me.Width = CInt(strBuf)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 _
                        And strBuf <> "" Then
                            Me.Height = CInt(strBuf)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 _
                        And strBuf <> "" Then
                            Me.Top = CInt(strBuf)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 _
                        And strBuf <> "" Then
                            Me.Left = CInt(strBuf)
                        End If
                End Select
            End If

            'エクセルファイル名
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsm"

            '帳票出力条件初期化
            m_Joken.Initialize()

            '前回選択したエクセルファイルのパスを読む
            ReadIni()

            '画面の大きさ、位置
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            '伝票月初期値
            Me.txtDenYmFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Both ends default to the current month as six-digit yyyyMM, formatted with the
            ' invariant culture, so the text comparisons in FncErrCheck and txtDenYmFr_Validated
            ' order them as months.
            Me.txtDenYmTo.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '事業所名コンボボックス
            Call FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)
            ' Selects, in the combo just filled, the office held in gstrInpJigyou.
            FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, -1, 0)

            ' Department code and name start blank; GetUriageItiran copies them into m_Joken as
            ' they are.
            Me.txtBukaCd.Text = ""
            Me.lblBukaRm.Text = ""

        Catch ex As Exception
            ' The message holds the exception text plus the type and method name taken from the
            ' current stack frame.
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort marks a failed construction, in addition to the warning shown above.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub SalesDailyReportForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strMsg As String = ""
        Try
            '画面のアクティブ処理
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                ' When activation fails, the mode is never set, so pnl1 stays hidden as the
                ' constructor left it and no footer key is enabled.
                Exit Sub
            End If

            '次画面へのショートカットキーセット
            SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '処理モード:初期表示
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' After an exception the form falls into InitErr, which hides the input panel and
                ' disables F5 through F11.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

#End Region

#Region "イベント処理"

    ''' <summary>
    ''' Logs the close, stores the window state and bounds under the form's name for the constructor
    ''' to restore, then saves the last output path through WriteIni.
    ''' </summary>
    Private Sub SalesDailyReportForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '操作ログ書き込み
        Call FK01_WriteOpeLog("終了", "")

        '画面の大きさ、位置を記録
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CInt(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CInt(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CInt(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CInt(Me.Left))

        WriteIni()
    End Sub

    ''' <summary>
    ''' ショートカットキーの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SalesDailyReportForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a drop-down of the active control is open or while the form is
        ' disabled during processing; the Select below lists no key codes.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
        End Select

    End Sub

    ''' <summary>
    ''' Opens FRM_LU82_002 modally; Finally disposes it whether ShowDialog returned normally or
    ''' threw.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim StrErrMsg As String = ""
        Dim objNextFrm As FRM_LU82_002 = Nothing

        Try
            objNextFrm = New FRM_LU82_002

            objNextFrm.ShowDialog(Me)

        Catch ex As Exception
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If objNextFrm IsNot Nothing Then
                objNextFrm.Dispose()
                objNextFrm = Nothing
            End If

        End Try

    End Sub

#End Region

#Region "ファンクション"

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        ' Stays -255 unless every check passes; SubF10Syori only tests for a negative result.
        Dim iRtn As Integer = -255

        Try

            '伝票月From
            If Trim(Me.txtDenYmFr.Text) = "" Then
                Me.ActiveControl = Me.txtDenYmFr
                strMsg = "伝票月は必須入力です"
                GoTo Exit_Function
            End If

            '伝票月To
            If Trim(Me.txtDenYmTo.Text) = "" Then
                Me.ActiveControl = Me.txtDenYmTo
                strMsg = "伝票月は必須入力です"
                GoTo Exit_Function
            End If

            '伝票月From/To
            If Me.txtDenYmFr.Text > Me.txtDenYmTo.Text Then
                ' The check above compares the six-digit yyyyMM strings as text, which orders them
                ' as months; for example, From "202403" against To "202312" is rejected.
                Me.ActiveControl = Me.txtDenYmFr
                strMsg = "伝票月の範囲指定が不正です"
                GoTo Exit_Function
            End If

            iRtn = 0

' Each failed check jumps here with the focus already on the offending field. The message is shown
' once and then cleared, so Finally does not show it again.
Exit_Function:

            '異常終了時メッセージ表示
            If strMsg <> "" Then
                ' Re-enables the form and resets the wait cursor that SubF10Syori set before
                ' calling.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                strMsg = ""
            End If

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 売上一覧取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUriageItiran() As Integer

        Dim strMsg As String = ""
        ' Returns 0 only when both the holiday settings and the data load succeed; otherwise it
        ' returns -255 after showing the message here.
        Dim iRtn As Integer = -255

        Try
            '出力条件設定
            m_Joken.DenYmFr = Trim(Me.txtDenYmFr.Text)
            m_Joken.DenYmTo = Trim(Me.txtDenYmTo.Text)

            ' The combo item's Tag holds the office code and its Text the name. With no item
            ' selected this line throws, and the Catch reports it.
            m_Joken.JigyouCd = CType(Me.cboJigyou.SelectedItem.Tag, String)
            m_Joken.JigyouNm = Me.cboJigyou.SelectedItem.Text
            m_Joken.BukaCd = Trim(Me.txtBukaCd.Text)
            m_Joken.BukaNm = Trim(Me.lblBukaRm.Text)

            '運用情報から休日情報を取得
            If GetUnyo(strMsg) < 0 Then GoTo Exit_Function

            ' Drops the previous run's DataSet so a repeated F10 never mixes old tables into the
            ' new results.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' SalesDataLoader.GetData fills this fresh DataSet; a negative result skips setting
            ' iRtn to 0, and its message is shown in Finally.
            m_ds = New DataSet

            '売上日計表のデータを取得します。
            If SalesDataLoader.GetData(m_ds, strMsg) < 0 Then GoTo Exit_Function

            iRtn = 0

Exit_Function:

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 運用情報取得
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUnyo(ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255
        Dim strUnyoJyoho As String = ""

        Try
            ' Reads the "12Holiday" setting for "LU82" and stores the text as it is.
            ' MakeExcelWkTxt later converts it with CDbl and CInt, so it must be numeric. On a
            ' negative result iRtn keeps that value, and PO_ErrMsg carries the message back to
            ' GetUriageItiran.
            iRtn = FK01_GetUnyoInfoOne("LU82", String.Empty, "12Holiday", strUnyoJyoho, PO_ErrMsg, "", "", "")
            If iRtn < 0 Then
                GoTo Exit_Function
            Else
                m_Joken.Holiday12 = strUnyoJyoho
                ' Cleared so the second lookup starts from an empty string rather than the
                ' December value.
                strUnyoJyoho = ""
            End If

            ' The "1Holiday" value serves in MakeExcelWkTxt both as the divisor offset for January
            ' and as the number of leading January days that get no budget.
            iRtn = FK01_GetUnyoInfoOne("LU82", String.Empty, "1Holiday", strUnyoJyoho, PO_ErrMsg, "", "", "")
            If iRtn < 0 Then
                GoTo Exit_Function
            Else
                m_Joken.Holiday1 = strUnyoJyoho
            End If

            iRtn = 0

Exit_Function:

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        End Try

        Return iRtn

    End Function


    ''' <summary>
    ''' 画面の処理モードに合った表示／入力可否にする
    ''' </summary>
    ''' <param name="PI_Mode">処理モード(MyMode)</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            ' Both modes keep F5 to F9 and F11 disabled. They differ only in whether the input
            ' panel is visible and whether F10, the Excel output, can be pressed.
            Select Case PI_Mode

                Case MyMode.InitErr     '0:初期表示エラー

                    Me.pnl1.Visible = False

                    'フッタ部
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init        '1:初期表示

                    Me.pnl1.Visible = True

                    'フッタ部
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' F10 is the only key enabled here, and it starts the report through
                    ' SubF10Syori.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case Else
                    ' An unknown mode value produces a warning that names the value.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & PI_Mode & _
                             "  SubChangeModeプロシージャ"
            End Select

            '処理モードセット
            m_mode = PI_Mode

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                         New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                         New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region "ボタンイベント"

    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' F8ボタン押下時の処理(未使用)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""
        Dim strFilePath As String
        Dim strFileFolder As String
        Dim strFileName As String

        Try
            ' The form is disabled and the wait cursor set for the whole run. Every exit,
            ' including each early Exit Sub, passes through Finally, which restores both.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '-------------------------------------------------------
            '入力チェック
            '-------------------------------------------------------
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message, so strMsg is still empty and
                ' Finally adds nothing.
                Exit Sub
            End If

            '操作ログ書き込み
            Call FK01_WriteOpeLog("エクセル", "伝票月: " & Me.txtDenYmFr.Text & " ～ " & Me.txtDenYmTo.Text & ", 事業所: " & Me.cboJigyou.Text & ", 部課: " & Me.lblBukaRm.Text)

            'フォルダ取得+ファイル名設定
            strFileName = ""
            strFileFolder = ""

            ' Splits the last saved path so the dialog opens in that folder; the suggested file
            ' name below is fixed and not taken from the split.
            Call Com05_PathSeparate(m_filePath, strFileFolder, strFileName)

            'デフォルトファイルパス、ファイル名を設定
            Dim sfdFileSave As New SaveFileDialog
            sfdFileSave.FileName = "売上日計表.xlsx"
            sfdFileSave.InitialDirectory = strFileFolder
            sfdFileSave.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            sfdFileSave.FilterIndex = 1
            sfdFileSave.Title = "保存先のファイルを指定してください"
            If sfdFileSave.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            Else
                ' The chosen path is stored at once, so WriteIni saves it on close even if a later
                ' step fails.
                m_filePath = sfdFileSave.FileName
            End If

            ' 既存ファイル削除
            Try
                ' Removes any existing file at the chosen path before the macro writes it.
                ' File.Delete raises no error for a missing file, so only a locked or protected
                ' file stops the run here.
                System.IO.File.Delete(m_filePath)
            Catch ex As Exception
                strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            'デザインファイルチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            '進捗画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            ' The progress form has two steps, fetching and writing. MakeExcelWkTxt later resizes
            ' the bar to one count per day.
            m_frmSyori.SetBarValue(1, 0, 0)

            'データを取得します。
            If GetUriageItiran() < 0 Then
                Exit Sub
            Else
                Dim blnKensu As Boolean = False

                ' A row in any table from index 1 upward counts as a result; if none of them has
                ' rows, the run stops with the zero-result message.
                For ii = 1 To m_ds.Tables.Count - 1
                    If m_ds.Tables(ii).Rows.Count > 0 Then
                        blnKensu = True
                        Exit For
                    End If
                Next
                '一覧は0件なら
                If blnKensu = False Then
                    strMsg = "集計結果は０件でした。"
                    Exit Sub
                End If
            End If

            'エクセルワークファイル作成
            Dim strWkTxtFileNm As String = gstrMyTmpDirNm & C_WK_TXTFILE_NM

            ' Whether it succeeds or fails, MakeExcelWkTxt closes the progress form and sets
            ' m_frmSyori to Nothing, so the Finally below finds nothing left to close.
            If MakeExcelWkTxt(strWkTxtFileNm, m_filePath, strMsg) < 0 Then Exit Sub

            '自画面を最前面にする
            Call FK01_FncToTopGamen(Me.Handle, "")

            'エクセルVBA呼び出し
            If COM08_RunMacro(gstrXlsDirNm, m_ExcelTemplateNm, C_LST_MACRO_NM, m_filePath, strMsg, _
                              strWkTxtFileNm) <> 0 Then Exit Sub

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' Errors while closing the progress form are swallowed, so the form is still
            ' re-enabled and any pending message is shown.
            Try
                'プログレスバーを閉じる
                If m_frmSyori IsNot Nothing Then
                    '自画面を最前面にする
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    '''  F11ボタン押下時の処理(未使用)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "エクセルワークファイル作成処理"

    ''' <summary>
    '''   エクセルワークファイル作成
    ''' </summary>
    ''' <param name="PI_FmtTxtFileNm">エクセルOUTワークテキストファイル名(フルパス、文字列型)</param>
    ''' <param name="PI_FileNm">書式ファイル名(フルパス、文字列型)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(文字列型))</param>
    ''' <returns>成功=0、失敗=-1</returns>
    ''' <remarks></remarks>

    Private Function MakeExcelWkTxt(ByVal PI_FmtTxtFileNm As String, _
                                    ByVal PI_FileNm As String, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim strBuf As New System.Text.StringBuilder()
        ' Returns 0 only after every day row and the final total row are written; cancellation and
        ' exceptions leave -255.
        Dim iRtn As Integer = -255
        Dim dr() As DataRow

        Dim decHojo_kin As Decimal
        Dim decZei As Decimal

        ' Running totals for the current month: reset on the first day of each month and written
        ' out as that month's total row.
        Dim keiStr As KeiStruct

        ' Budget left to hand out this month: the YOSAN value times 1000, reduced by each day's
        ' share until the last share takes the remainder.
        Dim decCalcZoyo As Decimal

        ' Holds the per-day budget share computed at the start of each month, rounded down to a
        ' whole number.
        Dim decYosan As Decimal     '月額予算

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(m_Joken.kikan.Count, 0, 0)      'データ件数があらかじめ分からないので

            ' The work file is written in Shift-JIS and overwritten on each run. Its first line is
            ' the output workbook path, followed by a header for each month, one tab-separated row
            ' per day and a total row closing each month.
            Using objsw As New System.IO.StreamWriter(PI_FmtTxtFileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                objsw.WriteLine(PI_FileNm)

                ' m_Joken.kikan holds one date string per day, with yyyyMM in the first six
                ' characters and the day after them; m_Joken.youbi holds the matching weekday at
                ' the same index.
                For ii As Integer = 0 To m_Joken.kikan.Count - 1

                    strBuf.Length = 0
                    ' Subtotal and tax are per-day values, so they restart at zero for each row.
                    decHojo_kin = New Decimal
                    decZei = New Decimal

                    ' This month-change check runs before keiStr is reset, so the finished month's
                    ' totals are written first; the last month's totals are written after the
                    ' loop.
                    If ii <> 0 AndAlso m_Joken.kikan.Item(ii - 1).Substring(0, 6) <> m_Joken.kikan.Item(ii).Substring(0, 6) Then
                        objsw.WriteLine("")
                        objsw.WriteLine(Output_TukiGokei(keiStr))
                    End If

                    If ii = 0 OrElse m_Joken.kikan.Item(ii - 1).Substring(0, 6) <> m_Joken.kikan.Item(ii).Substring(0, 6) Then

                        keiStr.Initialize()

                        ' The header row holds "yyyy年MM月度", then the department name and the
                        ' office name, separated by tabs.
                        objsw.WriteLine(m_Joken.kikan.Item(ii).Substring(0, 4) & "年" & m_Joken.kikan.Item(ii).Substring(4, 2) & "月度" & vbTab & _
                                        m_Joken.BukaNm & vbTab & _
                                        m_Joken.JigyouNm)

                        ' Number of days in the month, taken from the year and month parts of the
                        ' date string; it is the base for the daily budget share.
                        Dim iDays As Integer = DateTime.DaysInMonth(CInt(m_Joken.kikan.Item(ii).Substring(0, 4)), CInt(m_Joken.kikan.Item(ii).Substring(4, 2)))          '月の日数

                        decCalcZoyo = 0
                        decYosan = 0

                        ' With no "Yosan" table, or no row for the month, both budget values stay
                        ' 0 and every day shows a budget of 0.
                        If m_ds.Tables("Yosan") IsNot Nothing Then

                            '月額予算
                            dr = m_ds.Tables("Yosan").Select("MON = '" & m_Joken.kikan.Item(ii).Substring(0, 6) & "' ")

                            If dr IsNot Nothing AndAlso dr.Length > 0 Then

                                decCalcZoyo = CDec(dr(0).Item("YOSAN")) * 1000

                                If dr(0).Item("MON").ToString.Substring(4, 2) = "12" Then
                                    ' December and January divide the budget by the days left
                                    ' after the holiday count; other months divide by all days.
                                    ' Example: YOSAN 310 gives 310000; in a 31-day ordinary month
                                    ' the share is 10000, while in December with Holiday12 = 3 the
                                    ' divisor is 28, giving 11071 after rounding down.
                                    decYosan = COM07_RoundDecimal(CDec(decCalcZoyo / (iDays - CDbl(m_Joken.Holiday12))), 0, Com07_RoundKbn.Down, False)
                                ElseIf dr(0).Item("MON").ToString.Substring(4, 2) = "01" Then
                                    decYosan = COM07_RoundDecimal(CDec(decCalcZoyo / (iDays - CDbl(m_Joken.Holiday1))), 0, Com07_RoundKbn.Down, False)
                                Else
                                    decYosan = COM07_RoundDecimal(decCalcZoyo / CDec(iDays), 0, Com07_RoundKbn.Down, False)
                                End If
                            End If
                        End If
                    End If

                    '日付
                    strBuf.Append(vbTab)                                                    '伝票月
                    ' Characters from position 6 onward are the day; the month column stays empty
                    ' on day rows.
                    strBuf.Append(m_Joken.kikan.Item(ii).Substring(6) & vbTab)             '伝票日
                    strBuf.Append(m_Joken.youbi.Item(ii) & vbTab)                         '曜日

                    'HaitKensu
                    dr = m_ds.Tables("HaitKensu").Select("DEN_YMD = '" & m_Joken.kikan.Item(ii) & "' ")

                    ' Only the first matching row for a date is used; a date with no row is
                    ' written as zeros and adds nothing to the totals.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        strBuf.Append(CDec(dr(0).Item("TENTO_KENSU")).ToString & vbTab)
                        strBuf.Append(CDec(dr(0).Item("UNSOU_KENSU")).ToString & vbTab)

                        keiStr.tentoKensu += CDec(dr(0).Item("TENTO_KENSU"))
                        keiStr.unsouKensu += CDec(dr(0).Item("UNSOU_KENSU"))
                    Else
                        strBuf.Append("0" & vbTab & "0" & vbTab)
                    End If

                    '予算売上額
                    If m_Joken.kikan.Item(ii).Substring(4, 2) = "01" Then
                        ' January days up to Holiday1 get no budget; with Holiday1 = 3, days 01 to
                        ' 03 show 0 and the spreading starts on day 04.
                        If CInt(m_Joken.kikan.Item(ii).Substring(6, 2)) > CInt(m_Joken.Holiday1) Then
                            ' A day takes the full daily share while at least two shares remain;
                            ' otherwise it takes whatever is left, so the rounding remainder lands
                            ' on one day.
                            If (decYosan * 2) <= decCalcZoyo Then
                                strBuf.Append(decYosan & vbTab)
                                keiStr.yosan += decYosan
                                keiStr.yosanRuikei += decYosan
                                decCalcZoyo -= decYosan
                            Else
                                strBuf.Append(decCalcZoyo & vbTab)
                                keiStr.yosan += decCalcZoyo
                                keiStr.yosanRuikei += decCalcZoyo
                            End If
                        Else
                            strBuf.Append(CDec(0) & vbTab)
                        End If
                    Else
                        ' Spreading stops once the remaining budget reaches 0. Example: 100000
                        ' over 30 days gives 3333 a day; days 1 to 29 take 3333 each, leaving
                        ' 3343, which day 30 takes because 6666 > 3343, for a total of 100000.
                        If decCalcZoyo <> 0 Then
                            If (decYosan * 2) <= decCalcZoyo Then
                                strBuf.Append(decYosan & vbTab)
                                keiStr.yosan += decYosan
                                keiStr.yosanRuikei += decYosan
                                decCalcZoyo -= decYosan
                            Else
                                strBuf.Append(decCalcZoyo & vbTab)
                                keiStr.yosan += decCalcZoyo
                                keiStr.yosanRuikei += decCalcZoyo
                                ' In the December example, days 1 to 27 take 11071 each, day 28
                                ' takes the remaining 11083, and days 29 to 31 show 0.
                                decCalcZoyo = 0
                            End If
                        Else
                            strBuf.Append(CDec(0) & vbTab)
                        End If
                    End If

                    '累計(予算)
                    strBuf.Append(keiStr.yosanRuikei & vbTab)
                    'rental_Kin,w_rental
                    dr = m_ds.Tables("Rental").Select("DEN_YMD = '" & m_Joken.kikan.Item(ii) & "' ")

                    ' The rental amounts, like the four NotRental amounts below, also add to
                    ' decHojo_kin, the day's subtotal before tax, which is written after the
                    ' NotRental columns.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        strBuf.Append(CDec(dr(0).Item("RENTAL_KIN")).ToString & vbTab)
                        strBuf.Append(CDec(dr(0).Item("W_RENTAL_KIN")).ToString & vbTab)
                        decHojo_kin += CDec(dr(0).Item("RENTAL_KIN"))
                        decHojo_kin += CDec(dr(0).Item("W_RENTAL_KIN"))

                        keiStr.rental += CDec(dr(0).Item("RENTAL_KIN"))
                        keiStr.w_rental += CDec(dr(0).Item("W_RENTAL_KIN"))
                    Else
                        strBuf.Append(0 & vbTab & 0 & vbTab)
                    End If

                    'NotRental
                    dr = m_ds.Tables("NotRental").Select("DEN_YMD = '" & m_Joken.kikan.Item(ii) & "' ")

                    ' The four NotRental amounts go in the same column order that Output_TukiGokei
                    ' uses for the total row.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        strBuf.Append(CDec(dr(0).Item("HANBAI_KIN")).ToString & vbTab)
                        strBuf.Append(CDec(dr(0).Item("SYURI_KIN")).ToString & vbTab)
                        strBuf.Append(CDec(dr(0).Item("SETUEI_KIN")).ToString & vbTab)
                        strBuf.Append(CDec(dr(0).Item("UNTIN_KIN")).ToString & vbTab)
                        decHojo_kin += CDec(dr(0).Item("HANBAI_KIN"))
                        decHojo_kin += CDec(dr(0).Item("SYURI_KIN"))
                        decHojo_kin += CDec(dr(0).Item("SETUEI_KIN"))
                        decHojo_kin += CDec(dr(0).Item("UNTIN_KIN"))

                        keiStr.hanbai += CDec(dr(0).Item("HANBAI_KIN"))
                        keiStr.syuri += CDec(dr(0).Item("SYURI_KIN"))
                        keiStr.setuei += CDec(dr(0).Item("SETUEI_KIN"))
                        keiStr.untin += CDec(dr(0).Item("UNTIN_KIN"))
                    Else
                        strBuf.Append(0 & vbTab & 0 & vbTab & 0 & vbTab & 0 & vbTab)
                    End If

                    '保証金内計
                    strBuf.Append(decHojo_kin.ToString & vbTab)

                    '税一括
                    dr = m_ds.Tables("Zei").Select("DEN_YMD = '" & m_Joken.kikan.Item(ii) & "' ")

                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        strBuf.Append(CDec(dr(0).Item("IKKATUZEI")).ToString & vbTab)
                        ' decZei is reset at the start of each day, so a day without a "Zei" row
                        ' adds no tax to the day total.
                        decZei = CDec(dr(0).Item("IKKATUZEI"))

                        keiStr.zei += CDec(dr(0).Item("IKKATUZEI"))
                    Else
                        strBuf.Append("0" & vbTab)
                    End If

                    '当日計
                    strBuf.Append((decHojo_kin + decZei).ToString & vbTab)
                    ' ruikei is a month-to-date total because keiStr is reset each month. The next
                    ' two columns are that total and its difference from the month-to-date budget;
                    ' for example, ruikei 25000 against yosanRuikei 30000 gives -5000.
                    keiStr.ruikei += CDec(decHojo_kin + decZei)

                    '累計
                    strBuf.Append(keiStr.ruikei.ToString & vbTab)

                    '予実差
                    strBuf.Append((keiStr.ruikei - keiStr.yosanRuikei).ToString & vbTab)

                    'HaitKin
                    dr = m_ds.Tables("HaitKin").Select("DEN_YMD = '" & m_Joken.kikan.Item(ii) & "' ")

                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        strBuf.Append(CDec(dr(0).Item("TENTO_KIN")).ToString & vbTab)
                        strBuf.Append(CDec(dr(0).Item("UNSOU_KIN")).ToString & vbTab)

                        keiStr.tentoKin += CDec(dr(0).Item("TENTO_KIN"))
                        keiStr.unsouKin += CDec(dr(0).Item("UNSOU_KIN"))
                    Else
                        strBuf.Append(0 & vbTab & 0 & vbTab)
                    End If

                    'テキストファイル１行出力
                    objsw.WriteLine(strBuf)

                    '進捗バー処理
                    m_frmSyori.CountUp(1)

                    '中止ボタンが押された場合
                    Application.DoEvents()
                    ' DoEvents lets the progress form handle a click on its cancel button. Leaving
                    ' through GoTo closes the writer via Using and returns -255 with the cancel
                    ' message, leaving a partly written work file.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo Exit_Function
                    End If

                Next

                ' Total row for the final month, since no month change follows it; if kikan is
                ' empty, no header is written and this row shows only zeros.
                objsw.WriteLine("")
                objsw.WriteLine(Output_TukiGokei(keiStr))

            End Using

            iRtn = 0

Exit_Function:

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            Try
                ' The progress form is closed here on every outcome, not by the caller.
                If m_frmSyori IsNot Nothing Then
                    'プログレスバーを閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 月計文字列を作成
    ''' </summary>
    ''' <param name="PI_Kei">月の計(KeiStruct)</param>
    ''' <returns>月計の文字列</returns>
    ''' <remarks></remarks>
    Private Function Output_TukiGokei(ByRef PI_Kei As KeiStruct) As String

        ' Builds the total row with the same column positions as a day row, with the 合計 label in
        ' the day column. Because each day adds the same amounts to the component totals and to
        ' ruikei, the subtotal-plus-tax column equals ruikei at the end of the month.
        Dim strBuf As New System.Text.StringBuilder

        strBuf.Append(vbTab)                        '伝票月
        strBuf.Append("合計" & vbTab & vbTab)       '伝票日,曜日
        strBuf.Append(PI_Kei.tentoKensu & vbTab)
        strBuf.Append(PI_Kei.unsouKensu & vbTab)
        strBuf.Append(PI_Kei.yosan & vbTab)
        strBuf.Append(PI_Kei.yosanRuikei & vbTab)
        strBuf.Append(PI_Kei.rental & vbTab)
        strBuf.Append(PI_Kei.w_rental & vbTab)
        strBuf.Append(PI_Kei.hanbai & vbTab)
        strBuf.Append(PI_Kei.syuri & vbTab)
        strBuf.Append(PI_Kei.setuei & vbTab)
        strBuf.Append(PI_Kei.untin & vbTab)
        strBuf.Append(CDec(PI_Kei.rental + PI_Kei.w_rental + PI_Kei.hanbai + _
                                     PI_Kei.syuri + PI_Kei.setuei + PI_Kei.untin) & vbTab)
        strBuf.Append(PI_Kei.zei & vbTab)
        strBuf.Append(CDec(PI_Kei.rental + PI_Kei.w_rental + PI_Kei.hanbai + _
                                     PI_Kei.syuri + PI_Kei.setuei + PI_Kei.untin + PI_Kei.zei) & vbTab)
        strBuf.Append(PI_Kei.ruikei & vbTab)
        strBuf.Append(CDec(PI_Kei.ruikei - PI_Kei.yosanRuikei) & vbTab)
        strBuf.Append(PI_Kei.tentoKin & vbTab)
        strBuf.Append(PI_Kei.unsouKin & vbTab)

        Return strBuf.ToString

    End Function

#End Region

#Region "日付型コントロールのValidated前カーソルが移動した時"

    Private Sub txtDenYmFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmFr.Validated

        ' Only the From field triggers this. When To is earlier than From it is moved up; for
        ' example, From 202405 with To 202403 sets To to 202405, so the range then passes
        ' FncErrCheck's order check.
        If sender Is Me.txtDenYmFr Then
            Dim objTxtFr As Ctl_GcColorDate_NoFormat = txtDenYmFr
            Dim objTxtTo As Ctl_GcColorDate_NoFormat = txtDenYmTo

            If Trim(objTxtTo.Text) < Trim(objTxtFr.Text) Then
                objTxtTo.Text = objTxtFr.Text
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' 設定値読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        Dim strBuf As String = ""
        Dim iRtn As Integer = -255

        Try
            m_filePath = ""
            ' Any non-negative lookup result is accepted, even with a blank value; a blank path
            ' then falls back to 売上日計表.xlsx in the program's temp folder.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiFilePath", strBuf) >= 0 Then
                m_filePath = strBuf
            End If
            If m_filePath = "" Then
                Call Com05_PathBuild(gstrMyTmpDirNm, "売上日計表.xlsx", m_filePath)
            End If

            iRtn = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 設定値保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim iRtn As Integer = -255

        Try
            ' Saves whatever m_filePath holds at close, including a path chosen in a run that
            ' later failed.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZenkaiFilePath", m_filePath)

            iRtn = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return iRtn

    End Function

#Region "内部用データ構造体"

    ''' <summary>
    '''   内部処理用構造体
    ''' </summary>
    Public Structure KeiStruct

        '項目定義
        Dim tentoKensu As Decimal
        Dim unsouKensu As Decimal
        Dim yosan As Decimal
        Dim yosanRuikei As Decimal
        Dim rental As Decimal
        Dim w_rental As Decimal
        Dim hanbai As Decimal
        Dim syuri As Decimal
        Dim setuei As Decimal
        Dim untin As Decimal
        Dim zei As Decimal
        Dim ruikei As Decimal
        Dim tentoKin As Decimal
        Dim unsouKin As Decimal

        ''' <summary>
        ''' 月計構造体を初期化する
        ''' </summary>
        Public Sub Initialize()

            ' Zeroing every field restarts both the month's sums and the month-to-date values
            ' ruikei and yosanRuikei.
            tentoKensu = 0
            unsouKensu = 0
            yosan = 0
            yosanRuikei = 0
            rental = 0
            w_rental = 0
            hanbai = 0
            syuri = 0
            setuei = 0
            untin = 0
            zei = 0
            ruikei = 0
            tentoKin = 0
            unsouKin = 0

        End Sub

    End Structure

#End Region
    '================================================================
    '   列挙体定義
    '================================================================
#Region "処理モード定義"

    ''' <summary>
    ''' 処理モード定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode

        ''' <summary>
        ''' InitErr hides the input panel; Load switches to it when it catches an exception.
        ''' </summary>
        InitErr = 0     '初期表示エラー
        Init = 1        '初期表示モード
    End Enum

#End Region

End Class
