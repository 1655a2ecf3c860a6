' Handles the function-key actions of the delivery-document list: switching panels and key states
' by mode, uploading selected slips, opening a simulation dialog, and printing up to six document
' sheets from an Excel template. Outside m_sokuden mode, each handler copies the selected spread
' rows from m_dtDenpyo into m_dtPrintOn; in m_sokuden mode the comma-separated numbers in
' m_Joken.DataNo drive the output. Before upload or print, GetData_Meisai loads the detail data.
' For F10, CheckZenkaiPritner first resolves one printer per checked sheet, then PrintData runs
' once per sheet and fills XlsxReport1 under a progress form kept in m_frmSyori. Each handler's
' Finally closes any leftover progress form, re-enables the form and shows the collected error
' text.
Option Strict Off
Option Explicit On

Imports System.IO
Imports MiteRio.SlipPrintQuery
Imports MiteRio.MDL_DL11_Main

Partial Public Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

#Region "モード　Property"

#End Region

#Region "モードチェンジ処理"
    ''' <summary>
    ''' Sets the panels, function-key states and focus for the given mode, then records it in
    ''' m_mode. An unknown mode only produces the error text, and m_mode is still assigned
    ''' afterwards.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Dim strButtonDispMsg As String = ""
        Dim intCntN As Integer = 0
        Try
            Select Case PI_Mode
                ' On an initialization failure the condition panel is hidden and every key from F5
                ' to F11 is disabled, so nothing can be run.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Init shows the condition panel, hides the list panel Panel2, keeps all keys
                ' disabled and puts focus on rdoHakkoYet.
                Case MyMode.Init
                    pnl1.Visible = True
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Panel2.Visible = False

                    Me.ActiveControl = rdoHakkoYet

                ' Display shows the list and enables F9 and F10. F7 (upload) is enabled only when
                ' the WebReport option is Ari.
                Case MyMode.Display
                    Panel2.Visible = True
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    End If
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf _
                                & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            'モード
            m_mode = PI_Mode

        Catch ex As Exception
            ' A StackTrace created inside the catch has the current method as frame 0, so the
            ' message names this class and this method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            ' Shown from Finally, so the box appears for both an unknown mode and an exception.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "ファンクションキー処理"
    ''' <summary>
    ''' F5 and F6 have no action on this screen.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' Uploads the selected slips. It checks the selection and the WebReport flags, verifies the
    ''' template, and prepares an empty temp folder. It then copies the selected rows, loads the
    ''' details and calls Upload_WR_Denpyo. In m_sokuden mode it finally asks whether printing
    ''' should follow.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        Dim strErrMsg As String = ""
        Dim strSheetMeiA(0) As String
        Dim intCntN As Integer = 0
        Dim blnSheetUse() As Boolean

        Dim strDataDir As String
        Dim strFiles() As String
        Dim strFile As String

        Dim iRet As Integer = 0

        '警告レベル警告を防ぐため
        strSheetMeiA(0) = C_DOCUMENT_TITLE_SEIQ
        intCntN = 0

        Try
            ' Reset on every run. It becomes 1 only when the user declines to continue printing
            ' after an m_sokuden upload.
            m_PriSkipFl = 0

            'spread選択チェック
            'アクティブシート上の選択されている範囲の、CellRangeオブジェクトを配列に返す
            Dim arCr() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
            ' GetSelections returns an empty array when nothing is selected in the sheet.
            If arCr.Length = 0 Then
                strErrMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Try
            End If

            ' Outside m_sokuden mode, at least one of the six WebReport target flags must be on.
            If m_sokuden = False And _
               m_Joken.WrOn_Sei = False And m_Joken.WrOn_Hikae = False And m_Joken.WrOn_Juryo = False And m_Joken.WrOn_Seiq = False _
               And m_Joken.WrOn_NouhiinKari = False And m_Joken.WrOn_JuryoKari = False Then
                strErrMsg = "詳細設定の「WebReport対象」のチェックのいずれかをONにしてください"
                Exit Try
            End If

            ' The form is disabled only after the quick checks have passed. Finally re-enables it
            ' on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'EXCELデザインファイルの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf _
                            & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Leftover files in the upload folder are deleted, so only this run's output is
            ' present. Directory.GetFiles lists files only, so subfolders are left as they are.
            strDataDir = FK01.gstrMyTmpDirNm & "\WRUploadTemp"
            If Directory.Exists(strDataDir) Then
                strFiles = Directory.GetFiles(strDataDir)
                For Each strFile In strFiles
                    File.Delete(strFile)
                Next
            Else
                Directory.CreateDirectory(strDataDir)
            End If

            ' Clone copies the schema only. Each selected range adds rows Row through
            ' Row+RowCount-1: a range starting at row 3 with RowCount 2 imports rows 3 and 4.
            ' Overlapping ranges import the same row twice. The spread row index is used directly
            ' on m_dtDenpyo.
            m_dtPrintOn = m_dtDenpyo.Clone()
            For i As Integer = 0 To arCr.Length - 1
                For j As Integer = 0 To arCr(i).RowCount - 1
                    Dim intRow As Integer = arCr(i).Row + j
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(intRow))
                Next
            Next

            'データ取得
            If GetData_Meisai(_dataSet, strErrMsg) < 0 Then
                Exit Try
            End If

            ' The log takes the first slip number from m_dtMeisai, which GetData_Meisai has just
            ' filled, plus the count of selected slips.
            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", _
                                "1行目の売上No: " & CType(m_dtMeisai.Rows(0)("DEN_NO"), String).Trim & ", " _
                                & "指定伝票件数: " & CType(m_dtPrintOn.Rows.Count, String))

            'アップロード処理
            m_nowDocNm = strSheetMeiA(0)
            intCntN = 0
            ' Upload_WR_Denpyo writes into strDataDir and sets intCntN. A nonzero return ends the
            ' run with whatever it left in strErrMsg.
            iRet = Upload_WR_Denpyo(strDataDir, intCntN, strErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            ' The completion message appears only when intCntN comes back as 1. Other counts
            ' finish without a message.
            If intCntN = 1 Then
                ' The default button is No, so any answer other than Yes sets the skip flag.
                If m_sokuden = True Then
                    Dim iAnswer As Integer = MessageBox.Show("電子帳簿「納品書」関連をアップロードしました。" & vbCrLf _
                                                 & "続けて印刷処理を行いますか？", C_MSGBOX_TITLE,
                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                 MessageBoxDefaultButton.Button2)
                    If iAnswer <> Windows.Forms.DialogResult.Yes Then
                        m_PriSkipFl = 1
                    End If
                Else
                    MessageBox.Show("電子帳簿「納品書」関連をアップロードしました", C_MSGBOX_TITLE,
                                                 MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            ' Closes a progress form left open by a failed step. FK01_FncToTopGamen is called
            ' first, but only outside m_sokuden mode. Errors while closing are swallowed so that
            ' re-enabling and the message still happen.
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F8 has no action on this screen.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' Hands the selected slips to FRM_FK31_001 in Nouhin mode as a modal dialog. The dialog
    ''' receives the same m_dtPrintOn table object.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim strErrMsg As String = ""
        Dim iAnswer As Integer

        Try
            'spread選択チェック
            'アクティブシート上の選択されている範囲の、CellRangeオブジェクトを配列に返す
            Dim arCr() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
            If arCr.Length = 0 Then
                strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '印刷対象をdtPrintOnに追加する
            m_dtPrintOn = m_dtDenpyo.Clone()
            For i As Integer = 0 To arCr.Length - 1
                For j As Integer = 0 To arCr(i).RowCount - 1
                    Dim intRow As Integer = arCr(i).Row + j
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(intRow))
                Next
            Next

            'FK31専用の画面でシュミレーションする
            Dim frmWk31 As New FRM_FK31_001(FRM_FK31_001.genmFK31_target.Nouhin)
            '選択した伝票を渡す
            frmWk31.m_FK31_dt = m_dtPrintOn
            iAnswer = frmWk31.ShowDialog(Me)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Prints or previews each checked sheet. Each sheet gets a printer from the last-used
    ''' settings, and the sheet's report is built with PrintData. Only the delivery slip (index 0)
    ''' marks its slips as issued.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""
        ' Index 0–5 lines up with m_chkInsatuOn, m_iniKeyPrinterNm and the sheet titles below.
        Dim strPrinterNm(5) As String
        Dim strSheetMeiA(5) As String
        Dim intCntN As Integer = 0

        '警告レベル警告を防ぐため
        strSheetMeiA(0) = C_DOCUMENT_TITLE_SEI
        strSheetMeiA(1) = C_DOCUMENT_TITLE_HIKAE
        strSheetMeiA(2) = C_DOCUMENT_TITLE_JURYO
        strSheetMeiA(3) = C_DOCUMENT_TITLE_SEIQ
        strSheetMeiA(4) = C_DOCUMENT_TITLE_NOUHIN_KARI
        strSheetMeiA(5) = C_DOCUMENT_TITLE_JURYO_KARI
        intCntN = 0
        Try
            If m_sokuden = False Then
                'spread選択チェック
                'アクティブシート上の選択されている範囲の、CellRangeオブジェクトを配列に返す
                Dim arCr() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
                If arCr.Length = 0 Then
                    strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                    Exit Try
                End If

                '印刷対象をdtPrintOnに追加する
                m_dtPrintOn = m_dtDenpyo.Clone()
                For i As Integer = 0 To arCr.Length - 1
                    For j As Integer = 0 To arCr(i).RowCount - 1
                        Dim intRow As Integer = arCr(i).Row + j
                        m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(intRow))
                    Next
                Next
            Else
                ' In m_sokuden mode there is no selection. The previous _dataSet is disposed and
                ' replaced by an empty one, so GetData_Meisai fills fresh tables.
                If Not _dataSet Is Nothing Then
                    _dataSet.Dispose()
                    _dataSet = Nothing
                End If
                _dataSet = New DataSet
            End If

            'シート選択チェック
            If m_chkInsatuOn(0).Checked = False _
                And m_chkInsatuOn(1).Checked = False _
                And m_chkInsatuOn(2).Checked = False _
                And m_chkInsatuOn(3).Checked = False _
                And m_chkInsatuOn(4).Checked = False _
                And m_chkInsatuOn(5).Checked = False Then
                strErrMsg = "出力チェックのいずれかをONにしてください"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'EXCELデザインファイルの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf _
                            & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            If m_sokuden = False Then
                FK01_WriteOpeLog("発行", _
                                    "1行目の売上No: " & CType(m_dtPrintOn.Rows(0)("DEN_NO"), Integer) & ", " _
                                    & "指定伝票件数: " & CType(m_dtPrintOn.Rows.Count, String))
            Else
                FK01_WriteOpeLog("発行", _
                                    "即伝" & ", " _
                                    & "データNo: " & m_Joken.DataNo)
            End If

            '前回プリンタチェック
            If CheckZenkaiPritner(strPrinterNm, strErrMsg) < 0 Then
                ' Also reached when no printer could be used for direct printing. In that case
                ' CheckZenkaiPritner has already shown its own box and strErrMsg stays empty.
                Exit Try
            End If

            'データ取得
            If GetData_Meisai(_dataSet, strErrMsg) < 0 Then
                Exit Try
            End If

            '印刷処理
            For i As Integer = 0 To 5
                ' A sheet with an empty printer name is skipped. This covers unchecked sheets, and
                ' checked sheets in preview mode with no usable printer.
                If strPrinterNm(i) <> "" Then
                    m_nowDocNm = strSheetMeiA(i)
                    ' The system default printer is switched before building the report, so the
                    ' output goes to this sheet's printer. Finally restores the default.
                    FK01_SetDefaultPrinter(strPrinterNm(i))

                    If PrintData(strErrMsg) < 0 Then
                        Exit Try
                    End If

                    'プレビュー
                    Dim pv As FRM_COM01_Preview
                    ' The preview form is given the sheet name, a file path under the temp folder
                    ' and the printer name.
                    pv = New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm & "\" & m_nowDocNm, strPrinterNm(i), False)
                    Try
                        ' chkPreview chooses between a modal preview and direct printing. The
                        ' inner Finally disposes the preview even if printing throws.
                        pv.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                        If chkPreview.Checked = True Then
                            'プレビュー
                            pv.ShowDialog(Me)
                        Else
                            '印刷
                            pv.PrintDirect()
                        End If
                    Finally
                        pv.Dispose()
                        pv = Nothing
                    End Try

                    ' Only sheet index 0 updates DEN_FL, after its output. A failure here stops
                    ' the remaining sheets.
                    If i = 0 Then
                        '納品書のみ
                        If UpdateFl_DEN_FL(strErrMsg) < 0 Then
                            Exit Try
                        End If
                    End If

                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            ' Runs on every exit path, so a failure partway through the sheets still restores the
            ' default printer.
            FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

#Region "前回プリンタチェック処理"
    ''' <summary>
    ''' For each checked sheet, reads the last-used printer from the ini file under section Me.Name
    ''' and key m_iniKeyPrinterNm(i). It runs that name through Com02_CheckWanPrinter and stores the
    ''' outcome in PO_PrinterNm. Unchecked sheets get an empty string. Returns 0 after all six
    ''' sheets, otherwise -255.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            Dim intCntN As Integer = 0
            For intCntN = 0 To 5
                '初期化
                PO_PrinterNm(intCntN) = ""

                '前回チェックが入っている場合
                If m_chkInsatuOn(intCntN).Checked = True Then

                    Dim isWanPrinter As Boolean      'WANプリンタかどうか
                    Dim defaultPrinterNm As String       'デフォルトプリンタ名
                    Dim strOziPrinterNm As String        '前回使用時プリンタ
                    Dim strMsg As String        'メッセージ
                    isWanPrinter = False
                    defaultPrinterNm = ""
                    strOziPrinterNm = ""

                    'iniファイルから前回使用時のプリンタ名を取得する
                    Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(intCntN), strOziPrinterNm)

                    strMsg = ""

                    'プリンターの存在をチェックする(強制印刷プリンター優先のチェック)
                    strMsg = Com02.Com02_CheckWanPrinter(strOziPrinterNm, defaultPrinterNm, isWanPrinter)

                    ' An empty result means the check passed. The printer used is then the one
                    ' returned in defaultPrinterNm.
                    If strMsg = "" Then
                        '前回のプリンタが設定できた場合

                        '強制印刷プリンタ優先のチェックOK
                        strMsg = defaultPrinterNm

                        'プレビューでない場合に限り、プリンタ設定のチェックをする
                        If chkPreview.Checked = False And strMsg = "" Then
                            ' Only for direct printing does an empty resolved printer abort the
                            ' whole check. It returns -255 without setting PO_ErrMsg. In preview
                            ' mode the empty name is stored instead, and F10 skips that sheet.
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf _
                                & "プリンタを設定してください", C_MSGBOX_TITLE, MessageBoxButtons.OK)
                            Return intRtn
                        End If
                    End If

                    ' When the check does not pass, the non-empty text it returned is stored here
                    ' unchanged.
                    PO_PrinterNm(intCntN) = strMsg       'XLが使えるプリンタならば  空白が返る
                End If

            Next

            ' Reached only after all six slots have been filled.
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try

        Return intRtn

    End Function

#End Region

#Region "PrintData"
    ''' <summary>
    ''' Builds the report for the sheet in m_nowDocNm. It opens the template, starts a print-mode
    ''' report on that sheet and calls PrintDenpyo once per data number, advancing a cancelable
    ''' progress bar. Returns 0 on completion and -255 on failure or cancel.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Stored in m_frmSyori so the calling handler's Finally can close it if this method
            ' exits early.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中　　" & m_nowDocNm)

            ' The bar maximum is the number of selected slips. In m_sokuden mode it is 1, however
            ' many numbers DataNo holds.
            If m_sokuden = False Then
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)
            Else
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            With XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Starts print mode on sheet m_nowDocNm. Report.File then opens the template set
                ' in FileName.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Print, m_nowDocNm)
                .Report.File()

                If m_sokuden = False Then
                    Dim arDr() As DataRow
                    ' Select with an empty filter returns every row in the given order. The order
                    ' is by customer code when SortTokskCd is on, then newest date and number
                    ' first.
                    If m_Joken.SortTokskCd = True Then
                        'ﾍｯﾀﾞｰ部（取引先ｺｰﾄﾞ、伝票日付、伝票№順）
                        arDr = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, DATA_NO DESC ")
                    Else
                        '伝票日付、伝票№順
                        arDr = m_dtPrintOn.Select("", "DEN_YMD DESC, DATA_NO DESC ")
                    End If
                    ' A negative result from PrintDenpyo stops the loop and leaves the return
                    ' value at -255.
                    For i As Integer = 0 To arDr.Length - 1
                        If PrintDenpyo(CType(arDr(i)("DATA_NO"), Integer)) < 0 Then
                            Exit Try
                        End If
                        If Not m_frmSyori Is Nothing Then
                            m_frmSyori.CountUp(0)      'プログレスバーを進める

                            ' DoEvents lets the progress form process a Cancel click before the
                            ' flag is read.
                            Application.DoEvents()

                            ' On cancel the message is set and the method returns -255, so F10
                            ' stops printing the remaining sheets.
                            If m_frmSyori.CancelClicked Then
                                PO_ErrMsg = "処理を中止しました。"
                                Exit Try
                            End If
                        End If
                    Next
                Else
                    Dim strDataNoWk() As String = Nothing
                    ' DataNo is split on commas, so "12,15" prints 12 and then 15. A part that is
                    ' not numeric makes CType throw, which the Catch below reports.
                    strDataNoWk = m_Joken.DataNo.Split(",")

                    For i As Integer = 0 To strDataNoWk.Length - 1
                        If PrintDenpyo(CType(strDataNoWk(i), Integer)) < 0 Then
                            Exit Try
                        End If
                        If Not m_frmSyori Is Nothing Then
                            m_frmSyori.CountUp(0)      'プログレスバーを進める

                            Application.DoEvents()

                            If m_frmSyori.CancelClicked Then
                                PO_ErrMsg = "処理を中止しました。"
                                Exit Try
                            End If
                        End If
                    Next
                End If

                ' Report.End runs here only when the loop finishes.
                .Report.End()
            End With

            ' On success the progress form is closed here. FK01_FncToTopGamen receives the message
            ' first, outside m_sokuden mode only.
            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            ' Page and report are each ended inside their own swallowing Try. On the success path
            ' Report.End has already run, so any exception from this second call is discarded.
            Try
                XlsxReport1.Page.End()    '×コレがないと　sheetを変えるとエラーになる
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()    '×コレがないと　sheetを変えるとエラーになる
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

#End Region


End Class
