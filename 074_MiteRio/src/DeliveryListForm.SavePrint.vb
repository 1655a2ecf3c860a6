' Handles the save, print and Excel-export keys of the delivery schedule list form. F5 collects
' every grid row whose first column is 1 into a list of DeliveryRow values, hands it to
' Kosin_D91_HAISO, then disables F5 and re-runs the search. F10 first forces a save if F5 is still
' enabled, and F11 asks for a target file. Both then set the shared layout fields (m_DocNm,
' m_DSN_START_ROW, m_DSN_PAGEROW, m_DSN_MEISAI_CNT, m_XLS_SHEET_NM) before calling PrintCommon,
' because PrintData_Haiso reads those fields while filling XlsxReport1. The progress window
' m_frmSyori is opened in PrintCommon and closed either there or in the callers' Finally blocks,
' and the finished document is fetched from XlsxReport1 by m_DocNm to preview, print or export.
Partial Public Class DeliveryListForm
    Inherits FRM_COM01_001

#Disable Warning BC42105 ' 関数はすべてのコード パスの値を返すわけではありません

    ''' <summary>
    ''' Macro workbook name used after an Excel export; it is passed to COM08_RunMacro2 together
    ''' with gstrXlsDirNm.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"       'Excel編集後Vbreportマクロ格納ファイル名

    ''' <summary>
    ''' Returns C_NORMAL when at least one C14_ACTIVE_PG row matches, C_ERROR_NOTFOUND when none
    ''' does, and C_ERROR for a blank id, a read failure or an exception. The HWND value itself is
    ''' not handed back.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        '機能：Windowハンドルを取得する
        '引数：PI_PgId ...... (I) PGID
        '       PO_ErrMsg ... (O) エラーメッセージ
        '戻値：0 ...... 該当あり
        '     ：15 ..... 該当なし

        Dim Com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim DS_Handle As DataSet = Nothing
        ' Starts as C_ERROR so every early Exit Try that does not set a code reports an error.
        Dim intRtn As Integer = C_ERROR
        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            ' The id is trimmed first, so an id made only of spaces also counts as missing.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '取得SQL
            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled in each value so the value can sit inside a quoted SQL
            ' literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            DS_Handle = New DataSet
            Com01 = gcnnMain.ExecuteAdapter(strSQL, DS_Handle, "")

            ' Negative adapter results are read failures. Inv is checked separately below as the
            ' no-rows case.
            If Com01 < 0 Then                               '処理エラー
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' No rows is not shown to the user, because PO_ErrMsg stays empty and the Finally
            ' block only shows non-empty messages.
            If Com01 = Com01Def.Com01Err.Inv Then     '該当なし
                intRtn = C_ERROR_NOTFOUND
                Exit Try
            End If

            '正常時はこのまま抜ける
            intRtn = C_NORMAL

        Catch ex As System.Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with this
            ' class and method name.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally

            ' Every error path ends up here, so the caller only has to look at the return code.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Saves the edited grid rows and then refreshes the list. SubF10Syori decides whether the save
    ''' succeeded by checking whether F5 is still enabled afterwards.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        '機能：一覧の更新
        '引数：なし
        '戻値：なし

        Dim strErrMsg As String = ""
        Dim lstdata As New List(Of DeliveryData.DeliveryRow)
        Dim jyu As New DeliveryData.DeliveryRow

        Try
            HideEditor(True)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("更新", _
                                "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)

            ' Only rows whose column 0 value is 1 are collected. All other rows are left out of
            ' the update.
            For i As Integer = 0 To Me.spd1_Sheet1.RowCount - 1
                'セル初期化
                jyu.Initialize()
                ' The CInt conversions here and below throw on non-numeric cell values. The Catch
                ' block turns that into the error message.
                If CInt(Me.spd1_Sheet1.Cells(i, 0).Value) = 1 Then
                    '新規区分
                    jyu.NEW_KBN = CInt(Me.spd1_Sheet1.Cells(i, 2).Value)
                    'ﾃﾞｰﾀNO
                    jyu.DATA_NO = CInt(Me.spd1_Sheet1.Cells(i, 3).Value)
                    '伝票番号
                    jyu.DEN_BNR_CD = CInt(Me.spd1_Sheet1.Cells(i, 6).Value)
                    '入出荷区分
                    jyu.OUT_IN_KBN = CInt(Me.spd1_Sheet1.Cells(i, 4).Value)
                    '配送日
                    jyu.HAISO_YMD = Me.spd1_Sheet1.Cells(i, 11).Text.Trim.Replace("/", "")
                    '配送No
                    jyu.HAISO_NO = CInt(Me.spd1_Sheet1.Cells(i, 12).Value)
                    '配送順
                    jyu.HAISO_SORT_NO = CInt(Me.spd1_Sheet1.Cells(i, 13).Value)
                    '配送時刻
                    jyu.HAISO_TIME = Me.spd1_Sheet1.Cells(i, 14).Text
                    '配送担当者コード
                    jyu.HAISO_TAN_CD = Me.spd1_Sheet1.Cells(i, 15).Text
                    '配送メモ(1)
                    jyu.HAISO_MEMO1 = Me.spd1_Sheet1.Cells(i, 17).Text
                    '配送メモ(2)
                    jyu.HAISO_MEMO2 = Me.spd1_Sheet1.Cells(i, 18).Text
                    'MESSAGE
                    jyu.MESSAGE = "配送日："
                    ' The text is built as "配送日：<date> [<col 7>] 配送No.<no> 配送順.<order> <col 9>No.
                    ' <DenNo>", using the trimmed display text of each cell.
                    jyu.MESSAGE += Me.spd1_Sheet1.Cells(i, 11).Text.Trim
                    jyu.MESSAGE += " [" & Me.spd1_Sheet1.Cells(i, 7).Text.Trim & "] "
                    jyu.MESSAGE += "配送No." & Me.spd1_Sheet1.Cells(i, 12).Text.Trim
                    jyu.MESSAGE += " 配送順." & Me.spd1_Sheet1.Cells(i, 13).Text.Trim
                    jyu.MESSAGE += " " & Me.spd1_Sheet1.Cells(i, 9).Text.Trim _
                                    & "No. " & Me.spd1_Sheet1.Cells(i, enmCol.DenNo).Text.Trim
                    '配列へ格納
                    lstdata.Add(jyu)
                End If
            Next
            '更新処理へ
            If Kosin_D91_HAISO(lstdata, strErrMsg) < 0 Then
                ' When the update returns a negative result, F5 stays enabled and the list is not
                ' refreshed. Any message placed in strErrMsg is shown by the Finally block.
                Exit Try
            End If
            ' ボタンの変更
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

            ' The form is re-enabled before the search, so the refreshed list runs on an enabled
            ' form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            btnSearch_Click(Nothing, Nothing)

        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6 through F9 are overridden with empty bodies, so those keys do nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints or previews each enabled report type. Unsaved edits are saved first, the default
    ''' printer is switched for each type and then restored in Finally.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        '機能：印刷
        '引数：なし
        '戻値：なし
        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        ' Only report type 0 is switched on for printing. Type 1 is always skipped in the loop
        ' below.
        Dim blIsShowPT() As Boolean = {True, False}

        Try
            HideEditor(True)
            ' F5 being enabled means there are unsaved edits. The prompt's default button is No,
            ' so pressing Enter cancels the print.
            If btnF5.Enabled = True Then

                '保存されていない時の処理
                If MessageBox.Show("データが保存されていません。保存後に印刷されますがよろしいですか？", _
                                   "入出荷予定表", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Try
                Else

                    'データ更新処理へ
                    SubF5Syori()
                    ' F5 is still enabled when the save did not succeed, so printing stops here.
                    If btnF5.Enabled = True Then
                        Exit Try
                    End If

                End If
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The template is checked here before any printer switching. PrintCommon checks it
            ' again.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            For intShowPTCount As Integer = 0 To 1

                If (m_Joken.chkGetOut = False And m_Joken.chkGetIn = False) Then   '倉庫出庫指示、仕入返品のチェックが両方外されているとき対象データなしのため処理をスキップ
                    Continue For
                End If

                If blIsShowPT(intShowPTCount) = False Then
                    Continue For
                End If

                Dim strZenkaiPrinterNm As String = ""
                Dim isWanPrinter As Boolean = False
                Dim strDefoPrinterNm As String = ""

                ' Type 0 allows 16 records per page. PrintData_Haiso moves 3 rows per record, so a
                ' page holds 16 × 3 = 48 rows.
                If intShowPTCount = 0 Then
                    m_DocNm = C_XLS_SHEET_NM1 'グローバル変数に代入
                    m_DSN_START_ROW = C_DSN_START_ROW1             '定数：帳票の表の開始行(0base)
                    m_DSN_PAGEROW = C_DSN_PAGEROW1                 '１ページの行数
                    m_DSN_MEISAI_CNT = 16                          '１ページの明細数
                    m_XLS_SHEET_NM = C_XLS_SHEET_NM1

                Else
                    m_DocNm = C_XLS_SHEET_NM2 'グローバル変数に代入
                    m_DSN_START_ROW = 4                        '定数：帳票の表の開始行(0base)
                    m_DSN_PAGEROW = C_DSN_PAGEROW2             '１ページの行数
                    m_DSN_MEISAI_CNT = C_DSN_MEISAI_CNT2        '１ページ中の納品書（見出し行含む）数
                    m_XLS_SHEET_NM = C_XLS_SHEET_NM2

                End If

                ' Each report type keeps its own last-used printer under the key
                ' "ZenkaiPrinterName" followed by the type number, for example ZenkaiPrinterName0.
                Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName" & intShowPTCount, strZenkaiPrinterNm)

                '最新のプリンタ名取得
                Dim strPrinterType As String = ""
                strPrinterType = Com02_CheckWanPrinter(strZenkaiPrinterNm, strDefoPrinterNm, isWanPrinter)

                ' An empty result falls back to the default printer name returned through
                ' strDefoPrinterNm.
                If strPrinterType = "" Then

                    strPrinterType = strDefoPrinterNm

                    ' With preview on, printing continues even when no printer was found. The
                    ' preview form then gets an empty printer name.
                    If chkPreview.Checked = False And strPrinterType = "" Then
                        MessageBox.Show(m_DocNm & "で使えるプリンタがありませんでした。" & _
                                        "印刷を中止します" & vbNewLine & _
                                        "プリンタを設定してください", _
                                        "入出荷予定表", MessageBoxButtons.OK)
                        Exit Try
                    End If
                End If

                ' This changes the default printer for the whole session. The Finally block puts
                ' gstrDefaultPrinterNm back whatever the outcome.
                FK01_SetDefaultPrinter(strPrinterType)
                FK01_WriteOpeLog("印刷", _
                                 "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)
                intRtn = PrintCommon(intShowPTCount, False, strErrMsg)

                ' A negative result stops all printing. A positive result, such as 15 for no data,
                ' moves on to the next report type.
                If (intRtn < 0) Then
                    Exit Try
                Else
                    If intRtn > 0 Then
                        Continue For
                    End If

                    ' The document was built by PrintData_Haiso under m_DocNm. It is taken from
                    ' XlsxReport1 by that same name.
                    Dim frm As FRM_COM01_Preview = New FRM_COM01_Preview(m_DocNm, gstrMyTmpDirNm & "\" & m_DocNm, strPrinterType, True)
                    frm.SetDocument(XlsxReport1.GetDocument(m_DocNm))

                    If chkPreview.Checked = True Then
                        frm.ShowDialog(Me)
                    Else
                        frm.PrintDirect()
                    End If

                    ' The preview form is disposed for each report type inside the loop, so none
                    ' stays open across types.
                    frm.Dispose()
                    frm = Nothing

                End If
            Next


        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally

            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon leaves m_frmSyori open when building fails, so it is closed here.
                ' Errors while closing are ignored so the form is still re-enabled.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As System.Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports each report type that m_Joken marks as selected to a user-chosen xlsx file, runs the
    ''' conversion macro on it and opens the result.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        '機能：Excel出力
        '引数：なし
        '戻値：なし
        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        ' Unlike printing, both types can be selected here. Type 1 reaches PrintCommon's "cannot
        ' be output" error, which ends the export.
        Dim blIsShowPT(1) As Boolean

        blIsShowPT(0) = m_Joken.chkHaiso
        blIsShowPT(1) = m_Joken.chkSyaryo


        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            For intShowPTCount As Integer = 0 To 1

                If (m_Joken.chkGetOut = False And m_Joken.chkGetIn = False) Then   '倉庫出庫指示、仕入返品のチェックが両方外されているとき対象データなしのため処理をスキップ
                    Continue For
                End If
                If blIsShowPT(intShowPTCount) = False Then
                    Continue For
                End If
                If intShowPTCount = 0 Then
                    m_DocNm = C_XLS_SHEET_NM1 'グローバル変数に代入
                    m_DSN_START_ROW = C_DSN_START_ROW1             '定数：帳票の表の開始行(0base)
                    m_DSN_PAGEROW = C_DSN_PAGEROW1                 '１ページの行数
                    m_DSN_MEISAI_CNT = 16                          '１ページの明細数
                    m_XLS_SHEET_NM = C_XLS_SHEET_NM1

                Else
                    m_DocNm = C_XLS_SHEET_NM2 'グローバル変数に代入
                    m_DSN_START_ROW = 4                        '定数：帳票の表の開始行(0base)
                    m_DSN_PAGEROW = C_DSN_PAGEROW2             '１ページの行数
                    m_DSN_MEISAI_CNT = C_DSN_MEISAI_CNT2        '１ページ中の納品書（見出し行含む）数
                    m_XLS_SHEET_NM = C_XLS_SHEET_NM2
                End If


                Dim strSaveFileNm As String = ""
                ' A negative result ends the export before anything is built. The dialog starts in
                ' gstrMyTmpDirNm with "<m_DocNm>.xlsx" as the suggested name.
                intRtn = COM08_ShowOpenFileDialog("保存先のファイルを指定してください", m_DocNm & ".xlsx", gstrMyTmpDirNm, strSaveFileNm, strErrMsg)
                If intRtn < 0 Then
                    Exit Try
                End If
                FK01_WriteOpeLog("エクセル", _
                                 "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)

                ' Passing True for PI_ForExcel is forwarded to the first KaiPage_Haiso call of
                ' each group.
                intRtn = PrintCommon(intShowPTCount, True, strErrMsg)

                If (intRtn < 0) Then
                    Exit Try
                Else
                    If intRtn > 0 Then
                        Continue For
                    End If

                    ' The form is created with the chosen file path and no printer. ExcelOutDirect
                    ' writes the built document to that path.
                    Dim frm As FRM_COM01_Preview = New FRM_COM01_Preview(m_DocNm, strSaveFileNm, "", True)
                    frm.SetDocument(XlsxReport1.GetDocument(m_DocNm))
                    frm.ExcelOutDirect()
                    frm.Dispose()

                    'マクロ実行
                    FK01_FncToTopGamen(Me.Handle, "")
                    ' A new progress window is opened for the macro run. The one from PrintCommon
                    ' has already been closed.
                    m_frmSyori = New FRM_COM09_001(Me, True, {"エクセル編集中"})
                    m_frmSyori.SetBarValue(1, 0, 0)

                    ' The macro receives the saved file path, the rows per page and the table
                    ' start row for the current report type.
                    intRtn = COM08_RunMacro2(gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, strSaveFileNm, strErrMsg, _
                                                    {strSaveFileNm, m_DSN_PAGEROW, m_DSN_START_ROW})
                    If intRtn <> 0 Then
                        ' Exit Sub inside Try still runs the Finally block, which closes
                        ' m_frmSyori and shows strErrMsg.
                        Exit Sub
                    End If
                    m_frmSyori.CountUp(0)

                    FK01_FncToTopGamen(Me.Handle, strErrMsg)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                    ' Opens the finished file with the program associated with its extension.
                    Process.Start(strSaveFileNm)

                End If
            Next

        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Covers the exception and early-exit paths, on which the progress window is still
                ' open.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As System.Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 印刷処理共通（プレビュー、印刷、Excel出力　処理）
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_PrintType As Integer, ByVal PI_ForExcel As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer
        '機能：一覧印刷用の帳票を作成する
        '引数：PI_PrintType ... (I) 帳票の種類
        '      PI_ForExcel .... (I) Excel出力か
        '      PO_ErrMsg ...... (O) エラーメッセージ
        '戻値：0  ............ 正常
        '     :0以外 .......... 異常
        '出力：PO_ErrMsg ..... エラーメッセージ

        Dim intRtn As Integer = -255
        ' Holds PrintData_Haiso's result: 0 built, 15 nothing to output, negative failed or
        ' cancelled.
        Dim PRT_MODE As Integer
        Try
            PO_ErrMsg = ""

            ' Missing template gives -255 with a message, which the callers show in their Finally
            ' blocks.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '印刷処理進捗表示
            m_frmSyori = New FRM_COM09_001(Me, True, {m_DocNm & " データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Only the delivery/pickup list (type 0) has a builder here. Any other type returns an
            ' error, so the caller stops before fetching a document that was never built.
            If PI_PrintType = 0 Then
                ' PrintData_Haiso shows its own messages and leaves PO_ErrMsg empty, so a failure
                ' there returns -255 without adding text.
                PRT_MODE = PrintData_Haiso(PI_PrintType, PI_ForExcel)
            Else
                PO_ErrMsg = m_DocNm & "は出力できません。"
                Exit Try
            End If

            ' On failure m_frmSyori is left open and intRtn stays -255. The callers' Finally
            ' blocks close the window.
            If PRT_MODE < 0 Then
                Exit Try
            End If

            If PRT_MODE > 0 Then
                ' The positive code, for example 15, is passed through so the caller skips this
                ' report type without treating it as an error.
                intRtn = PRT_MODE
                FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

                m_frmSyori.Close()
                m_frmSyori = Nothing

                Exit Try
            End If

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' 0 tells the caller that XlsxReport1 now holds a finished document under m_DocNm.
            intRtn = 0

        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Writes rows with HAI_HIKI_KBN = 1 from m_allData into the template, three report rows per
    ''' record. A new page group starts when the break key changes, and a new page is added when a
    ''' group exceeds its record limit.
    ''' </summary>
    Private Function PrintData_Haiso(ByVal PI_PrintType As Integer, ByVal PI_ForExcel As Boolean) As Integer
        '機能：一覧印刷データを作成する
        '引数：PI_PrintType ... (I) 帳票の種類
        '      PI_ForExcel .... (I) Excel出力か
        '戻値：0 .... 正常
        '      15 ... 出力データなし
        '      0未満 ... 異常
        Dim strErrMsg As String = ""
        Dim lngRecCount As Integer = 0
        Dim dtrRows As DataRow() = Nothing


        '戻り値
        Dim intRtn As Integer = -255


        Dim intPageNo As Integer = 0

        Dim strKeyKai_prev_xls As String = ""
        Dim strKeyKai_now_xls As String = ""

        Dim strKeyKai_prev As String = ""
        Dim strKeyKai_now As String = ""

        Try
            '出力対象データなしの場合は印刷条件画面に戻る
            dtrRows = m_allData.Select("HAI_HIKI_KBN = 1", "")
            If (dtrRows Is Nothing) OrElse (dtrRows.Length = 0) Then
                ' 15 is used as the no-data code. Callers skip this report type instead of
                ' stopping.
                intRtn = 15
                MessageBox.Show(m_DocNm & "に出力するデータはありません", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            With XlsxReport1
                ' The bar maximum is the number of selected rows. Each record below advances it by
                ' one.
                m_frmSyori.SetBarValue(dtrRows.Length, 0, 0)

                'レポートの開始
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, m_DocNm)
                .Report.File()
                'ここでページの開始を宣言しておく
                .Page.Start(m_XLS_SHEET_NM, "1")
                m_xlsOutCount = 0

                'データ出力
                Dim dtrRowPre As DataRow = Nothing
                Dim dtrRow As DataRow = Nothing
                For intLoop As Integer = 0 To dtrRows.Length - 1

                    dtrRow = dtrRows(intLoop)

                    '2ループ目以降は Nothing 回避
                    If intLoop = 0 Then
                        dtrRowPre = Nothing

                        strKeyKai_prev_xls = ""      '前回のレコードキー(Control Break判定用)
                        strKeyKai_now_xls = ""  '現在のレコードキー(Control Break判定用)

                        strKeyKai_prev = ""      '前回の伝票キー
                        strKeyKai_now = ""  '現在の伝票キー
                    Else
                        dtrRowPre = dtrRows(intLoop - 1)

                        ' Example: previous key "D-1-3" and current key "D-1-4" differ in
                        ' HAISO_NO, so a new page group starts. With chkKaiPage on, HAISO_TAN_CD
                        ' is added, so a change of person alone also starts a new group.
                        If m_Joken.chkKaiPage = False Then          '配送日，入出荷，配送NOどれか変わると改頁
                            strKeyKai_prev_xls = CStr(dtrRowPre("HAISO_YMD")) & "-" & _
                                            CStr(dtrRowPre("HAI_HIKI_KBN")) & "-" & _
                                            CStr(dtrRowPre("HAISO_NO"))
                            strKeyKai_now_xls = CStr(dtrRow("HAISO_YMD")) & "-" & _
                                                CStr(dtrRow("HAI_HIKI_KBN")) & "-" & _
                                                CStr(dtrRow("HAISO_NO"))
                        Else                                        '配送日，入出荷，配送NOに配送担当者を加える。
                            strKeyKai_prev_xls = CStr(dtrRowPre("HAISO_YMD")) & "-" & _
                                            CStr(dtrRowPre("HAI_HIKI_KBN")) & "-" & _
                                            CStr(dtrRowPre("HAISO_NO")) & "-" & _
                                            CStr(dtrRowPre("HAISO_TAN_CD"))
                            strKeyKai_now_xls = CStr(dtrRow("HAISO_YMD")) & "-" & _
                                                CStr(dtrRow("HAI_HIKI_KBN")) & "-" & _
                                                CStr(dtrRow("HAISO_NO")) & "-" & _
                                                CStr(dtrRow("HAISO_TAN_CD"))
                        End If
                        ' DEN_KEY is compared only to blank the repeated delivery columns. It
                        ' never causes a page break.
                        strKeyKai_prev = dtrRowPre("DEN_KEY")
                        strKeyKai_now = dtrRow("DEN_KEY")

                    End If

                    ' The first record always opens a group. A key change resets the page number
                    ' to 1 and the row offset to 0.
                    If (intLoop = 0 OrElse _
                        strKeyKai_prev_xls <> strKeyKai_now_xls) Then        '改頁する場合

                        intPageNo = 1
                        KaiPage_Haiso(PI_ForExcel, intPageNo, dtrRow)

                        lngRecCount = 0

                    ElseIf lngRecCount >= (m_DSN_MEISAI_CNT * 3) Then
                        'ページのレイアウト印字行数を超えたとき

                        intPageNo += 1
                        ' With 16 records per page the limit is 48, so the 17th record of the same
                        ' group starts page 2 at offset 0. Continuation pages always pass False
                        ' for PI_ForExcel.
                        KaiPage_Haiso(False, intPageNo, dtrRow)

                        lngRecCount = 0

                    End If

                    '同じ伝票の2行目以降は配送情報を印字しない
                    If (strKeyKai_prev <> "" And strKeyKai_now <> "") And strKeyKai_prev = strKeyKai_now Then
                        ' Both keys must be non-empty. On the first record they are "", so the
                        ' delivery columns are always printed there.
                        .Cell("**配送順No", 0, lngRecCount).Value = ""
                        .Cell("**出入", 0, lngRecCount).Value = ""
                        .Cell("**区分", 0, lngRecCount).Value = ""
                        .Cell("**時刻", 0, lngRecCount).Value = ""
                        .Cell("**配送引取先名", 0, lngRecCount).Value = ""
                        .Cell("**配送引取先住所", 0, lngRecCount).Value = ""
                        .Cell("**配送引取先TEL", 0, lngRecCount).Value = ""
                        .Cell("**配送引取先郵便番号", 0, lngRecCount).Value = ""
                        .Cell("**配送担当者名", 0, lngRecCount).Value = ""
                        .Cell("**得意先仕入先名", 0, lngRecCount).Value = ""
                        .Cell("**得意先仕入先TEL", 0, lngRecCount).Value = ""
                        .Cell("**メモ１", 0, lngRecCount).Value = ""
                        .Cell("**メモ２", 0, lngRecCount).Value = ""
                    Else
                        .Cell("**配送順No", 0, lngRecCount).Value = CStr(dtrRow("HAISO_SORT_NO"))
                        .Cell("**出入", 0, lngRecCount).Value = CStr(dtrRow("OUT_IN_NM"))
                        .Cell("**区分", 0, lngRecCount).Value = CStr(dtrRow("HAIHEN_NM"))
                        .Cell("**時刻", 0, lngRecCount).Value = CStr(dtrRow("HAISO_TIME"))
                        .Cell("**配送引取先名", 0, lngRecCount).Value = CStr(dtrRow("HAISO_NM"))
                        .Cell("**配送引取先住所", 0, lngRecCount).Value = CStr(dtrRow("HAISO_ADR"))
                        .Cell("**配送引取先TEL", 0, lngRecCount).Value = CStr(dtrRow("HAISO_TEL"))
                        .Cell("**配送引取先郵便番号", 0, lngRecCount).Value = CStr(dtrRow("HAISO_POST_NO"))
                        If m_Joken.chkKaiPage = False Then
                            ' When pages break per delivery person, the person's name is left
                            ' blank on each row.
                            .Cell("**配送担当者名", 0, lngRecCount).Value = CStr(dtrRow("HAISO_TAN_RM"))
                        Else
                            .Cell("**配送担当者名", 0, lngRecCount).Value = ""
                        End If
                        .Cell("**得意先仕入先名", 0, lngRecCount).Value = CStr(dtrRow("TOKSK_NM"))
                        .Cell("**得意先仕入先TEL", 0, lngRecCount).Value = CStr(dtrRow("TOKSK_TEL"))
                        .Cell("**メモ１", 0, lngRecCount).Value = CStr(dtrRow("HAISO_MEMO1"))
                        .Cell("**メモ２", 0, lngRecCount).Value = CStr(dtrRow("HAISO_MEMO2"))

                    End If
                    .Cell("**伝票", 0, lngRecCount).Value = CStr(dtrRow("DEN_SYU_NM"))
                    .Cell("**伝票No-行No", 0, lngRecCount).Value = CStr(dtrRow("DEN_NO")).Trim & "-" & CStr(dtrRow("LINE_NO")).Trim
                    .Cell("**伝票No", 0, lngRecCount).Value = CStr(dtrRow("DEN_NO")).Trim
                    .Cell("**品名", 0, lngRecCount).Value = CStr(dtrRow("HIN_NM1"))
                    .Cell("**型番・規格", 0, lngRecCount).Value = CStr(dtrRow("KIKAKU"))
                    .Cell("**品名１＋２", 0, lngRecCount).Value = CStr(dtrRow("HIN_NM1")) & " " & CStr(dtrRow("KIKAKU"))
                    ' Format and alignment are set on the cell before the decimal value is
                    ' assigned.
                    .Cell("**数量", 0, lngRecCount).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    .Cell("**数量", 0, lngRecCount).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    .Cell("**数量", 0, lngRecCount).Value = CDec(dtrRow("SUR"))
                    .Cell("**倉庫略名", 0, lngRecCount).Value = CStr(dtrRow("SOUKO_RM"))
                    .Cell("**種別", 0, lngRecCount).Value = CStr(dtrRow("HIN_SYU_RM"))


                    ' The third Cell argument is a row offset inside the page, so records land at
                    ' offsets 0, 3, 6 and so on.
                    lngRecCount += 3

                    m_frmSyori.CountUp(0)
                    ' Lets the progress window handle a click on its cancel button during the
                    ' loop.
                    Application.DoEvents()

                    ' Cancelling exits with intRtn still at -255, so the caller stops instead of
                    ' previewing a half-built report.
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next intLoop
                ' After these calls succeed, the Finally block calls them again. Any exception
                ' from that second call is swallowed.
                .Page.End()
                .Report.End()
            End With

            intRtn = 0

        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                ' Closes the page and report when the loop stopped early, so XlsxReport1 is not
                ' left mid-report for the next call.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As System.Exception
            End Try

            ' Errors are shown here rather than returned, so PrintCommon's PO_ErrMsg stays empty
            ' for them.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


        Return intRtn

    End Function
#Enable Warning BC42105 ' 関数はすべてのコード パスの値を返すわけではありません

End Class
