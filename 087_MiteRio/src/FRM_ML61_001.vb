' Prints address labels for customers, suppliers or delivery destinations onto an Excel template
' with the CellReport component, either as a preview or straight to a printer. The constructor and
' the Load path restore window, layout, start-position and printer choices from ini files, and
' FormClosing writes them back. SubF10Syori runs a job: it validates the criteria, loads rows from
' SQL_GetBodyData into MyDetailData, describes the output in MyPrintInfo, fills the report through
' SetReport, SetReportData and SetRepMeisaiRow, then hands the ラベル document to OutPreViewReport.
' The cboYousi layout index selects the ML61_Const sizes and template sheet that several of these
' methods use, so it must stay fixed during a job.
Imports AdvanceSoftware.VBReport8
Imports System.Text

Public Class FRM_ML61_001
    Inherits FRM_COM01_001

#Region "メンバー変数"
    Dim _headerData As DataTable
    Dim _detailData As DataTable
    Dim _printInfo As DataTable
    ''' <summary>
    ''' Backing store for MyXlsPageNo; SetReport puts it back to 0 after filling a report, and
    ''' SetRepFooter compares a page count against it.
    ''' </summary>
    Dim _pageAllNo As Integer
    ''' <summary>
    ''' Backing store for MyXlsDataCnt, the count that SetReport passes to the progress dialog.
    ''' </summary>
    Dim _dataCnt As Integer
    ''' <summary>
    ''' Backing store for MyXlsDataMaxCnt, which SubF10Syori sets to the number of detail rows
    ''' loaded for the job.
    ''' </summary>
    Dim _dataMaxCnt As Integer
    Dim _vbReporCtrl As CellReport
    ''' <summary>
    ''' Starts as Nothing; MyOutputName calls Equals on it, so it must hold a string (ClearDetail
    ''' sets String.Empty) before the first read.
    ''' </summary>
    Dim _OutPutName As String
    ''' <summary>
    ''' Backing store for UpdDataNo, read and written without any check.
    ''' </summary>
    Dim _updDataNo As String
    'エクセルテンプレート名
    Public m_ExcelTemplateNm As String
#End Region

#Region "プロパティ"

    ''' <summary>
    ''' 明細データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MyDetailData() As DataTable
        Get
            ' While no data is loaded, the getter hands out a fresh empty table that is not
            ' stored. Callers can therefore read Rows.Count (0) without a null check, but any rows
            ' added to that table are lost.
            If _detailData Is Nothing Then
                Return New DataTable
            Else
                Return _detailData
            End If
        End Get
        Set(ByVal Value As DataTable)
            ' Assigning Nothing clears the stored table, and any other value replaces it; the
            ' MyPrintInfo and MyXlsReportCtrl setters follow the same rule.
            _detailData = Nothing
            If Not Value Is Nothing Then
                _detailData = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 出力情報を備えたデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MyPrintInfo() As DataTable
        Get
            If _printInfo Is Nothing Then
                Return New DataTable
            Else
                Return _printInfo
            End If
        End Get
        Set(ByVal Value As DataTable)
            ' SubF10Syori fills this from GetOutputInfo before the report is built and clears it
            ' in its Finally block, so it only holds a value during a job.
            _printInfo = Nothing
            If Not Value Is Nothing Then
                _printInfo = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 固定シート（見出し部最後）ページ数保持変数
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MyXlsPageNo() As Integer
        Get
            ' Both branches return _pageAllNo, so the getter and the setter behave as plain
            ' storage of the integer, 0 included.
            If _pageAllNo = 0 Then
                Return 0
            Else
                Return _pageAllNo
            End If
        End Get
        Set(ByVal Value As Integer)
            _pageAllNo = 0
            If Not Value = 0 Then
                _pageAllNo = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 明細行データ出力数保持変数
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MyXlsDataCnt() As Integer
        Get
            ' Same plain-storage pattern as MyXlsPageNo. SetReportData never advances this value,
            ' so it stays at the 0 set by SubF10Syori.
            If _dataCnt = 0 Then
                Return 0
            Else
                Return _dataCnt
            End If
        End Get
        Set(ByVal Value As Integer)
            _dataCnt = 0
            If Not Value = 0 Then
                _dataCnt = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Row total of the current job, set by SubF10Syori from MyDetailData.Rows.Count and reset to 0
    ''' by ClearDetail; stored plainly like MyXlsDataCnt.
    ''' </summary>
    Private Property MyXlsDataMaxCnt() As Integer
        Get
            If _dataMaxCnt = 0 Then
                Return 0
            Else
                Return _dataMaxCnt
            End If
        End Get
        Set(ByVal Value As Integer)
            _dataMaxCnt = 0
            If Not Value = 0 Then
                _dataMaxCnt = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' VBREPORT用コントロール変数
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MyXlsReportCtrl() As CellReport
        Get
            ' While the backing field is Nothing, every read returns a new CellReport that is not
            ' kept, so two reads give two different objects.
            If _vbReporCtrl Is Nothing Then
                Return New CellReport
            Else
                Return _vbReporCtrl
            End If
        End Get
        Set(ByVal Value As CellReport)
            _vbReporCtrl = Nothing
            If Not Value Is Nothing Then
                _vbReporCtrl = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' DB出力時ファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MyOutputName() As String
        Get
            ' The getter calls Equals on the field, so reading it while the field is still Nothing
            ' throws NullReferenceException. ClearDetail assigns String.Empty during Load, and
            ' that assignment makes later reads work.
            If _OutPutName.Equals(String.Empty) Then
                Return String.Empty
            Else
                Return _OutPutName
            End If
        End Get
        Set(ByVal Value As String)
            _OutPutName = String.Empty
            ' Value.Equals throws when Value is Nothing, so callers clear the name by passing
            ' String.Empty.
            If Not Value.Equals(String.Empty) Then
                _OutPutName = Value
            End If
        End Set
    End Property
    Private Property UpdDataNo() As String
        Get
            Return _updDataNo
        End Get
        Set(ByVal Value As String)
            _updDataNo = Value
        End Set
    End Property
#End Region

#Region "初期処理"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        Dim strVal As String = ""
        ' The template file name is built from the program id and name in FK01: an id X and a name
        ' Y give SeldaFen_ListFmtX_Y.xlsx. ChkOutputInput and SetReport look for this file under
        ' gstrXlsDirNm.
        m_ExcelTemplateNm = "SeldaFen_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
        Try

            ' The window caption mirrors the title label text.
            Me.Text = lblFrmTitle.Text

            ' Empty From and To code boxes mean no limit on that side, because SQL_GetBodyData
            ' adds a range condition only for a box that is not empty.
            txtSirskCd_F.Text = ""
            txtSirskCd_T.Text = ""
            txtSirskCd_F.CdCheck()
            txtSirskCd_T.CdCheck()
            'テキストボックスにデフォルトデータ設定
            txtTokskCd_Fr.Text = ""
            txtTokskCd_To.Text = ""
            txtTokskCd_Fr.CdCheck()
            txtTokskCd_To.CdCheck()

            txtNounyuCd_Fr.Text = ""
            txtNounyuCd_To.Text = ""
            txtNounyuCd_Fr.CdCheck()
            txtNounyuCd_To.CdCheck()

            '得意分類追加 2013.12.12
            txtTokBnrCdFr.Text = ""
            txtTokBnrCdFr.CdCheck()
            txtTokBnrCdTo.Text = ""
            txtTokBnrCdTo.CdCheck()

            ' The category captions start with the customer names from FK01.
            ' rdoSirsk_CheckedChanged swaps them for supplier names, and rdoNounyu_CheckedChanged
            ' blanks them.
            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5
            txtTokskKbn1.Text = ""
            txtTokskKbn2.Text = ""
            txtTokskKbn3.Text = ""
            txtTokskKbn4.Text = ""
            txtTokskKbn5.Text = ""
            ' One copy per label by default; SetReportData writes each printed row
            ' CInt(txtMaisuu.Text) times.
            txtMaisuu.Text = "1"
            ' Setting the layout index raises cboYousi_SelectedIndexChanged only when the index
            ' actually changes, and that handler rebuilds both start-position lists.
            cboYousi.SelectedIndex = 0

            ' The lists are then built here for layout 0: columns 1 to 6 and rows 1 to 2. Each
            ' item's value equals its caption, and both lists start at 1.
            Me.cboCol.Items.Clear()
            For ii = 1 To 6
                Me.cboCol.AddList(ii.ToString(), ii)
            Next
            Me.cboRow.Items.Clear()
            Me.cboRow.AddList("1", 1)
            Me.cboRow.AddList("2", 2)
            Me.cboCol.Text = "1"
            Me.cboRow.Text = "1"

            '########プログラム専用ini情報###########
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "yousi", strVal) = 0 Then
                ' The layout must be restored before Col and Row, because a change of layout index
                ' rebuilds both lists and resets them to their first item. A non-numeric value
                ' throws here, and the Catch then skips the later steps; the template name is
                ' already set.
                cboYousi.SelectedIndex = CInt(strVal)
            Else
                cboYousi.SelectedIndex = 0
            End If

            '印刷開始位置
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Col", strVal) = 0 Then
                ' Col and Row are stored as SelectedIndex values (see FormClosing). A blank or -1
                ' entry falls back to the first item. An index past the end of the list throws and
                ' lands in the Catch below.
                If strVal = "" Or strVal = "-1" Then
                    cboCol.SelectedIndex = 0
                Else
                    cboCol.SelectedIndex = CInt(strVal)
                End If
            Else
                ' When no Col entry is stored, the start column is set to 2 by its caption rather
                ' than by index.
                Me.cboCol.Text = "2"
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Row", strVal) = 0 Then
                If strVal = "" Or strVal = "-1" Then
                    cboRow.SelectedIndex = 0
                Else
                    cboRow.SelectedIndex = CInt(strVal)
                End If
            Else
                ' Likewise, the start row defaults to 2 by caption when no Row entry exists.
                Me.cboRow.Text = "2"
            End If

        Catch ex As Exception
            ' GetFrame(0) is the constructor's own frame, so the message names this class and the
            ' constructor method (.ctor).
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(0)
            Dim strMsg As String = ex.Message & Environment.NewLine + Environment.NewLine + _
                                objCurFrame.GetMethod().ReflectedType.ToString() & Environment.NewLine & _
                                objCurFrame.GetMethod().Name
            ' Errors here go straight to a message box rather than through SetExceptionMsg, and
            ' the form is still created with whatever was set before the failure.
            MessageBox.Show(strMsg, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "フォームイベント"
    Private Sub FRM_ML61_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The Boolean from InitDisplay is not acted on. A False from its early checks leaves
            ' the form open with only the steps that ran before it.
            Call InitDisplay().Equals(False)

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
    End Sub

    Private Sub FRM_ML61_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The close is logged, and the window state and bounds are written before the
            ' SaveIniData check below, so they are saved whatever that call returns.
            FK01_WriteOpeLog("終了", "")

            ' フォーム状態を取得
            Call Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_STATE, CStr(CInt(Me.WindowState)))

            ' 通常時の場所と大きさを記録
            Call Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_WIDTH, CStr(Me.Width))
            Call Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_HIGHT, CStr(Me.Height))
            Call Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_LOCATION_TOP, CStr(Me.Top))
            Call Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_LOCATION_LEFT, CStr(Me.Left))

            ' SaveIniData stores the preview flag and the layout index. It returns True even after
            ' catching its own error, so the start position and printer caption below are still
            ' written.
            If Me.SaveIniData.Equals(False) Then Exit Sub


            '印刷開始位置
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Col", CStr(cboCol.SelectedIndex))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Row", CStr(cboRow.SelectedIndex))


            ' Stores the trimmed caption of the chosen printer under the fixed section of the
            ' form's ini file.
            Call Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_PRINTER_LABEL, cboPrinter.Text.Trim())


        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        Finally
            ' The Finally block clears the shared ML61_Const values and the detail table on every
            ' close, including one that follows an error.
            ML61_Const.MyIniData = Nothing
            ML61_Const.MyOutputJyoken = Nothing
            ML61_Const.MyPrinterLabel = Nothing
            Me.MyDetailData = Nothing
        End Try
    End Sub

    Private Sub FRM_ML61_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode.Equals(Keys.Enter) Then
                Select Case (Me.ActiveControl.Name)

                    Case "chkPrintPrev"


                End Select
            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
    End Sub
#End Region

#Region "発行処理"
    ''' <summary>
    ''' Overrides the base form's F10 handler, which ClearButton leaves usable. It runs the whole
    ''' label job: log the request, validate, query, pick the printer, fill the report, then preview
    ''' or print.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim ioForm As FRM_COM09_001 = Nothing
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Dim ii As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The form is disabled for the job. Every early Exit Sub below still passes through
            ' Finally, which re-enables the form and restores the cursor and the default printer.
            Me.Enabled = False

            Dim strOpeMsg As String = ""
            ' Select Case True takes the first radio button that is checked; if none is checked,
            ' the log text stays empty.
            Select Case True
                Case rdoToksk.Checked
                    strOpeMsg = strOpeMsg & "得意先ラベル" & ", " & lblJyoken.Text & "コード : " & txtTokskCd_Fr.Text & " ～ " & txtTokskCd_To.Text
                Case rdoSirsk.Checked
                    strOpeMsg = strOpeMsg & "仕入先ラベル" & ", " & lblJyoken.Text & "コード : " & txtSirskCd_F.Text & " ～ " & txtSirskCd_T.Text
                Case rdoNounyu.Checked
                    strOpeMsg = strOpeMsg & "納入先ラベル" & ", " & lblJyoken.Text & "コード : " & txtNounyuCd_Fr.Text & " ～ " & txtNounyuCd_To.Text
            End Select
            FK01_WriteOpeLog("発行", strOpeMsg)


            ' This is first set to the combo caption and is replaced below by the resolved printer
            ' name, which GetOutputInfo then copies into PrintNm.
            ML61_Const.MyPrinterLabel = cboPrinter.Text.Trim()

            '入力チェック
            If Me.ChkHeaderInput.Equals(False) Then
                Exit Sub
            End If

            If Me.ChkOutputInput.Equals(False) Then
                Exit Sub
            End If

            If Me.GetMeisaiData.Equals(False) Then
                Exit Sub
            End If

            ' Template path for the report; SetReport assigns the same path again before it starts
            ' the document.
            XlsxReport1.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            MyXlsDataCnt = 0
            ' Row total of the loaded detail data, kept for the length of the job.
            MyXlsDataMaxCnt = MyDetailData.Rows.Count
            ' The cursor goes back to normal so that the printer warning below is not shown under
            ' a wait cursor.
            Me.Cursor = Cursors.Default
            Dim selPrinterCaption As String
            Dim strErrPrinterLabel As String = ""
            Dim blnIniFile As Boolean = False
            ' SelectedItem is Nothing when the printer combo has no selection, and reading Text
            ' then throws into the Catch.
            Dim BaseCaption As String = cboPrinter.SelectedItem.Text()

            '実在するプリンタの正式名称を返す
            selPrinterCaption = Com02_CheckWanPrinter(BaseCaption, strErrPrinterLabel, blnIniFile)
            ' A non-empty result is an installed printer's real name. Otherwise the fallback in
            ' strErrPrinterLabel is used. The job stops only when that fallback is also empty and
            ' preview is off; in preview mode an empty printer name is accepted.
            If selPrinterCaption <> "" Then
                ML61_Const.MyPrinterLabel = selPrinterCaption


            Else
                selPrinterCaption = strErrPrinterLabel
                ML61_Const.MyPrinterLabel = selPrinterCaption
                If chkPrintPrev.Checked = False And selPrinterCaption = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", _
                                    "ラベル", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' Progress dialog, kept on top, that SetReport updates and then checks for a cancel
            ' click.
            ioForm = New FRM_COM09_001(Me, True, New String() {ML61_Const.CSTR_COM09_001_TITLE})
            ioForm.TopMost = True

            ' GetOutputInfo returns a single row. Row 0 supplies the template sheet name that
            ' SetRepPageBegin needs, so MyOutputName must be set before SetReport runs.
            Me.MyPrintInfo = Me.GetOutputInfo()
            Me.MyOutputName = Me.MyPrintInfo.Rows(ii)("PrintKind").ToString()
            ' RepCtrl holds the same XlsxReport1 instance that GetOutputInfo stored; it is cast
            ' back here from the table's object column.
            XlsxReport1 = DirectCast(Me.MyPrintInfo.Rows(ii)("RepCtrl"), CellReport)

            '出力先プリンタを既定に設定する
            Call FK01_SetDefaultPrinter(Me.MyPrintInfo.Rows(ii)("PrintNm").ToString())

            '印刷実行
            If Me.SetReport(ioForm).Equals(False) Then Exit Sub

            ' The progress dialog is closed before printing. Setting ioForm to Nothing keeps
            ' Finally from closing it a second time.
            ioForm.Close()
            ioForm.Dispose()
            ioForm.TopMost = False
            ioForm = Nothing


            '--------------印刷------------
            Me.Cursor = Cursors.WaitCursor

            '印刷プレビュー
            Call Me.OutPreViewReport()

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, objCurFrame)
        Finally
            ' The system default printer was switched to the label printer above; here it is set
            ' back to gstrDefaultPrinterNm on every exit path.
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            If Not ioForm Is Nothing Then
                ioForm.Close()
                ioForm.Dispose()
                ioForm = Nothing
            End If
            ' The output table is dropped after each job, once OutPreViewReport has finished with
            ' it.
            Me.MyPrintInfo = Nothing

            Me.Cursor = Cursors.Default
            Me.Enabled = True
        End Try

    End Sub


#End Region

#Region "メニュー"
#End Region

#Region "セル報告"

#End Region

#Region "Vb-Report"
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by the component are passed, together with the component, to
        ' Com02_JudgeVBReportError.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

#Region "画面初期化"
    ''' <summary>
    ''' 画面項目初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InitDisplay() As Boolean

        Dim intRet As Integer = 0
        Dim strErrMsg As String = String.Empty
        Try

            'アクティブウィンドウ設定//
            intRet = FK01_UpdateActivePG(MDL_ML61_Main.ProgramId, Me.Handle, strErrMsg)
            ' A result below CINT_RET_EXIST ends initialization with False and no message.
            ' FK01_Initialize below must return exactly CINT_RET_EXIST, and it shows strErrMsg
            ' when it does not.
            If intRet < CINT_RET_EXIST Then
                Return False
            End If

            'ファンクションキー設定//
            Call SetShortcuts(Me, Me.GcShortcut1)

            '初期処理実行//
            intRet = FK01_Initialize(True, strErrMsg)
            If Not intRet.Equals(CINT_RET_EXIST) Then
                MessageBox.Show(strErrMsg, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            '呼び出し元からのパラメータ有りの場合
            If Not MDL_ML61_Main.PgParam.Length <= 2 Then
                If Not MDL_ML61_Main.PgParam(CINT_PARAM_WIN_HANDLE) Is Nothing Then '呼び出し元フォームのウィンドウハンドル取得
                    ML61_Const.MyWinHandle = CInt(MDL_ML61_Main.PgParam(CINT_PARAM_WIN_HANDLE))
                End If
            End If

            ' The steps run in this order: window bounds, header, detail, buttons, then printer
            ' list. ClearDetail is also where MyOutputName first gets a value that is not Nothing.
            InitFormInfo()
            '画面項目クリア//
            Call ClearHeader()

            Call ClearDetail()

            Call ClearButton()

            Call ClearPrinter()
        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
        ' True is returned even when a step above threw and was reported.
        Return True
    End Function
    ''' <summary>
    ''' プリンター情報設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearPrinter()
        Dim strVal As String = ""
        Try

            Dim strDefaultPrinter As String = ""
            Dim strPrinterLabel As String = ""

            Dim iniPath As String = gstrMyPgIniFullPath

            ' `And` evaluates both sides. The saved label is kept only when the read succeeds
            ' (result 0) and the value is not empty.
            If Com05_IniGet(iniPath, CSTR_INI_KEY_SECTION_FIXED, CSTR_INI_PRINTER_LABEL, strVal) = 0 And Not strVal = "" Then
                strPrinterLabel = Trim(strVal)
            End If


            Dim selPrinterCaption As String
            Dim strErrPrinterLabel As String = ""
            Dim blnIniFile As Boolean = False

            ' Resolves the saved label to an installed printer's name. An empty result means there
            ' is no match, and the saved label then plays no part in the selection.
            selPrinterCaption = Com02_CheckWanPrinter(strPrinterLabel, strErrPrinterLabel, blnIniFile)

            Dim printers As String()

            ' strDefaultPrinter is passed to FK04_GetPrinter and is then used as the fallback
            ' selection below.
            printers = FK04_GetPrinter(strDefaultPrinter)

            ' Printer names are appended to whatever the combo already holds.
            For index = 0 To printers.Length - 1
                cboPrinter.Items.Add(printers(index))
            Next

            ' The selection goes to the resolved saved printer first, then the default printer,
            ' then the first item. With an empty list SelectedIndex stays -1, and the SelectedItem
            ' read in SubF10Syori then fails.
            If Not selPrinterCaption = "" Then
                FK04_GetComboSelectIndex(cboPrinter, selPrinterCaption)
            Else
                FK04_GetComboSelectIndex(cboPrinter, strDefaultPrinter)
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub
    ''' <summary>
    ''' ヘッダーコントロール画面初期化/
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearHeader()

        Dim iniData As Hashtable = ML61_Const.MyIniData
        Dim ioValue As Object
        Try
            ' Reads the preview flag from the shared ML61_Const.MyIniData table. A missing table
            ' or key throws and is reported, leaving the checkbox unchanged. Only the text 1 turns
            ' preview on.
            ioValue = iniData.Item(CSTR_INI_KEY_PREVIEW).ToString()
            If ioValue.Equals("1") Then
                Me.chkPrintPrev.Checked = True
            Else
                Me.chkPrintPrev.Checked = False
            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub
    ''' <summary>
    ''' 明細コントロール画面初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearDetail()

        Try
            '表示された集計条件により表示された印刷対象明細データを
            'データグリッドにセットする為、前回退避データを初期化する//
            Me.MyDetailData = Nothing
            ' The counters go back to 0. MyOutputName is set to String.Empty so that its getter,
            ' which calls Equals, no longer finds Nothing.
            Me.MyXlsPageNo = 0
            Me.MyXlsDataCnt = 0
            Me.MyXlsDataMaxCnt = 0
            Me.MyOutputName = String.Empty
            Me.lblDataCnt.Text = String.Empty
        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub

    ''' <summary>
    ''' ボタン初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearButton()

        Try

            ' Only F10, which runs SubF10Syori, and F12 stay usable; F5 to F9 and F11 are set out
            ' of use.
            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)            'ML61からｱｳﾄのため削除
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          'ML61からｱｳﾄのため削除
            Call SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse)

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub

    Private Sub InitFormInfo()
        Dim intRetCD As Integer = 0
        Dim strBuf As String = String.Empty
        Try
            'ウインドウの状態/大きさを前回終了時の状態に設定
            ' フォーム状態復元
            intRetCD = Com05_IniGet(MDL_ML61_Main.IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_STATE, strBuf)
            ' The window state is restored only when the key exists and is not blank. It is
            ' compared as a number: 2 (Maximized) maximizes the form, 1 (Minimized) restores
            ' nothing so the form opens at its designed size, and 0 (Normal) applies each saved
            ' width, height, top and left that is present.
            If intRetCD.Equals(CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then

                If CDbl(strBuf).Equals(CDbl(FormWindowState.Maximized)) Then
                    ' 前回終了時に最大化していた場合
                    Me.WindowState = FormWindowState.Maximized

                ElseIf Not CDbl(strBuf).Equals(CDbl(FormWindowState.Minimized)) Then
                    ' 最小化でなかった場合
                    ' 通常時の場所と大きさを復元
                    intRetCD = Com05_IniGet(MDL_ML61_Main.IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_WIDTH, strBuf)
                    If intRetCD.Equals(CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                        ' CInt of a non-numeric entry throws; the Catch reports it and skips the
                        ' remaining bounds.
                        Me.Width = CInt(strBuf)
                    End If

                    intRetCD = Com05_IniGet(MDL_ML61_Main.IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_HIGHT, strBuf)
                    If intRetCD.Equals(CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                        Me.Height = CInt(strBuf)
                    End If

                    intRetCD = Com05_IniGet(MDL_ML61_Main.IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_LOCATION_TOP, strBuf)
                    If intRetCD.Equals(CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                        Me.Top = CInt(strBuf)
                    End If

                    intRetCD = Com05_IniGet(MDL_ML61_Main.IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_LOCATION_LEFT, strBuf)
                    If intRetCD.Equals(CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
    End Sub


    ''' <summary>
    ''' Ini情報の保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Overloads Function SaveIniData() As Boolean
        Try
            ' The preview flag is written as the text 1 or 0, which is the form that ClearHeader
            ' tests for.
            If Me.chkPrintPrev.Checked.Equals(True) Then
                Call Com05_IniSet(MDL_ML61_Main.IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_KEY_PREVIEW, "1")

            Else
                Call Com05_IniSet(MDL_ML61_Main.IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_KEY_PREVIEW, "0")
            End If

            ' The layout index is saved under the form's name as yousi, the key the constructor
            ' reads back.
            Call Com05_IniSet(MDL_ML61_Main.IniFilePath, Me.Name, "yousi", CStr(Me.cboYousi.SelectedIndex))


        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Warning, objCurFrame)
        End Try
        ' Always True, so the SaveIniData check in FormClosing never stops the remaining writes.
        Return True
    End Function

#Region "データ取得"
    ''' <summary>
    ''' 内部共用データ取得//
    ''' </summary>
    ''' <param name="strSql">SQL</param>
    ''' <returns>取得データ</returns>
    ''' <remarks></remarks>
    Private Function GetData(ByVal strSql As String) As DataTable

        Dim ds As New DataSet
        Dim dt As New DataTable

        Try
            ' A non-Ok result from ExecuteAdapter returns Nothing without a message. Zero rows
            ' show the no-data message and also return Nothing. An exception is reported, and dt
            ' is returned as it stood at that point.
            If Not MDL_ML61_Main.MyDbManager.ExecuteAdapter(strSql, ds, String.Empty).Equals(Com01Def.Com01Err.Ok) Then
                Return Nothing
            End If
            ' Only the first table of the result set is used.
            dt = ds.Tables(0)

            If dt.Rows.Count.Equals(0) Then
                'メッセージ//
                MessageBox.Show(ML61_Const.CMSG_I_NO_DATA, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Return Nothing
            End If
        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

        Return dt

    End Function

    Private Function GetMeisaiData() As Boolean

        Dim DT_BODY_DATA As New DataTable

        Try
            ' SQL_GetBodyData builds the query from the selected mode and the entered criteria.
            DT_BODY_DATA = GetData(SQL_GetBodyData)
            ' A Nothing result, from a failed query or from zero rows, leads to the no-data
            ' message and a False return, which ends SubF10Syori.
            If Not IsNothing(DT_BODY_DATA).Equals(True) Then
                '検索処理成功にて明細データ格納部をリセットし
                'データをセットする//
                Me.MyDetailData = DT_BODY_DATA
                ' AcceptChanges marks the loaded rows as unchanged. The blanking pass in
                ' SetReportData later edits these same row objects.
                Me.MyDetailData.AcceptChanges()
            Else
                MessageBox.Show(ML61_Const.CMSG_I_NO_DATA, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
        ' True is also returned after a caught exception, and MyDetailData is then left as it was.
        Return True
    End Function

#End Region
#End Region

#Region "帳票印刷"
    ''' <summary>
    ''' Vb-Report帳票印刷
    ''' </summary>
    ''' <param name="frmCom09_001"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetReport(ByRef frmCom09_001 As FRM_COM09_001) As Boolean

        Dim intRow As Integer
        Dim intCnt As Integer
        Dim intPageCnt As Integer
        Dim DT_DISP_DATA As DataTable = Me.MyDetailData
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Dim ioValue As Object
        Try
            '印刷全体情報を設定
            Call Me.SetPrintName()
            ' The template path is set before Report.Start, which opens the document under the
            ' name ラベル; OutPreViewReport later fetches it by that same name with GetDocument.
            XlsxReport1.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            '印刷レポート開始処理
            XlsxReport1.Report.Start("ラベル")
            ' 新規ブック
            XlsxReport1.Report.File()

            ' Opens the sheet named by MyOutputName. This needs MyOutputName to be set from
            ' GetOutputInfo first; otherwise no page is started.
            Call Me.SetRepPageBegin()

            ' The page's Repeat runs from row 1 to the current layout's row constant.
            ' SetRepChangingPage makes the same call after each page break, so every page gets it.
            If cboYousi.SelectedIndex = 0 Then
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW)
            Else
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW_2)
            End If

            '印刷明細部出力処理
            If Me.SetReportData(intRow).Equals(False) Then
                Return False
            End If

            ' With MyXlsDataCnt still at 0 from SubF10Syori, this call is ShowProgress(0, 1, 0).
            ' DoEvents lets the dialog handle a cancel click before CancelClicked is read.
            frmCom09_001.ShowProgress(0, Me.MyXlsDataCnt + 1, Me.MyXlsDataCnt)
            Application.DoEvents()
            ' On cancel, the page and the report are ended here and again in Finally, and False
            ' makes SubF10Syori skip printing.
            If frmCom09_001.CancelClicked.Equals(True) Then
                MessageBox.Show(ML61_Const.CMSG_W_STOP_OUTPUT, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()

                Return False
            End If
            Me.MyXlsPageNo = 0


            Return True

        Catch ex As Exception
            ' An exception is reported, and the function falls through to its default False.
            ' Finally then ends the page and the report on every path, so the document is closed
            ' before OutPreViewReport fetches it.
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        Finally

            'ページを閉じる
            XlsxReport1.Page.End()

            'ドキュメントを閉じる
            XlsxReport1.Report.End()

        End Try
    End Function


    ''' <summary>
    ''' 帳票明細部分作成
    ''' </summary>
    ''' <param name="intLabtuNoCnt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetReportData(ByVal intLabtuNoCnt As Integer) As Boolean
        Dim intRow As Integer = 0
        Dim intXlsCol As Integer = 0
        Dim intPageNo As Integer = 0
        Dim DT_DISP_DATA As DataTable = Me.MyDetailData
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Dim intpagecnt As Integer = 0
        Dim sbWhereCondition As New StringBuilder
        Dim MeisaiRow() As DataRow
        Dim intMeisaiCnt As Integer
        Dim ii As Integer
        Dim intRepIdx As Integer = 0
        Dim intDenCnt As Integer = 0
        Dim idoNum As Integer

        ' haba_x is the number of labels stacked in one column block, haba_y the number of sheet
        ' rows one label takes, and GyouPageMax the number of labels per page. All three come from
        ' ML61_Const for the chosen layout.
        Dim haba_x As Integer
        Dim haba_y As Integer
        Dim GyouPageMax As Integer
        Dim IntSkip As Integer

        Try

            If cboYousi.SelectedIndex = 0 Then
                haba_x = ML61_Const.CINT_ROW_DATA
                haba_y = ML61_Const.CINT_DATA_ROW
                GyouPageMax = ML61_Const.CINT_PAGE_MAX_ROW
            Else
                haba_x = ML61_Const.CINT_ROW_DATA_2
                haba_y = ML61_Const.CINT_DATA_ROW_2
                GyouPageMax = ML61_Const.CINT_PAGE_MAX_ROW_2
            End If

            '詰めるTOKSKをクリアする
            sbWhereCondition = New StringBuilder
            ' An empty filter makes Select return every row in table order, which is the query's
            ' ORDER BY. The array holds the same DataRow objects as MyDetailData, so edits here
            ' change the stored data.
            MeisaiRow = DT_DISP_DATA.Select(sbWhereCondition.ToString)
            sbWhereCondition = Nothing

            ' In customer mode with destinations, the joined query gives one row per destination,
            ' ordered by customer and then by HINDO descending. This pass keeps T_TOKSK_CD only on
            ' each customer's first row and blanks it on later rows whose N_HINDO is not greater.
            ' Example: rows A/5, A/3, A/3, B/1 leave A/5 and B/1, so the print loop writes one
            ' label per customer.
            If Me.rdoToksk.Checked And chkTokskOnly.Checked = False Then

                For intMeisaiCnt = 0 To MeisaiRow.Length - 1
                    ' The first row of a block is never blanked, and IntSkip = 1 points the next
                    ' comparison at it.
                    If intMeisaiCnt = 0 Then
                        IntSkip = IntSkip + 1
                    Else

                        If MeisaiRow(intMeisaiCnt - IntSkip)("T_TOKSK_CD") Is "" Then '「IntSkipスキップ分を引いたT_TOKSK_CD」と「本数分のT_TOKSK_CD」が同じため比較前にIntSkipを加算する必要あり
                            IntSkip = IntSkip + 1 'ｽｷｯﾌﾟ機能追加によりT_TOKSKがブランクになったらスキップを+１する
                        End If
                        ' A different customer code starts a new block, and IntSkip goes back to 1
                        ' so the next row is compared with this one.
                        If Not MeisaiRow(intMeisaiCnt - IntSkip)("T_TOKSK_CD").ToString = MeisaiRow(intMeisaiCnt)("T_TOKSK_CD").ToString Then
                            IntSkip = 1
                        Else
                            ' Val turns a missing HINDO into 0, because DBNull's ToString is
                            ' empty.
                            If Not Val(MeisaiRow(intMeisaiCnt - IntSkip)("N_HINDO").ToString) < Val(MeisaiRow(intMeisaiCnt)("N_HINDO").ToString) Then
                                MeisaiRow(intMeisaiCnt)("T_TOKSK_CD") = ""
                            End If

                        End If
                    End If
                Next
            End If

            ' A row is printed unless the pass above blanked it; in the other modes, and when
            ' chkTokskOnly is checked, every row is printed. Each printed row is repeated
            ' CInt(txtMaisuu.Text) times. A non-numeric count throws into the Catch, and the
            ' method returns False.
            For intMeisaiCnt = 0 To MeisaiRow.Length - 1
                If Not rdoToksk.Checked OrElse chkTokskOnly.Checked OrElse MeisaiRow(intMeisaiCnt)("T_TOKSK_CD") IsNot "" Then
                    For ii = 0 To CInt(txtMaisuu.Text) - 1
                        ' Before the very first label, the chosen start position skips cells:
                        ' intDenCnt counts the skipped labels and idoNum the sheet rows they
                        ' cover. With haba_x 2 and haba_y 5, column 3 and row 2 give intDenCnt =
                        ' 2*2+1 = 5 and idoNum = 5*2*2+5*1 = 25.
                        If ii = 0 And intMeisaiCnt = 0 Then
                            If Not CInt(cboRow.Text) = 1 Or Not CInt(cboCol.Text) = 1 Then
                                intDenCnt = intDenCnt + haba_x * (CInt(cboCol.Text) - 1) + (CInt(cboRow.Text) - 1)
                                idoNum = idoNum + haba_y * haba_x * (CInt(cboCol.Text) - 1) + haba_y * (CInt(cboRow.Text) - 1)
                            End If
                        End If

                        ' The page break is taken just before a label that would be number
                        ' GyouPageMax on the page, so no empty trailing page is started.
                        ' SetRepChangingPage resets intDenCnt and idoNum to 0 through ByRef.
                        If Not intDenCnt = 0 And intDenCnt = GyouPageMax Then
                            Call Me.SetRepChangingPage(intDenCnt, intPageNo, idoNum, intLabtuNoCnt)
                        End If

                        ' intRepIdx goes into SetRepMeisaiRow's intDenCnt parameter and ii is the
                        ' copy number; the cell position comes from idoNum alone.
                        Call Me.SetRepMeisaiRow(MeisaiRow, intMeisaiCnt, idoNum, intRepIdx, ii)
                        ' Each label moves idoNum down by haba_y rows. SetRepMeisaiRow turns the
                        ' running value back into a row and column offset.
                        idoNum = idoNum + haba_y
                        intDenCnt = intDenCnt + 1
                        intRepIdx = intRepIdx + 1

                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 帳票見出し設定
    ''' </summary>
    ''' <param name="intLabtuNoCnt"></param>
    ''' <param name="intPageCnt"></param>
    ''' <remarks></remarks>
    Private Sub SetRepFooter(ByVal intLabtuNoCnt As Integer, ByVal intPageCnt As Integer)
        Dim DT_DISP_DATA As DataTable = Me.MyDetailData
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Dim sbWhereCondition As New StringBuilder
        Dim MeisaiRow() As DataRow
        Try
            ' Does nothing unless intPageCnt equals MyXlsPageNo. Otherwise it selects the rows
            ' that share the DATA_NO of row intLabtuNoCnt, and a missing row or column there is
            ' reported by the Catch.
            If Not intPageCnt.Equals(Me.MyXlsPageNo) Then
                Exit Sub
            End If
            sbWhereCondition = New StringBuilder

            sbWhereCondition.AppendFormat("DATA_NO = '{0}'", DT_DISP_DATA.Rows(intLabtuNoCnt)("DATA_NO").ToString())

            MeisaiRow = DT_DISP_DATA.Select(sbWhereCondition.ToString)
            sbWhereCondition = Nothing

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
    End Sub

    ''' <summary>
    ''' 帳票の枠のスタート位置
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRepPageBegin()

        ' Starts page 1 on the template sheet whose name equals MyOutputName. A name that matches
        ' neither constant starts no page.
        Select Case Me.MyOutputName
            Case CSTR_TEMP_SHEET_NM_LABEL

                XlsxReport1.Page.Start(CSTR_TEMP_SHEET_NM_LABEL, "1")

            Case CSTR_TEMP_SHEET_NM_LABEL_2

                XlsxReport1.Page.Start(CSTR_TEMP_SHEET_NM_LABEL_2, "1")

        End Select

    End Sub

    ''' <summary>
    ''' 帳票内容描写後ページ用
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRepPageEnd()

        'ページを閉じる
        XlsxReport1.Page.End()

        'ドキュメントを閉じる
        XlsxReport1.Report.End()

    End Sub

    ''' <summary>
    ''' 頁をチェンジする設定
    ''' </summary>
    ''' <param name="intOutCnt"></param>
    ''' <param name="intLabtuNoCnt"></param>
    ''' <param name="intXlsCol"></param>
    ''' <remarks></remarks>
    Private Sub SetRepChangingPage(ByRef intOutCnt As Integer, ByRef intPageNo As Integer, ByRef intXlsCol As Integer, ByVal intLabtuNoCnt As Integer)
        Try

            ' Moves to a new page and applies the same Repeat range as SetReport, chosen by the
            ' current layout index.
            XlsxReport1.Page.Next(True)

            If cboYousi.SelectedIndex = 0 Then
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW)
            Else
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW_2)
            End If

            'リセットする
            intXlsCol = 0

            ' idoNum and intDenCnt from SetReportData arrive here ByRef as intXlsCol and intOutCnt
            ' and drop to 0, so the next label lands in the first cell of the new page; intPageNo
            ' is not changed.
            intOutCnt = 0

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one label's fields into the named template cells at an offset derived from intXlsCol;
    ''' intDenCnt and ii are received but play no part in the position.
    ''' </summary>
    Private Sub SetRepMeisaiRow(ByVal drDisp() As DataRow, ByVal intMeisaiCnt As Integer, ByVal intXlsCol As Integer, ByVal intDenCnt As Integer, ByVal ii As Integer)
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Try

            Dim intColIdx_count As Integer
            Dim intRowIdx As Integer
            ' Converts the running sheet-row offset into a grid cell. The row offset is intXlsCol
            ' modulo CINT_DATA_ROW*CINT_ROW_DATA, and the column offset is the number of whole
            ' blocks passed times CINT_DATA_COL. With CINT_DATA_ROW 5 and CINT_ROW_DATA 2, an
            ' intXlsCol of 25 gives row 25-2*10 = 5 and column 2*CINT_DATA_COL.
            If Not intXlsCol = 0 Then
                If cboYousi.SelectedIndex = 0 Then
                    ' The CInt test only decides whether to compute the block count. For ratios
                    ' below 1, Math.Floor gives 0 either way, so the column offset is 0.
                    If CInt(intXlsCol / CInt(ML61_Const.CINT_DATA_ROW) / CInt(ML61_Const.CINT_ROW_DATA)) >= 1 Then
                        intColIdx_count = CInt(Math.Floor(intXlsCol / CInt(ML61_Const.CINT_DATA_ROW) / CInt(ML61_Const.CINT_ROW_DATA)) * CInt(ML61_Const.CINT_DATA_COL))
                    Else
                        intColIdx_count = 0
                    End If
                    If intXlsCol / CInt(ML61_Const.CINT_DATA_ROW) >= CInt(ML61_Const.CINT_ROW_DATA) Then
                        intRowIdx = intXlsCol - CInt(Math.Floor(intXlsCol / CInt(ML61_Const.CINT_DATA_ROW * ML61_Const.CINT_ROW_DATA)) * CInt(ML61_Const.CINT_DATA_ROW * ML61_Const.CINT_ROW_DATA))
                    Else
                        ' Below one full block, ((x+R)/R-1)*R equals x, so the row offset is
                        ' intXlsCol itself; for example, 5 with R = 5 stays 5.
                        intRowIdx = CInt(((intXlsCol + CInt(ML61_Const.CINT_DATA_ROW)) / CInt(ML61_Const.CINT_DATA_ROW) - 1) * CInt(ML61_Const.CINT_DATA_ROW))
                    End If
                Else
                    ' The same arithmetic for the other layout, using the _2 constants.
                    If CInt(intXlsCol / CInt(ML61_Const.CINT_DATA_ROW_2) / CInt(ML61_Const.CINT_ROW_DATA_2)) >= 1 Then
                        intColIdx_count = CInt(Math.Floor(intXlsCol / CInt(ML61_Const.CINT_DATA_ROW_2) / CInt(ML61_Const.CINT_ROW_DATA_2)) * CInt(ML61_Const.CINT_DATA_COL_2))
                    Else
                        intColIdx_count = 0
                    End If
                    If intXlsCol / CInt(ML61_Const.CINT_DATA_ROW_2) >= CInt(ML61_Const.CINT_ROW_DATA_2) Then
                        intRowIdx = intXlsCol - CInt(Math.Floor(intXlsCol / CInt(ML61_Const.CINT_DATA_ROW_2 * ML61_Const.CINT_ROW_DATA_2)) * CInt(ML61_Const.CINT_DATA_ROW_2 * ML61_Const.CINT_ROW_DATA_2))
                    Else
                        intRowIdx = CInt(((intXlsCol + CInt(ML61_Const.CINT_DATA_ROW_2)) / CInt(ML61_Const.CINT_DATA_ROW_2) - 1) * CInt(ML61_Const.CINT_DATA_ROW_2))
                    End If
                End If
            Else
                ' Offset 0, the first cell of a page, maps to row 0 and column 0.
                intRowIdx = 0
                intColIdx_count = 0
            End If

            ' Each branch writes the same set of named template cells (both name lines, their 様付
            ' and 敬称付 forms, both code cells, postcode, both address lines and the honorific) at
            ' the computed offsets; only the source columns differ.
            If rdoToksk.Checked Then
                If chkTokskOnly.Checked Then
                    If Not drDisp(intMeisaiCnt)("L_NM2").ToString.Trim() = "" Then
                        XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                        XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM2").ToString + " 様"
                    Else
                        XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString + " 様"
                        XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = ""
                    End If
                    XlsxReport1.Cell("**宛先1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                    XlsxReport1.Cell("**宛先2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM2").ToString
                    ' The code is printed trimmed, once inside parentheses and once after 登録番号.
                    XlsxReport1.Cell("**コード", intRowIdx, intColIdx_count).Value = "( " + drDisp(intMeisaiCnt)("L_CD").ToString.Trim + " )"
                    XlsxReport1.Cell("**登録番号_コード", intRowIdx, intColIdx_count).Value = "登録番号 " + drDisp(intMeisaiCnt)("L_CD").ToString.Trim

                    XlsxReport1.Cell("**敬称", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString


                    If drDisp(intMeisaiCnt)("L_NM2").ToString.Trim() = "" Then
                        XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString.Trim + " " + drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString
                        XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = ""
                    Else
                        XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString.Trim
                        XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM2").ToString.Trim + " " + drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString
                    End If

                    XlsxReport1.Cell("**郵便番号", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_POST_NO").ToString
                    XlsxReport1.Cell("**住所1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_ADR1").ToString
                    XlsxReport1.Cell("**住所2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_ADR2").ToString
                Else

                    ' In join mode, a row with a destination prints the destination's N_ columns.
                    ' A customer without a destination has DBNull there, whose ToString is empty,
                    ' so the customer's own T_ columns are printed instead.
                    If Not drDisp(intMeisaiCnt)("N_TOKSK_CD").ToString = "" Then
                        If Not drDisp(intMeisaiCnt)("N_NM2").ToString.Trim() = "" Then
                            XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM1").ToString
                            XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM2").ToString + " 様"
                        Else
                            XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM1").ToString + " 様"
                            XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = ""
                        End If
                        XlsxReport1.Cell("**宛先1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM1").ToString
                        XlsxReport1.Cell("**宛先2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM2").ToString
                        XlsxReport1.Cell("**コード", intRowIdx, intColIdx_count).Value = "( " + drDisp(intMeisaiCnt)("N_CD").ToString + " )"
                        XlsxReport1.Cell("**登録番号_コード", intRowIdx, intColIdx_count).Value = "登録番号 " + drDisp(intMeisaiCnt)("N_CD").ToString.Trim
                        XlsxReport1.Cell("**郵便番号", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_POST_NO").ToString
                        XlsxReport1.Cell("**住所1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_ADR1").ToString
                        XlsxReport1.Cell("**住所2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_ADR2").ToString
                        XlsxReport1.Cell("**敬称", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_KEISYO_NM").ToString

                        If drDisp(intMeisaiCnt)("N_NM2").ToString.Trim() = "" Then
                            XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM1").ToString.Trim + " " + drDisp(intMeisaiCnt)("N_KEISYO_NM").ToString
                            XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = ""
                        Else
                            XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM1").ToString.Trim
                            XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("N_NM2").ToString.Trim + " " + drDisp(intMeisaiCnt)("N_KEISYO_NM").ToString
                        End If
                    Else
                        XlsxReport1.Cell("**宛先1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM1").ToString
                        XlsxReport1.Cell("**宛先2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM2").ToString
                        If Not drDisp(intMeisaiCnt)("T_NM2").ToString.Trim() = "" Then
                            XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM1").ToString
                            XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM2").ToString + " 様"
                        Else
                            XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM1").ToString + " 様"
                            XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = ""
                        End If
                        XlsxReport1.Cell("**コード", intRowIdx, intColIdx_count).Value = "( " + drDisp(intMeisaiCnt)("T_CD").ToString.Trim + " )"
                        XlsxReport1.Cell("**登録番号_コード", intRowIdx, intColIdx_count).Value = "登録番号 " + drDisp(intMeisaiCnt)("T_CD").ToString.Trim
                        XlsxReport1.Cell("**郵便番号", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_POST_NO").ToString
                        XlsxReport1.Cell("**住所1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_ADR1").ToString
                        XlsxReport1.Cell("**住所2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_ADR2").ToString

                        Select Case True
                            Case rdoToksk.Checked
                                XlsxReport1.Cell("**敬称", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_KEISYO_NM").ToString
                            Case Else
                                XlsxReport1.Cell("**敬称", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_KEISYO_NM").ToString
                        End Select


                        If drDisp(intMeisaiCnt)("T_NM2").ToString.Trim() = "" Then
                            XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM1").ToString.Trim + " " + drDisp(intMeisaiCnt)("T_KEISYO_NM").ToString
                            XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = ""
                        Else
                            XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM1").ToString.Trim
                            XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("T_NM2").ToString.Trim + " " + drDisp(intMeisaiCnt)("T_KEISYO_NM").ToString
                        End If
                    End If
                End If
            Else
                ' Supplier and destination modes print the L_ columns, which their queries alias
                ' to the same names as the customer-only query.
                XlsxReport1.Cell("**宛先1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                XlsxReport1.Cell("**宛先2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM2").ToString
                If Not drDisp(intMeisaiCnt)("L_NM2").ToString.Trim() = "" Then
                    XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                    XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM2").ToString + " 様"
                Else
                    XlsxReport1.Cell("**宛先1_様付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString + " 様"
                    XlsxReport1.Cell("**宛先2_様付", intRowIdx, intColIdx_count).Value = ""
                End If
                XlsxReport1.Cell("**コード", intRowIdx, intColIdx_count).Value = "( " + drDisp(intMeisaiCnt)("L_CD").ToString.Trim + " )"
                XlsxReport1.Cell("**登録番号_コード", intRowIdx, intColIdx_count).Value = "登録番号 " + drDisp(intMeisaiCnt)("L_CD").ToString.Trim
                XlsxReport1.Cell("**郵便番号", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_POST_NO").ToString
                XlsxReport1.Cell("**住所1", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_ADR1").ToString
                XlsxReport1.Cell("**住所2", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_ADR2").ToString
                If drDisp(intMeisaiCnt)("L_NM2").ToString.Trim() = "" Then
                    XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString.Trim + " " + drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString
                    XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = ""
                Else
                    XlsxReport1.Cell("**宛先1_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM1").ToString.Trim
                    XlsxReport1.Cell("**宛先2_敬称付", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_NM2").ToString.Trim + " " + drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString
                End If

                XlsxReport1.Cell("**敬称", intRowIdx, intColIdx_count).Value = drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString

            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub
    ''' <summary>
    ''' 帳票イメージで表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OutPreViewReport()
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Dim ii As Integer = 0
        Try
            ' Setting TopMost on and then off brings the form to the front without leaving it on
            ' top.
            Me.TopMost = True
            Me.TopMost = False
            Me.Refresh()
            ' 出力情報分ループする
            For ii = 0 To Me.MyPrintInfo.Rows.Count - 1
                ' The preview form receives the caption, a save path under gstrMyTmpDirNm, and the
                ' printer name from PrintNm.
                Dim frmClickOnce As FRM_COM01_Preview = New FRM_COM01_Preview("ラベル",
                                                                              gstrMyTmpDirNm & "\ラベル",
                                                                              Me.MyPrintInfo.Rows(ii)("PrintNm").ToString,
                                                                              False)

                frmClickOnce.SetDocument(XlsxReport1.GetDocument("ラベル"))
                ' When checked, the modal preview is shown; otherwise the document goes straight
                ' to the printer that SubF10Syori made the default.
                If chkPrintPrev.Checked.Equals(True) Then
                    '印字プレビュー
                    Call frmClickOnce.ShowDialog(Me)
                Else
                    '印字直接印字
                    Call frmClickOnce.PrintDirect()
                End If

                Call frmClickOnce.Dispose()
                frmClickOnce = Nothing
                Me.Refresh()
            Next

            Me.TopMost = True
            Me.TopMost = False

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

    End Sub

    ''' <summary>
    ''' 帳票出力設定ファイル存在チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkOutputInput() As Boolean
        Dim strReportFullPath As String = String.Empty
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Try

            ' Any non-zero result from Com05_CheckFileExist counts as a missing file, and the
            ' message shows the full path that was looked for. A caught exception still returns
            ' True.
            If Not Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) = 0 Then
                MessageBox.Show("デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")", _
                                CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(0)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Warning, objCurFrame)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' コンポーネントに印刷プレビューの設定をする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetPrintName()
        XlsxReport1 = Me.XlsxReport1
    End Sub

    Private Function GetOutputInfo() As System.Data.DataTable
        Dim DT_OUT_INFO As New System.Data.DataTable
        Dim dr As DataRow
        Dim ii As Integer = 0
        Dim hashData As Hashtable = ML61_Const.MyIniData
        Try
            ' Builds the one-row description of the job that SubF10Syori and OutPreViewReport
            ' read. PrintKind is the template sheet for the layout, PrintNm the resolved printer,
            ' ViewSaveName the temp path plus the sheet name, and RepCtrl the report component
            ' itself.
            With DT_OUT_INFO
                .Columns.Add("RowNo", GetType(Integer))
                .Columns.Add("PrintKind", GetType(String))
                .Columns.Add("PrintNm", GetType(String))
                .Columns.Add("ViewCaption", GetType(String))
                .Columns.Add("ViewSaveName", GetType(String))
                .Columns.Add("RepCtrl", GetType(CellReport))

                dr = DT_OUT_INFO.NewRow
                dr("RowNo") = ii

                If cboYousi.SelectedIndex = 0 Then
                    dr("PrintKind") = ML61_Const.CSTR_TEMP_SHEET_NM_LABEL
                Else
                    dr("PrintKind") = ML61_Const.CSTR_TEMP_SHEET_NM_LABEL_2
                End If

                ' MyPrinterLabel must already hold the resolved printer name, as SubF10Syori sets
                ' it before calling this.
                dr("PrintNm") = ML61_Const.MyPrinterLabel
                dr("ViewCaption") = "ラベル"

                If cboYousi.SelectedIndex = 0 Then
                    dr("ViewSaveName") = TempFilePath & ML61_Const.CSTR_TEMP_SHEET_NM_LABEL
                Else
                    dr("ViewSaveName") = TempFilePath & ML61_Const.CSTR_TEMP_SHEET_NM_LABEL_2
                End If

                dr("RepCtrl") = XlsxReport1
                .Rows.Add(dr)
                ii = ii + 1

            End With
        Catch ex As Exception
            ' On error, the table is returned with whatever columns and rows were added, possibly
            ' none, and the read of row 0 in SubF10Syori then throws into its own Catch.
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(0)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Warning, objCurFrame)
        End Try

        Return DT_OUT_INFO

    End Function

#End Region

#Region "共通ＳＱＬ"
    ''' <summary>
    ''' SQL文字列リテラル用に値をエスケープする
    ''' </summary>
    ''' <param name="value">値</param>
    ''' <returns>エスケープ後の値</returns>
    ''' <remarks></remarks>
    Private Function SqlStr(ByVal value As String) As String
        ' Nothing becomes an empty string, and each single quote is doubled so the value stays
        ' inside its quoted literal; a'b becomes a''b.
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 明細部検索SQL取得/
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SQL_GetBodyData() As String
        Dim sbSQL As New StringBuilder
        Dim iniData As Hashtable = ML61_Const.MyIniData
        Try
            With sbSQL

                ' The query depends on the mode. Customer-only reads M32_TOKSK, customer mode
                ' otherwise joins M33_NOUNYUSAKI, supplier mode reads M42_SIRSK, and destination
                ' mode reads M33_NOUNYUSAKI. The single-table queries alias their columns to the
                ' L_ names that SetRepMeisaiRow reads.
                Select Case True
                    Case rdoToksk.Checked
                        If chkTokskOnly.Checked Then

                            .AppendFormat("SELECT" & vbCrLf)
                            .AppendFormat(" TOKSK_NM1 AS L_NM1" & vbCrLf)
                            .AppendFormat(",TOKSK_NM2 AS L_NM2" & vbCrLf)
                            .AppendFormat(",TOKSK_CD AS L_CD" & vbCrLf)
                            .AppendFormat(",POST_NO AS L_POST_NO" & vbCrLf)
                            .AppendFormat(",ADR1 AS L_ADR1" & vbCrLf)
                            .AppendFormat(",ADR2 AS L_ADR2" & vbCrLf)
                            .AppendFormat(",KEISYO_NM AS L_KEISYO_NM" & vbCrLf)
                            .AppendFormat(" FROM" & vbCrLf)
                            .AppendFormat(" M32_TOKSK " & vbCrLf)
                            .AppendFormat(" WHERE" & vbCrLf)
                            ' The company code from FK01 and SIYO_KBN '1' limit the query. Each
                            ' criterion below is added only when its box is not empty, so empty
                            ' From and To boxes leave that side of the range open.
                            .AppendFormat(" KAISYA_CD = '{0}' " & vbCrLf, SqlStr(FK01.gstrKaiCd))
                            .AppendFormat(" AND SIYO_KBN = '1' " & vbCrLf)

                            If Not txtTokskCd_Fr.Text = "" Then
                                ' Code ranges compare as strings, with the box text passed
                                ' untrimmed, while the category boxes are trimmed first.
                                .AppendFormat("AND TOKSK_CD >= '{0}'" & vbCrLf, SqlStr(txtTokskCd_Fr.Text))
                            End If
                            If Not txtTokskCd_To.Text = "" Then
                                .AppendFormat("AND TOKSK_CD <= '{0}'" & vbCrLf, SqlStr(txtTokskCd_To.Text))
                            End If

                            '得意先分類追加 2013.12.12
                            If Not txtTokBnrCdFr.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_BNR_CD >= '{0}'" & vbCrLf, SqlStr(txtTokBnrCdFr.Text.Trim()))
                            End If
                            If Not txtTokBnrCdTo.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_BNR_CD <= '{0}'" & vbCrLf, SqlStr(txtTokBnrCdTo.Text.Trim()))
                            End If
                            If Not txtTokskKbn1.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_KBN1 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn1.Text.Trim()))
                            End If
                            If Not txtTokskKbn2.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_KBN2 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn2.Text.Trim()))
                            End If
                            If Not txtTokskKbn3.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_KBN3 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn3.Text.Trim()))
                            End If
                            If Not txtTokskKbn4.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_KBN4 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn4.Text.Trim()))
                            End If
                            If Not txtTokskKbn5.Text.Trim = "" Then
                                .AppendFormat("AND TOKSK_KBN5 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn5.Text.Trim()))
                            End If
                            .AppendFormat(" ORDER BY TOKSK_CD ASC " & vbCrLf)
                        Else
                            .AppendFormat("SELECT" & vbCrLf)
                            ' T_TOKSK_CD is the copy that SetReportData blanks to drop rows; T_CD
                            ' holds the same code and is the one that gets printed.
                            .AppendFormat(" TOK.TOKSK_CD AS T_TOKSK_CD" & vbCrLf)
                            .AppendFormat(",TOK.TOKSK_CD AS T_CD" & vbCrLf)
                            .AppendFormat(",TOK.TOKSK_NM1 AS T_NM1" & vbCrLf)
                            .AppendFormat(",TOK.TOKSK_NM2 AS T_NM2" & vbCrLf)
                            .AppendFormat(",TOK.POST_NO AS T_POST_NO" & vbCrLf)
                            .AppendFormat(",TOK.ADR1 AS T_ADR1" & vbCrLf)
                            .AppendFormat(",TOK.ADR2 AS T_ADR2" & vbCrLf)
                            .AppendFormat(",TOK.KEISYO_NM AS T_KEISYO_NM" & vbCrLf)
                            .AppendFormat(",NOU.TOKSK_CD AS N_TOKSK_CD" & vbCrLf)
                            .AppendFormat(",NOU.NOUNYU_CD AS N_CD" & vbCrLf)
                            .AppendFormat(",NOU.NOUNYU_NM1 AS N_NM1" & vbCrLf)
                            .AppendFormat(",NOU.NOUNYU_NM2 AS N_NM2" & vbCrLf)
                            .AppendFormat(",NOU.POST_NO AS N_POST_NO" & vbCrLf)
                            .AppendFormat(",NOU.ADR1 AS N_ADR1" & vbCrLf)
                            .AppendFormat(",NOU.ADR2 AS N_ADR2" & vbCrLf)
                            .AppendFormat(",NOU.KEISYO_NM AS N_KEISYO_NM" & vbCrLf)

                            ' HINDO feeds both the ORDER BY below and the per-customer pass in
                            ' SetReportData.
                            .AppendFormat(",NOU.HINDO AS N_HINDO" & vbCrLf)


                            .AppendFormat(" FROM" & vbCrLf)
                            .AppendFormat(" M32_TOKSK AS TOK" & vbCrLf)

                            ' The LEFT OUTER JOIN keeps customers that have no matching
                            ' destination, with NULL N_ columns. Destinations whose ADR1 is 'SAME
                            ' AS CONSIGNEE' are left out of the join.
                            .AppendFormat("  LEFT OUTER JOIN M33_NOUNYUSAKI AS NOU ON" & vbCrLf)
                            .AppendFormat("       NOU.KAISYA_CD = TOK.KAISYA_CD" & vbCrLf)
                            .AppendFormat("   AND NOU.ADR1 <> 'SAME AS CONSIGNEE'" & vbCrLf)
                            .AppendFormat("   AND NOU.TOKSK_CD = TOK.TOKSK_CD" & vbCrLf)

                            .AppendFormat(" WHERE" & vbCrLf)
                            .AppendFormat(" TOK.KAISYA_CD = '{0}' " & vbCrLf, SqlStr(FK01.gstrKaiCd))
                            .AppendFormat(" AND TOK.SIYO_KBN = '1' " & vbCrLf)

                            If Not txtTokskCd_Fr.Text = "" Then
                                .AppendFormat("AND TOK.TOKSK_CD >= '{0}'" & vbCrLf, SqlStr(txtTokskCd_Fr.Text))
                            End If
                            If Not txtTokskCd_To.Text = "" Then
                                .AppendFormat("AND TOK.TOKSK_CD <= '{0}'" & vbCrLf, SqlStr(txtTokskCd_To.Text))
                            End If

                            '得意先分類追加 2013.12.12
                            If Not txtTokBnrCdFr.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_BNR_CD >= '{0}'" & vbCrLf, SqlStr(txtTokBnrCdFr.Text.Trim()))
                            End If
                            If Not txtTokBnrCdTo.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_BNR_CD <= '{0}'" & vbCrLf, SqlStr(txtTokBnrCdTo.Text.Trim()))
                            End If

                            If Not txtTokskKbn1.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_KBN1 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn1.Text.Trim()))
                            End If
                            If Not txtTokskKbn2.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_KBN2 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn2.Text.Trim()))
                            End If
                            If Not txtTokskKbn3.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_KBN3 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn3.Text.Trim()))
                            End If
                            If Not txtTokskKbn4.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_KBN4 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn4.Text.Trim()))
                            End If
                            If Not txtTokskKbn5.Text.Trim = "" Then
                                .AppendFormat("AND TOK.TOKSK_KBN5 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn5.Text.Trim()))
                            End If

                            ' This order puts each customer's highest-HINDO destination first and
                            ' breaks ties by lower destination code; SetReportData keeps only that
                            ' first row.
                            .AppendFormat(" ORDER BY TOK.TOKSK_CD ASC,NOU.HINDO DESC,NOU.NOUNYU_CD ASC " & vbCrLf)
                        End If

                    Case rdoSirsk.Checked

                        .AppendFormat("SELECT" & vbCrLf)
                        .AppendFormat(" SIRSK_NM1 AS L_NM1" & vbCrLf)
                        .AppendFormat(",SIRSK_NM2 AS L_NM2" & vbCrLf)
                        .AppendFormat(",SIRSK_CD AS L_CD" & vbCrLf)
                        .AppendFormat(",POST_NO AS L_POST_NO" & vbCrLf)
                        .AppendFormat(",ADR1 AS L_ADR1" & vbCrLf)
                        .AppendFormat(",ADR2 AS L_ADR2" & vbCrLf)
                        .AppendFormat(",KEISYO_NM AS L_KEISYO_NM" & vbCrLf)
                        .AppendFormat(" FROM" & vbCrLf)
                        .AppendFormat(" M42_SIRSK" & vbCrLf)
                        .AppendFormat(" WHERE" & vbCrLf)
                        .AppendFormat(" KAISYA_CD = '{0}' " & vbCrLf, SqlStr(FK01.gstrKaiCd))
                        .AppendFormat(" AND SIYO_KBN = '1' " & vbCrLf)
                        If Not txtSirskCd_F.Text = "" Then
                            .AppendFormat("AND SIRSK_CD >= '{0}'" & vbCrLf, SqlStr(txtSirskCd_F.Text))
                        End If
                        ' Supplier categories use the same five boxes as customer categories, and
                        ' rdoSirsk_CheckedChanged relabels them.
                        If Not txtTokskKbn1.Text.Trim = "" Then
                            .AppendFormat("AND SIRSK_KBN1 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn1.Text.Trim()))
                        End If
                        If Not txtTokskKbn2.Text.Trim = "" Then
                            .AppendFormat("AND SIRSK_KBN2 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn2.Text.Trim()))
                        End If
                        If Not txtTokskKbn3.Text.Trim = "" Then
                            .AppendFormat("AND SIRSK_KBN3 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn3.Text.Trim()))
                        End If
                        If Not txtTokskKbn4.Text.Trim = "" Then
                            .AppendFormat("AND SIRSK_KBN4 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn4.Text.Trim()))
                        End If
                        If Not txtTokskKbn5.Text.Trim = "" Then
                            .AppendFormat("AND SIRSK_KBN5 = '{0}'" & vbCrLf, SqlStr(txtTokskKbn5.Text.Trim()))
                        End If
                        If Not txtSirskCd_T.Text = "" Then
                            .AppendFormat("AND SIRSK_CD <= '{0}'" & vbCrLf, SqlStr(txtSirskCd_T.Text))
                        End If
                        .AppendFormat(" ORDER BY SIRSK_CD ASC" & vbCrLf)

                    Case rdoNounyu.Checked
                        .AppendFormat("SELECT" & vbCrLf)
                        .AppendFormat("NOUNYU_NM1 AS L_NM1" & vbCrLf)
                        .AppendFormat(",NOUNYU_NM2 AS L_NM2" & vbCrLf)
                        .AppendFormat(",NOUNYU_CD AS L_CD" & vbCrLf)
                        .AppendFormat(",POST_NO AS L_POST_NO" & vbCrLf)
                        .AppendFormat(", CASE ADR1 WHEN 'SAME AS CONSIGNEE' THEN '' ELSE ADR1 END AS L_ADR1" & vbCrLf)

                        .AppendFormat(",ADR1 AS L_ADR1" & vbCrLf)
                        .AppendFormat(",ADR2 AS L_ADR2" & vbCrLf)
                        .AppendFormat(",KEISYO_NM AS L_KEISYO_NM" & vbCrLf)
                        .AppendFormat(" FROM" & vbCrLf)
                        .AppendFormat(" M33_NOUNYUSAKI" & vbCrLf)
                        .AppendFormat(" WHERE" & vbCrLf)
                        .AppendFormat(" KAISYA_CD = '{0}' " & vbCrLf, SqlStr(FK01.gstrKaiCd))
                        .AppendFormat(" AND SIYO_KBN = '1 ' " & vbCrLf)
                        If Not txtNounyuCd_Fr.Text = "" Then
                            .AppendFormat("AND NOUNYU_CD >= '{0}'" & vbCrLf, SqlStr(txtNounyuCd_Fr.Text))
                        End If
                        If Not txtNounyuCd_To.Text = "" Then
                            .AppendFormat("AND NOUNYU_CD <= '{0}'" & vbCrLf, SqlStr(txtNounyuCd_To.Text))
                        End If
                        .AppendFormat(" ORDER BY NOUNYU_CD ASC" & vbCrLf)


                End Select
            End With
        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, objCurFrame)
            ' An empty string is returned on error and is passed on to GetData as the SQL.
            Return String.Empty
        End Try
        Return sbSQL.ToString
    End Function
#End Region

    Private Sub rdoToksk_CheckedChanged(sender As Object, e As EventArgs) Handles rdoToksk.CheckedChanged

        ' Customer mode shows the customer code range, the category range and the five category
        ' boxes, and hides the supplier and destination inputs after clearing their values.
        lblJyoken.Text = "得意先"

        txtNounyuCd_Fr.Text = ""
        txtNounyuCd_To.Text = ""

        txtSirskCd_F.Text = ""
        txtSirskCd_T.Text = ""

        lblTokskRm_Fr.Text = ""
        lblTokskRm_To.Text = ""

        lblNounyuSakiNm_Fr.Text = ""
        lblNounyuSakiNm_To.Text = ""

        lblSirskNm_F.Text = ""
        lblSirskNm_T.Text = ""

        chkTokskOnly.Visible = False
        txtNounyuCd_Fr.Visible = False
        txtNounyuCd_To.Visible = False

        txtSirskCd_F.Visible = False
        txtSirskCd_T.Visible = False

        txtTokskCd_Fr.Visible = True
        txtTokskCd_To.Visible = True


        lblNounyuSakiNm_Fr.Visible = False
        lblNounyuSakiNm_To.Visible = False
        lblSirskNm_F.Visible = False
        lblSirskNm_T.Visible = False

        lblTokskRm_Fr.Visible = True
        lblTokskRm_To.Visible = True

        lblBnr.Visible = True
        lblBnr.Text = "得意先分類"
        txtTokBnrCdFr.Visible = True
        txtTokBnrCdFr.Text = ""
        lblTokBnrNmFr.Text = ""
        txtTokBnrCdTo.Visible = True
        txtTokBnrCdTo.Text = ""
        lblTokBnrNmTo.Text = ""
        lblBnr_Between.Visible = True
        lblKbn.Visible = True
        lblKbn.Text = "得意先区分"
        txtTokskKbn1.Visible = True
        ' The five category boxes are shared with supplier mode, so clearing them keeps one mode's
        ' filters out of the other mode's query.
        txtTokskKbn1.Text = ""
        txtTokskKbn2.Visible = True
        txtTokskKbn2.Text = ""
        txtTokskKbn3.Visible = True
        txtTokskKbn3.Text = ""
        txtTokskKbn4.Visible = True
        txtTokskKbn4.Text = ""
        txtTokskKbn5.Visible = True
        txtTokskKbn5.Text = ""
        lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
        lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
        lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
        lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
        lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

    End Sub

    Private Sub rdoSirsk_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSirsk.CheckedChanged

        ' Supplier mode shows the supplier code boxes and the five category boxes with supplier
        ' captions, and hides the customer code and category-range inputs.
        lblJyoken.Text = "仕入先"

        txtNounyuCd_Fr.Text = ""
        txtNounyuCd_To.Text = ""

        txtTokskCd_Fr.Text = ""
        txtTokskCd_To.Text = ""


        lblSirskNm_F.Text = ""
        lblSirskNm_T.Text = ""

        lblTokskRm_Fr.Text = ""
        lblTokskRm_To.Text = ""

        chkTokskOnly.Visible = False
        txtNounyuCd_Fr.Visible = False
        txtNounyuCd_To.Visible = False

        txtTokskCd_Fr.Visible = False
        txtTokskCd_To.Visible = False

        txtSirskCd_F.Visible = True
        txtSirskCd_T.Visible = True

        lblNounyuSakiNm_Fr.Visible = False
        lblNounyuSakiNm_To.Visible = False
        lblSirskNm_F.Visible = True
        lblSirskNm_T.Visible = True

        lblTokskRm_Fr.Visible = False
        lblTokskRm_To.Visible = False
        lblBnr.Visible = False
        lblBnr.Text = ""
        txtTokBnrCdFr.Visible = False
        txtTokBnrCdFr.Text = ""
        lblTokBnrNmFr.Text = ""
        txtTokBnrCdTo.Visible = False
        txtTokBnrCdTo.Text = ""
        lblTokBnrNmTo.Text = ""
        lblBnr_Between.Visible = False
        lblKbn.Visible = True
        lblKbn.Text = "仕入先区分"
        txtTokskKbn1.Visible = True
        ' Cleared because customer mode uses the same box; a leftover value would otherwise become
        ' a SIRSK_KBN filter.
        txtTokskKbn1.Text = ""
        txtTokskKbn2.Visible = True
        txtTokskKbn2.Text = ""
        txtTokskKbn3.Visible = True
        txtTokskKbn3.Text = ""
        txtTokskKbn4.Visible = True
        txtTokskKbn4.Text = ""
        txtTokskKbn5.Visible = True
        txtTokskKbn5.Text = ""
        lblTokskKbnNm1.Text = FK01.gstrSIRSK_KBN1
        lblTokskKbnNm2.Text = FK01.gstrSIRSK_KBN2
        lblTokskKbnNm3.Text = FK01.gstrSIRSK_KBN3
        lblTokskKbnNm4.Text = FK01.gstrSIRSK_KBN4
        lblTokskKbnNm5.Text = FK01.gstrSIRSK_KBN5
    End Sub

    Private Sub rdoNounyu_CheckedChanged(sender As Object, e As EventArgs) Handles rdoNounyu.CheckedChanged

        ' Destination mode uses only the destination code range. Every category input is hidden
        ' and cleared, and the destination query does not read them.
        lblJyoken.Text = "納入先"

        txtSirskCd_F.Text = ""
        txtSirskCd_T.Text = ""

        txtTokskCd_Fr.Text = ""
        txtTokskCd_To.Text = ""

        lblSirskNm_F.Text = ""
        lblSirskNm_T.Text = ""

        lblTokskRm_Fr.Text = ""
        lblTokskRm_To.Text = ""

        chkTokskOnly.Visible = False
        txtSirskCd_F.Visible = False
        txtSirskCd_T.Visible = False

        txtTokskCd_Fr.Visible = False
        txtTokskCd_To.Visible = False

        txtNounyuCd_Fr.Visible = True
        txtNounyuCd_To.Visible = True

        lblNounyuSakiNm_Fr.Visible = True
        lblNounyuSakiNm_To.Visible = True

        lblSirskNm_F.Visible = False
        lblSirskNm_T.Visible = False

        lblTokskRm_Fr.Visible = False
        lblTokskRm_To.Visible = False
        lblBnr.Visible = False
        lblBnr.Text = ""
        txtTokBnrCdFr.Visible = False
        txtTokBnrCdFr.Text = ""
        lblTokBnrNmFr.Text = ""
        txtTokBnrCdTo.Visible = False
        txtTokBnrCdTo.Text = ""
        lblTokBnrNmTo.Text = ""
        lblBnr_Between.Visible = False
        lblKbn.Visible = False
        lblKbn.Text = ""
        txtTokskKbn1.Visible = False
        txtTokskKbn1.Text = ""
        txtTokskKbn2.Visible = False
        txtTokskKbn2.Text = ""
        txtTokskKbn3.Visible = False
        txtTokskKbn3.Text = ""
        txtTokskKbn4.Visible = False
        txtTokskKbn4.Text = ""
        txtTokskKbn5.Visible = False
        txtTokskKbn5.Text = ""
        lblTokskKbnNm1.Text = ""
        lblTokskKbnNm2.Text = ""
        lblTokskKbnNm3.Text = ""
        lblTokskKbnNm4.Text = ""
        lblTokskKbnNm5.Text = ""

    End Sub

    Private Sub txtTokskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtTokskCd_Fr.Validated

        ' When To is still empty after leaving From, it takes From's value, giving a one-code
        ' range. Its name label is then looked up with FK02_Search_Toksk, and an unknown code
        ' clears the label.
        If txtTokskCd_To.Text.Trim.Equals(String.Empty) Then
            txtTokskCd_To.Text = txtTokskCd_Fr.Text
            'Validated処理
            If FK02_Search_Toksk(txtTokskCd_To.Text, False, FK02Siyokbn.SiyoOn, "").Equals(CINT_RET_EXIST) Then
                lblTokskRm_To.Text = gusrFK02_Toksk.TOKSK_RM
            Else
                lblTokskRm_To.Text = String.Empty
            End If

        End If


    End Sub
    Private Sub txtSirskCd_F_Validated(sender As Object, e As EventArgs) Handles txtSirskCd_F.Validated

        ' The same rule for the supplier range, with the name taken from gusrFK02_Sirsk.
        If txtSirskCd_T.Text.Trim.Equals(String.Empty) Then
            txtSirskCd_T.Text = txtSirskCd_F.Text
            'Validated処理
            If FK02_Search_Sirsk(txtSirskCd_T.Text, False, FK02Siyokbn.SiyoOn, "").Equals(CINT_RET_EXIST) Then
                lblSirskNm_T.Text = gusrFK02_Sirsk.SIRSK_RM
            Else
                lblSirskNm_T.Text = String.Empty
            End If

        End If
    End Sub

    Private Sub txtNounyuCd_F_Validated(sender As Object, e As EventArgs) Handles txtNounyuCd_Fr.Validated

        ' The same rule for the destination range, with the name taken from gusrFK02_Nounyu.
        If txtNounyuCd_To.Text.Trim.Equals(String.Empty) Then
            txtNounyuCd_To.Text = txtNounyuCd_Fr.Text
            'Validated処理
            If FK02_Search_Nounyusaki(txtTokskCd_To.Text, txtNounyuCd_To.Text, False, FK02Siyokbn.SiyoOn, "").Equals(CINT_RET_EXIST) Then
                lblNounyuSakiNm_To.Text = gusrFK02_Nounyu.NOUNYU_RM
            Else
                lblNounyuSakiNm_To.Text = String.Empty
            End If
        End If
    End Sub
#Region "入力チェック"

    ''' <summary>
    ''' ヘッダー入力チェック//
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChkHeaderInputFmt(ByRef OutMsg As String)

        Try

            ' The checks run in this order and stop at the first failure, leaving OutMsg set and
            ' focus on the box at fault. A range is compared only when both ends are filled, and
            ' as strings: From 9 with To 10 fails because 9 sorts after 1.
            If txtTokskCd_Fr.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtTokskCd_To.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtTokskCd_Fr.Text > txtTokskCd_To.Text Then
                OutMsg = ML61_Const.CMSG_W_RANGE_DEN_T
                txtTokskCd_Fr.Focus()
                Exit Sub
            End If

            If txtSirskCd_F.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtSirskCd_T.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtSirskCd_F.Text > txtSirskCd_T.Text Then
                OutMsg = ML61_Const.CMSG_W_RANGE_DEN_S
                txtSirskCd_F.Focus()
                Exit Sub
            End If
            If txtNounyuCd_Fr.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtNounyuCd_To.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtNounyuCd_Fr.Text > txtNounyuCd_To.Text Then
                OutMsg = ML61_Const.CMSG_W_RANGE_DEN_N
                txtNounyuCd_Fr.Focus()
                Exit Sub
            End If

            '得意先分類追加 2013.12.12
            If txtTokBnrCdFr.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtTokBnrCdTo.Text.Trim.Equals(String.Empty).Equals(False) AndAlso _
                txtTokBnrCdFr.Text > txtTokBnrCdTo.Text Then
                OutMsg = "得意先分類コードの範囲を正しく指定してください"
                txtTokBnrCdFr.Focus()
                Exit Sub
            End If

            ' Only the exact texts 0, 00, 000 and empty are rejected. Any other text passes here
            ' and is converted with CInt in SetReportData.
            Select Case txtMaisuu.Text
                Case "0", "00", "000", ""
                    OutMsg = ML61_Const.CMSG_W_RANGE_MAISU
                    Exit Sub
            End Select

            ' `Or` evaluates both tests; a blank or 0 start row fails.
            If cboRow.Text.Trim = "" Or cboRow.Text.Trim = "0" Then
                OutMsg = "印刷開始位置（縦）を指定してください"
                cboRow.Focus()
                Exit Sub
            End If

            If cboCol.Text.Trim = "" Or cboCol.Text.Trim = "0" Then
                OutMsg = "印刷開始位置（横）を指定してください"
                cboCol.Focus()
                Exit Sub
            End If


        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try
    End Sub

    ''' <summary>
    ''' ソート条件入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkHeaderInput() As Boolean
        Dim strMsg As String = String.Empty
        Try
            ChkHeaderInputFmt(strMsg)

            ' A non-empty message means a check failed: the message is shown, and False stops
            ' SubF10Syori. A caught exception still returns True.
            If Not strMsg.Equals(String.Empty) Then
                MessageBox.Show(strMsg, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            Dim objCurFrame As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, objCurFrame)
        End Try

        Return True
    End Function

#End Region

    Private Sub cboYousi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboYousi.SelectedIndexChanged
        'ADD START 2020/02/28
        If cboYousi.SelectedIndex = 0 Then
            Me.cboCol.Items.Clear()
            For ii = 1 To 6
                Me.cboCol.AddList(ii.ToString(), ii)
            Next
            Me.cboRow.Items.Clear()
            For ii = 1 To 2
                Me.cboRow.AddList(ii.ToString(), ii)
            Next
        Else
            Me.cboCol.Items.Clear()
            For ii = 1 To 7
                Me.cboCol.AddList(ii.ToString(), ii)
            Next
            Me.cboRow.Items.Clear()
            For ii = 1 To 3
                Me.cboRow.AddList(ii.ToString(), ii)
            Next
        End If

        cboRow.SelectedIndex = 0
        Me.cboCol.SelectedIndex = 0
        'ADD END
    End Sub

    Private Sub cboPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrinter.SelectedIndexChanged

    End Sub

    Private Sub txtTokBnrCdFr_Validated(sender As Object, e As EventArgs) Handles txtTokBnrCdFr.Validated

        ' The same rule for the customer category range, with the name taken from
        ' gusrFK02_TokskBnr.
        If txtTokBnrCdTo.Text.Trim.Equals(String.Empty) Then
            txtTokBnrCdTo.Text = txtTokBnrCdFr.Text
            'Validated処理
            If FK02_Search_TokskBnr(txtTokBnrCdTo.Text, False).Equals(CINT_RET_EXIST) Then
                lblTokBnrNmTo.Text = gusrFK02_TokskBnr.BNR_NM
            Else
                lblTokBnrNmTo.Text = String.Empty
            End If
        End If


    End Sub
End Class
