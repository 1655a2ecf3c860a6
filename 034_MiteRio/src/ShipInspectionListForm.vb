' Prints a shipment-inspection list from the criteria on screen: delivery-date range, business
' unit, warehouse, customer and slip-number range. F10 drives the run through SubF10Syori.
' FncErrCheck copies the criteria into m_Joken, InspectionListQuery.GetData fills m_ds, and
' PrintCommon copies the layout constants into fields and opens a progress form. PrintData then
' walks the rows, calling MakeNewPage, MakeBarCode and PrintKeisen to fill an Excel template
' through VBReport, with a new page for each warehouse and delivery date and a Code39 barcode per
' slip. The finished document goes to a preview dialog or straight to the chosen printer. Window
' layout, preview choice, barcode size and last printer are read from the program's ini file at
' startup and written back on close.
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport8

''' <summary>
''' LG82_出荷検品リスト
''' </summary>
''' <remarks></remarks>
Public Class ShipInspectionListForm
    Inherits FRM_COM01_001


    ''' <summary>
    ''' 画面モード定数
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the input panel and disables all of F5 to F11; Init shows the panel with
        ''' only F10 enabled (see SubChangeMode).
        ''' </summary>
        InitErr
        Init
    End Enum

    ''' <summary>
    ''' Default barcode width and height, used by the constructor and the reset button; non-empty
    ''' values saved in the ini file replace them in ReadIni.
    ''' </summary>
    Private Const C_BARCODE_WIDTH As Decimal = 60
    Private Const C_BARCODE_HEIGHT As Decimal = 15

    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    Private Const C_XLS_SHEET_NM As String = "出荷検品リスト"       'リスト名である必要あり
    ''' <summary>
    ''' These layout values fit together: each detail line takes C_GYO_SU = 2 template rows, so 19
    ''' slots fill rows 10 to 47 (10 + 19 × 2 − 1), matching the 47 that MakeNewPage passes to
    ''' Page.Repeat.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10               '雛形明細開始行
    Private Const C_DSN_COLS As Integer = 14                    '明細列数(テンプレートシートのスペース以外の値が入っている末尾)
    Private Const C_DSN_PAGEROW As Integer = 47                 'ページ行数
    Private Const C_DSN_MEI_CNT As Integer = 19                 '１画面内の明細行数

    ''' <summary>
    ''' Template rows per detail line; PrintData advances PrintRow by 2 per line and divides
    ''' PrintRow by this value to count the slots already used on the page.
    ''' </summary>
    Private Const C_GYO_SU As Integer = 2
    Private Const C_COL_DEN_NO As Integer = 2                   '伝票Noの開始列位置

    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"


    ''' <summary>
    ''' Current mode, written by SubChangeMode even when the requested mode falls into its Case
    ''' Else.
    ''' </summary>
    Private m_mode As MyMode


    ''' <summary>
    ''' Rows written on the current page, counted from the detail start row; it is reset together
    ''' with PrintRow on every new page, and PrintKeisen uses it to find the row to underline.
    ''' </summary>
    Private m_xlsOutRowCount As Integer                     'Excel出力した行数
    Public m_ExcelTemplateNm As String        'テンプレートファイル名称

    ''' <summary>
    ''' Layout values copied from the C_DSN_ constants by PrintCommon before PrintData runs;
    ''' MakeNewPage and PrintKeisen read these fields, so they only hold meaningful values after
    ''' that copy.
    ''' </summary>
    Private m_Design_StartRow As Integer                    '雛形明細開始行
    Private m_Design_Cols As Integer                        '明細列数(テンプレートシートのスペース以外の値が入っている末尾)
    Private m_Design_PageRow As Integer                     'ページ行数
    Private m_Design_MeiCnt As Integer                      '１画面内の明細行数
    Private m_Design_ShtNm As String                        'シート名

    ''' <summary>
    ''' Result of InspectionListQuery.GetData, replaced on each F10; PrintData reads only Tables(0).
    ''' </summary>
    Private m_ds As DataSet = Nothing                       '全てのデータがはいっている

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strMsg As String = ""
        Dim strVal As String = ""

        Try

            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False

            'ウィンドウ表示状態の復元
            pnl1.Dock = DockStyle.Fill

            '最後に表示した時のウィンドウステータス（MAXIMIZEDだった場合は最大化状態で開く)
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strVal) = 0 And strVal <> "" Then
                ' The state is stored as CStr of the enum, the same form FormClosing writes, so
                ' this comparison matches. A saved Minimized state keeps the default size and
                ' position; any other state restores width, height, top and left, each only when
                ' its key reads back with 0 and a non-empty value.
                If strVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strVal <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strVal) = 0 And strVal <> "" Then
                        Me.Width = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strVal) = 0 And strVal <> "" Then
                        Me.Height = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strVal) = 0 And strVal <> "" Then
                        Me.Top = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strVal) = 0 And strVal <> "" Then
                        Me.Left = CInt(strVal)
                    End If
                End If
            End If
            ' The template name is built from the program ID and program name; SubF10Syori and
            ' PrintCommon both look for it under FK01.gstrXlsDirNm.
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'プロパティウィンドウでコンテナのAllowDrop=True
            '子コントロールのAllowDrop=Falseにして
            '全ての子コントロールのDrop発生をコンテナにまかせている
            InitChildCtrlAllowDrop(Panel1)

            ' m_Joken is initialized before the combo lookup below, so the business-unit entry is
            ' selected from its freshly reset UriJigyouCd.
            Call m_Joken.Initialize()
            '入力項目初期化
            Call FK04.FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
            Call FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.UriJigyouCd, True, 0, 0)
            ' The default delivery range runs from today to seven days ahead, written as yyyyMMdd
            ' with invariant formatting, so FncErrCheck can compare the two texts as strings.
            txtHaitYmdFr.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtHaitYmdTo.Text = Now.AddDays(7).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            txtSoukoCd.Text = ""
            lblSoukoRm.Text = ""

            txtTokskCd.Text = ""
            lblTokskRm.Text = ""

            txtDenNoFr.Text = ""
            txtDenNoTo.Text = ""

            txtBarcode_Width.Value = C_BARCODE_WIDTH
            txtBarcode_Height.Value = C_BARCODE_HEIGHT
            ' ReadIni must come after the defaults above so that saved barcode sizes win over
            ' them. InitPrinter fills the printer list and returns any exception text through
            ' strMsg.
            ReadIni()
            InitPrinter(strMsg)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is this method, so the message names the type and method in which the
            ' exception was caught.
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' strMsg also carries messages returned by FK04_SetCombo_Jigyou and InitPrinter; any
            ' non-empty text is shown and sets DialogResult to Abort.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShipInspectionListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            'アクティブPGの切り替え(必須)

            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                ' Exit Sub still runs Finally, so a message left in strMsg by FK01_UpdateActivePG
                ' is shown and the form switches to InitErr.
                Exit Sub
            End If

            'フォーム内のショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1)
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面が閉じる(閉じた後)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShipInspectionListForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'OPELOG出力
        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウ表示状態の保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Size and position are saved whatever the window state; the constructor ignores them when
        ' the saved state is Minimized.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' WriteIni saves the preview choice again, together with the barcode sizes and the last
        ' printer.
        WriteIni()

    End Sub

    ''' <summary>
    ''' キー押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShipInspectionListForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Key presses are ignored while a lookup dropdown is open or while the form is disabled
        ' during printing.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            '参照が開いている時にはキー入力を無視
            Return
        End If
        If Me.Enabled = False Then
            Return
        End If

    End Sub

    ''' <summary>
    ''' 画面項目のエラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        ' Returns 0 only when every check passes and m_Joken has been filled; otherwise it returns
        ' -255.
        Dim intRtn As Integer = -255

        Try
            'チェック処理
            txtSoukoCd.CdCheck()        '今のうちにチェックしておく
            txtTokskCd.CdCheck()

            ' Empty-date errors fall through to the block after End If, which re-enables the form,
            ' shows the message and clears strMsg. The later range errors leave through Exit Try
            ' and are shown once by Finally instead.
            If txtHaitYmdFr.Text.Trim = "" Then
                Me.ActiveControl = txtHaitYmdFr
                strMsg = "納品日(From)を入力してください"
            ElseIf txtHaitYmdTo.Text.Trim = "" Then
                Me.ActiveControl = txtHaitYmdTo
                strMsg = "納品日(To)を入力してください"
            Else
                ' Both dates are fixed-width yyyyMMdd text, so ordering the strings gives the same
                ' result as ordering the dates.
                If txtHaitYmdFr.Text > txtHaitYmdTo.Text Then
                    Me.ActiveControl = txtHaitYmdTo
                    strMsg = "納品日の指定が不正です"
                    Exit Try
                End If


                ' When both slip numbers are filled they are compared numerically through Val, so
                ' '9' to '10' passes. If either box is empty the texts are compared as strings, so
                ' a filled From with an empty To fails ('5' > '') and an empty From with any To
                ' passes.
                If If(txtDenNoFr.Text <> "" AndAlso txtDenNoTo.Text <> "", Val(txtDenNoFr.Text) > Val(txtDenNoTo.Text), txtDenNoFr.Text > txtDenNoTo.Text) Then
                    Me.ActiveControl = txtDenNoTo
                    strMsg = "伝票Noの指定が不正です"
                    Exit Try
                End If


                '画面入力領域の内容をセット
                'パラメータ汎用データ
                m_Joken.HaiYmdFr = txtHaitYmdFr.Text.Replace("/", "").Trim   'HAIT_YMD は yyyyMMdd
                m_Joken.HaiYmdTo = txtHaitYmdTo.Text.Replace("/", "").Trim
                m_Joken.SoukoCd = txtSoukoCd.Text.Trim
                m_Joken.UriJigyouCd = CStr(cboJigyou.SelectedItem.Tag)
                m_Joken.DenNoFr = txtDenNoFr.Text.Trim
                m_Joken.DenNoTo = txtDenNoTo.Text.Trim
                m_Joken.TokskCd = txtTokskCd.Text.Trim
                m_Joken.OnlyMiKenpin = chkOnlyMiKenpin.Checked

                intRtn = 0
                Exit Try
            End If

            '未入力のメッセージを表示する
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 画面のモードを変更する
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            ' Both cases set every key from F5 to F11 explicitly, so the button states never
            ' depend on the previous mode.
            Select Case PI_Mode
                Case MyMode.InitErr

                    pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     'F5 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     'F6 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     'F7    
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     'F8    
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'F9   
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     'F10  
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'F11  

                Case MyMode.Init

                    pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     'F5 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     'F6 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     'F7 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     'F8 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'F9
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)     'F10 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'F11

                    Me.ActiveControl = txtHaitYmdFr
                ' An unknown mode only produces a message; m_mode is still overwritten after the
                ' Select.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf &
                            "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub


    ''' <summary>
    ''' F5指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()


    End Sub

    ''' <summary>
    ''' F6指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' F7指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()


    End Sub

    ''' <summary>
    ''' F8指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' F9指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""
        Dim strPrinterNm As String = ""


        Try
            ' FncErrCheck shows its own messages, so a failure here leaves with strMsg empty and
            ' nothing more is shown.
            If FncErrCheck() < 0 Then
                Exit Try
            End If


            'OPELOG出力
            FK01.FK01_WriteOpeLog("印刷", "納品日: " & txtHaitYmdFr.Text & " ～ " & txtHaitYmdTo.Text _
                                                & ", 倉庫: " & txtSoukoCd.Text)

            'データ取得
            m_ds = New DataSet
            ' GetData runs after FncErrCheck has copied the criteria into m_Joken. A negative
            ' return leaves its message in strMsg for Finally to show.
            If InspectionListQuery.GetData(m_ds, strMsg) < 0 Then
                Exit Try
            End If
            ' An empty result ends here, before the form is disabled. PrintData needs at least one
            ' row, because it reads Rows(0) for the first page header.
            If m_ds.Tables(0).Rows.Count = 0 Then
                strMsg = "検索結果は０件でした"
                Exit Try
            End If

            ' From here the form stays disabled until Finally, which re-enables it and resets the
            ' colours and cursor on every path.
            Me.Enabled = False              '多重起動を防ぐ
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            chkPreview.BackColor = CtlDef.lockedBackColor
            chkOnlyMiKenpin.BackColor = CtlDef.lockedBackColor

            'デザインファイルの存在チェック--
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf &
                    "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If
            ' The chosen printer becomes the system default for this run; Finally restores
            ' FK01.gstrDefaultPrinterNm even when printing fails.
            strPrinterNm = cboPrinter.SelectedItem.Text
            'ここでデフォルトプリンター設定
            Call FK01.FK01_SetDefaultPrinter(strPrinterNm)

            ' False means no sheet-name label is written in page headers. A negative result with
            ' strMsg empty (a cancel, or an error already shown by PrintData) ends without a
            ' further message.
            If PrintCommon(False, strMsg) < 0 Then
                Exit Try
            End If

            'プレビュー
            Dim prevFrm As FRM_COM01_Preview
            prevFrm = New FRM_COM01_Preview("出荷検品リスト", FK01.gstrMyTmpDirNm & "\出荷検品リスト", strPrinterNm, True)
            ' The document is fetched by the same sheet name that PrintData passed to
            ' Report.Start.
            prevFrm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' With preview checked the dialog is shown; otherwise PrintDirect sends the document
            ' without showing it.
            If chkPreview.Checked Then
                prevFrm.ShowDialog(Me)
            Else
                prevFrm.PrintDirect()
            End If
            prevFrm.Dispose()
            prevFrm = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '元のデフォルトプリンターに戻してあげる
            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            ' PrintCommon closes the progress form only on success, so this closes it after a
            ' failure. Any error here, such as m_frmSyori already being Nothing, is ignored.
            Try
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                m_frmSyori.Close()
                m_frmSyori = Nothing

            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            chkPreview.BackColor = Color.Transparent
            chkOnlyMiKenpin.BackColor = Color.Transparent

            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F11指定動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub


    ''' <summary>
    ''' Resolves a printer name through Com02_CheckWanPrinter. If that returns empty, the message
    ''' text it filled is used as the name. When that is also empty and preview is off, the user is
    ''' told no printer is available and -255 is returned with PO_PrinterNm empty; with preview on,
    ''' 0 is returned with an empty name.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try
            PO_PrinterNm = ""
            Dim strMsg As String = ""
            Dim OnlyPrinterNm As String = ""
            Dim WANPrinterNm As String = ""

            WANPrinterNm = Com02.Com02_CheckWanPrinter(OnlyPrinterNm, strMsg, False)
            If WANPrinterNm = "" Then
                WANPrinterNm = strMsg
                If chkPreview.Checked = False Then

                    If WANPrinterNm = "" Then
                        MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                   "プリンタを設定してください", _
                                   C_XLS_SHEET_NM, MessageBoxButtons.OK)
                        Exit Try
                    End If
                End If

            End If

            PO_PrinterNm = WANPrinterNm

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 印刷処理呼出し
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after PrintData succeeds and the progress form is closed. Every failure
        ' returns -255: PO_ErrMsg is set for template, barcode-size and exception failures, but
        ' stays empty when PrintData fails, because PrintData shows its own message.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'デザインファイルの存在チェック--
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf &
                    "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中のメッセージを表示&キャンセルボタン追加
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            '-----------------------------
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT
            '-----------------------------
            'バーコードサイズ入力必須チェック
            If txtBarcode_Width.Text = "" OrElse CDec(txtBarcode_Width.Text) = 0 Then
                PO_ErrMsg = "バーコードの幅を指定してください"
                Exit Try
            End If
            If txtBarcode_Height.Text = "" OrElse CDec(txtBarcode_Height.Text) = 0 Then
                PO_ErrMsg = "バーコードの高さを指定してください"
                Exit Try
            End If

            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' <history>
    ''' 2018/04/06 ひな形の罫線関連を一部ソースに移して設定
    ''' </history>
    ''' </remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' TotalSU accumulates per slip. PrintRow is the row offset within the current page that is
        ' passed to each named Cell.
        Dim TotalSU As Integer
        Dim strMsg As String = ""
        Dim PrintRow As Integer
        Dim intRtn As Integer = -255

        Try
            Dim PageCnt As Integer

            With XlsxReport1
                'プログレスバー初期化
                m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count)

                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Report.Start and File open the template; the matching End calls come after the
                ' loop and again in Finally.
                .Report.Start(C_XLS_SHEET_NM)
                .Report.File()

                '出力開始行
                PrintRow = 0
                m_xlsOutRowCount = 0

                '1ページ目
                PageCnt = 1
                ' The first page header comes from row 0, which SubF10Syori has checked exists.
                MakeNewPage(PageCnt, m_ds.Tables(0).Rows(0), PI_ForExcel)

                '出荷検品リストデータ部
                For i = 0 To CInt(m_ds.Tables(0).Rows.Count) - 1
                    Dim dr As DataRow = m_ds.Tables(0).Rows(i)
                    If i <> 0 Then
                        ' For rows after the first, a full page is handled first: with MeiCnt 19,
                        ' PrintRow 38 gives Ceiling(38 / 2) = 19 slots and forces a new page even
                        ' inside the same warehouse and date. Otherwise a change of warehouse or
                        ' date starts one.
                        If Math.Ceiling(PrintRow / C_GYO_SU) >= m_Design_MeiCnt Then
                            PageCnt = PageCnt + 1
                            MakeNewPage(PageCnt, dr, PI_ForExcel)
                            PrintRow = 0
                            m_xlsOutRowCount = 0
                        Else
                            If CStr(m_ds.Tables(0).Rows(i)("SOUKO_CD")).Trim = CStr(m_ds.Tables(0).Rows(i - 1)("SOUKO_CD")).Trim AndAlso
                               CStr(m_ds.Tables(0).Rows(i)("HAIT_YMD")).Trim = CStr(m_ds.Tables(0).Rows(i - 1)("HAIT_YMD")).Trim Then
                            Else
                                PageCnt = PageCnt + 1
                                MakeNewPage(PageCnt, dr, PI_ForExcel)
                                PrintRow = 0
                                m_xlsOutRowCount = 0
                            End If
                        End If
                    End If

                    '伝票No
                    If i = 0 OrElse CInt(m_ds.Tables(0).Rows(i)("DEN_NO")) <> CInt(m_ds.Tables(0).Rows(i - 1)("DEN_NO")) Then
                        TotalSU = 0
                        '売上伝票No
                        .Cell("**売上伝票No", 0, PrintRow).Value = CStr(dr("DEN_NO"))
                        '得意先コード
                        .Cell("**得意先コード", 0, PrintRow).Value = CStr(dr("TOKSK_CD")).Trim

                        '得意先名
                        .Cell("**得意先名１＿２", 0, PrintRow).Value = CStr(dr("TOKSK_NM1")).Trim & " " & CStr(dr("TOKSK_NM2")).Trim

                        '納入先名
                        .Cell("**納入先名１＿２", 0, PrintRow).Value = CStr(dr("NOUNYU_NM1")).Trim & " " & CStr(dr("NOUNYU_NM2")).Trim

                        ' A new barcode object is made for each slip. MakeBarCode sets its type
                        ' and value, and the PNG image is placed at the size typed into the two
                        ' barcode boxes.
                        Dim tmpBarCode As New BarCode.BarCode
                        Dim PI_cell As Integer = m_Design_StartRow + m_xlsOutRowCount
                        Dim PI_barcodeVal As String = CStr(dr("DEN_NO"))

                        MakeBarCode(PI_barcodeVal, tmpBarCode)
                        .Cell("**伝票Noバーコード", 0, PrintRow).Drawing.AddImage(tmpBarCode.GetBarCodeImage(System.Drawing.Imaging.ImageFormat.Png), CDbl(txtBarcode_Width.Text), CDbl(txtBarcode_Height.Text))

                        '商品コード
                        .Cell("**商品コード", 0, PrintRow).Value = CStr(dr("HIN_CD")).Trim
                        '品名１＿２
                        .Cell("**品名１＿２", 0, PrintRow).Value = CStr(dr("HIN_NM1")).Trim & " " & CStr(dr("KIKAKU")).Trim
                        '出荷数
                        .Cell("**出荷数", 0, PrintRow).Attr.Format = "#,##0"
                        .Cell("**出荷数", 0, PrintRow).Value = dr("SUR")

                        'セット表示
                        If CInt(dr("SET_OYAKO_FL")) = 1 Then
                            .Cell("**セット", 0, PrintRow).Value = "ｾｯﾄ(検品不要)"
                        ElseIf CInt(dr("SET_OYAKO_FL")) = 2 Then
                            .Cell("**セット", 0, PrintRow).Value = "ｾｯﾄ(構成)"
                        End If

                    Else
                        '商品コード
                        .Cell("**商品コード", 0, PrintRow).Value = CStr(dr("HIN_CD")).Trim
                        '品名１＿２
                        .Cell("**品名１＿２", 0, PrintRow).Value = CStr(dr("HIN_NM1")).Trim & " " & CStr(dr("KIKAKU")).Trim
                        '出荷数
                        .Cell("**出荷数", 0, PrintRow).Attr.Format = "#,##0"
                        .Cell("**出荷数", 0, PrintRow).Value = (dr("SUR"))
                        'セット表示
                        If CInt(dr("SET_OYAKO_FL")) = 1 Then
                            .Cell("**セット", 0, PrintRow).Value = "ｾｯﾄ(検品不要)"
                        ElseIf CInt(dr("SET_OYAKO_FL")) = 2 Then
                            .Cell("**セット", 0, PrintRow).Value = "ｾｯﾄ(構成)"
                        End If
                    End If

                    ' Rows flagged 1 are listed but left out of the slip total. For example,
                    ' quantities 3 (flag 0), 1 (flag 1) and 2 (flag 2) give a total of 5.
                    If CInt(dr("SET_OYAKO_FL")) <> 1 Then
                        'セットでない場合
                        TotalSU = TotalSU + CInt(dr("SUR"))
                    End If

                    ' Each line consumes two template rows, in both the page offset and the page
                    ' row count.
                    PrintRow = PrintRow + 2
                    m_xlsOutRowCount += 2

                    ' After a slip's last row (end of data, or a different DEN_NO on the next row)
                    ' a total line is added. If the page is already full, a new page is opened
                    ' first so the total lands at its top.
                    If i = CInt(m_ds.Tables(0).Rows.Count) - 1 OrElse
                       (i < CInt(m_ds.Tables(0).Rows.Count) - 1 AndAlso CInt(m_ds.Tables(0).Rows(i)("DEN_NO")) <> CInt(m_ds.Tables(0).Rows(i + 1)("DEN_NO"))) Then
                        If Math.Ceiling(PrintRow / C_GYO_SU) >= m_Design_MeiCnt Then
                            PageCnt = PageCnt + 1
                            MakeNewPage(PageCnt, dr, PI_ForExcel)
                            PrintRow = 0
                            m_xlsOutRowCount = 0
                        End If
                        '合計点数
                        .Cell("**品名１＿２", 0, PrintRow).Value = "合計点数"
                        '合計点数
                        .Cell("**出荷数", 0, PrintRow).Attr.Format = "#,##0"
                        .Cell("**出荷数", 0, PrintRow).Value = TotalSU
                        ' The border goes on the total line's first row, before the counters
                        ' advance. A failure exits with intRtn still -255, and PrintKeisen has
                        ' already shown its message.
                        If PrintKeisen() < 0 Then
                            Exit Try
                        End If
                        PrintRow = PrintRow + 2
                        m_xlsOutRowCount += 2
                    End If

                    'プログレスバー更新
                    m_frmSyori.CountUp()
                    '処理中に他のアクティブにされた時の為に瞬間的にアクティブにする
                    System.Windows.Forms.Application.DoEvents()
                    'キャンセルボタンが押された？
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                .Report.End()

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Page and report are ended again here because an exception or a cancel can leave them
            ' open; on success both were already ended above.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
                '既に閉じられていてエラーとなるのでcatchはなにもしない
            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
                '既に閉じられていてエラーとなるのでcatchはなにもしない
            End Try

            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' バーコード設定
    ''' </summary>
    ''' <param name="PI_barcodeVal">バーコード値</param>
    ''' <param name="PI_BarcodeClass">バーコードクラス本体</param>
    ''' <remarks></remarks>
    Private Sub MakeBarCode(ByRef PI_barcodeVal As String, _
                            ByRef PI_BarcodeClass As BarCode.BarCode)

        ' Configures the barcode as Code39 measured in millimetres with no check character, then
        ' sets the slip number as its value. Both parameters are ByRef, but neither reference is
        ' replaced.
        With PI_BarcodeClass
            .Type = BarCode.BarCodeType.Code39
            .Unit = BarCode.Unit.mm
            .DpiX = 50
            .DpiY = 40
            .Zoom = 100
            .CheckCharMode = False

            .Value = PI_barcodeVal
        End With

    End Sub

    ''' <summary>
    ''' 1ページ分のひな形を出力
    ''' </summary>
    ''' <param name="PI_PageNo">納品日ごとのPageNo</param>
    ''' <param name="PI_dr"></param>
    ''' <param name="PI_ReplaceKaiSheetNm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        MakeNewPage = False

        With XlsxReport1
            ' Page 1 starts output from the template sheet and later pages call Page.Next. Each
            ' page then copies template rows 1 to m_Design_PageRow (47) as its blank layout before
            ' its header cells are filled.
            If PI_PageNo = 1 Then
                'ここで、ひな形横のシート名とシート番号をセットしてるね
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If

            'ここで、ひな形の行をコピーして印刷ページに貼り付ける
            .Page.Repeat(1, m_Design_PageRow)

            ' ページ（タイトル領域）の編集
            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            .Cell("**グループコード", 0, 0).Value = CStr(PI_dr("SOUKO_CD")).Trim
            .Cell("**グループ略名", 0, 0).Value = CStr(PI_dr("SOUKO_RM")).Trim

            'ページヘッダーの納品日
            .Cell("**納品日", 0, 0).Value = Com06.Com06_DayFmt(CStr((PI_dr("HAIT_YMD"))).Trim)
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            ' A sheet label made of warehouse code and delivery date is written only when this
            ' flag is True; the print path from SubF10Syori passes False.
            If PI_ReplaceKaiSheetNm Then
                '改シート名を編集
                .Cell("**エクセル出力時改シート名", 0, 0).Value = CStr(PI_dr("SOUKO_CD")).Trim & " " & CStr((PI_dr("HAIT_YMD"))).Trim
            End If

        End With

    End Function

    ''' <summary>
    ''' 罫線引き
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>scv用</remarks>
    Private Function PrintKeisen() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            With XlsxReport1
                ' Draws a thin black bottom border across columns 1 to m_Design_Cols on row
                ' m_Design_StartRow + m_xlsOutRowCount. For example, after three detail lines on a
                ' page this is 10 + 6 = 16, the first row of the total line.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount).Attr.LineBottom(AdvanceSoftware.VBReport8.BorderStyle.Thin, xlColor.Black)
            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error

        ' Errors raised by XlsxReport1 are handed to Com02_JudgeVBReportError together with the
        ' report and the event data.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)

    End Sub

    ''' <summary>
    ''' iniファイルから初期値を読み込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        Dim strVal As String = ""
        Dim intRtn As Integer = -255

        Try

            'プレビュー実行
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strVal) = 0 And strVal = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'バーコードの幅
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Barcode_Width", strVal) = 0 And strVal <> "" Then
                ' Saved sizes replace the constructor defaults only when non-empty; text that CDec
                ' cannot convert throws and is reported by Finally.
                txtBarcode_Width.Value = CDec(strVal)
            End If
            'バーコードの高さ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Barcode_Height", strVal) = 0 And strVal <> "" Then
                txtBarcode_Height.Value = CDec(strVal)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' iniへの書込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            'プレビュー実行
            If chkPreview.Checked Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
            End If
            'バーコードの幅
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Barcode_Width", CStr(txtBarcode_Width.Value.Value))
            'バーコードの高さ
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Barcode_Height", CStr(txtBarcode_Height.Value.Value))

            'プレビュー用に前回印刷した呼び出し元のプリンタを保存
            If cboPrinter.SelectedItem IsNot Nothing Then
                ' The last printer is stored under the form name with '002' replaced by '001', the
                ' same section InitPrinter reads, so the two lines must change together.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' プリンタの初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim PrinterName As String = ""

        Try

            Dim ZenkaiPrinterName As String = ""
            Dim PrinterDefault As String = ""
            ' Reads the printer saved by WriteIni from the section named with '002' replaced by
            ' '001'.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", PrinterName) = 0 And PrinterName <> "" Then
                ZenkaiPrinterName = Trim(PrinterName)
            End If

            Dim PrinterNm_Zenkai_OK As String
            Dim PrinterInfo As String()
            Dim strMsg As String = ""

            ' The saved name goes through Com02_CheckWanPrinter. A non-empty result is selected
            ' below; otherwise the default printer returned through PrinterDefault by
            ' FK04_GetPrinter is selected.
            PrinterNm_Zenkai_OK = Com02.Com02_CheckWanPrinter(ZenkaiPrinterName, strMsg, False) 'S@0002 Add

            PrinterInfo = FK04.FK04_GetPrinter(PrinterDefault)
            For i = 0 To PrinterInfo.Length - 1
                ' Each printer name is added as both the display text and the value.
                cboPrinter.AddList(PrinterInfo(i), PrinterInfo(i))
            Next

            If PrinterNm_Zenkai_OK <> "" Then
                '前回使用の呼び出し元名称があればセット
                Call FK04.FK04_GetComboSelectIndex(cboPrinter, PrinterNm_Zenkai_OK, True, 0, 1)

            Else
                Call FK04.FK04_GetComboSelectIndex(cboPrinter, PrinterDefault, True, 0, 1)
                ' When the default printer is not in the list either, the first entry is selected
                ' if there is one, so SubF10Syori finds a SelectedItem to read.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If

            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' バーコードサイズをリセットする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBarcodeSize_Reset_Click(sender As Object, e As EventArgs) Handles btnBarcodeSize_Reset.Click
        ' Only the boxes change here; the sizes reach the ini file when the form closes.
        txtBarcode_Width.Value = C_BARCODE_WIDTH
        txtBarcode_Height.Value = C_BARCODE_HEIGHT
    End Sub

    ''' <summary>
    ''' 前表示時、一覧を呼出しそこから選択する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening
        ' Opening the dropdown is cancelled and replayed as an F4 press, so the button and the key
        ' open the same slip lookup.
        e.Cancel = True
        txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

    ''' <summary>
    ''' 一覧を呼出しそこから選択する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown

        Dim strMsg As String = ""


        Try


            Dim txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)

            ' Read-only boxes do not open the lookup.
            If txt.ReadOnly Then Exit Sub
            Dim SSCON As List(Of FK03Uri.gtypFK03Uri) = New List(Of FK03Uri.gtypFK03Uri)

            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Space, Keys.F4
                    e.Handled = True
                    ' Any lookup already open is ended before a new one is shown.
                    Call FK03Uri.EndSansyo()
                    If FK03Uri.ShowSansyo(Me, SSCON, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse) = 0 Then
                        ' On a return of 0, the first selected slip number fills whichever box
                        ' raised the event.
                        txt.Text = CStr(SSCON(0).DEN_NO)
                    End If
                Case Else

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあればツールチップ表示する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Leaving the From box raises To to match whenever To is lower, with empty boxes counted as 0.
    ''' For example, From 120 with To empty gives DenNoTo 0 &lt; 120, so To becomes 120.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        Dim DenNoFr As Integer = 0
        Dim DenNoTo As Integer = 0

        If txtDenNoFr.Text <> "" Then
            DenNoFr = CInt(txtDenNoFr.Text)
        End If
        If txtDenNoTo.Text <> "" Then
            DenNoTo = CInt(txtDenNoTo.Text)
        End If

        If DenNoTo < DenNoFr Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Walks the given containers, recursing into panels and group boxes. Each Ctl_GcColorText
    ''' whose first side button is shown gets AllowDrop on its DropDown; controls of other types are
    ''' left unchanged.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        Dim i As Integer
        For i = 0 To PI_Container.Length - 1
            Dim myControl As Control
            For Each myControl In PI_Container(i).Controls
                Select Case True

                    Case TypeOf myControl Is Ctl_GcColorText
                        With CType(myControl, Ctl_GcColorText)
                            If .SideButtons.Count > 0 Then
                                If .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With
                    Case TypeOf myControl Is Panel, TypeOf myControl Is GroupBox
                        If myControl.HasChildren Then
                            InitChildCtrlAllowDrop(myControl)
                        End If

                End Select
            Next myControl
        Next i
    End Sub
End Class
