' Drives a sales-results report form titled 売上実績表 through its life: opening, loading, closing and
' its F10 and F11 function keys. The constructor restores printer, window and search settings from
' the program INI file, and FormClosing writes them back. Load registers the running program and
' calls SubChangeMode, which shows the input panel and enables only F10 and F11. F10 validates
' nothing itself. It builds the report through PrintCommon(False) and previews or prints it,
' switching the Windows default printer only for the duration. F11 builds it through
' PrintCommon(True), saves it as an xlsx, runs a conversion macro on it and opens the file.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_LU43_001
    Inherits FRM_COM01_001

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() の呼び出しの後で初期化を追加します。

        Dim strMsg As String = ""
        ' Receives the edition period that contains the initial date; its FROM_YMD and TO_YMD
        ' become the default for period 2 when the lookup succeeds.
        Dim typHan1 As FK01.gtypHanbInfo = Nothing    '現在日付の版情報

        Dim 初期表示段階日付 = ""
        Dim 版情報初期表示段階日付 = ""
        Dim strBuf As String = ""


        Try
            Me.Text = Me.lblFrmTitle.Text '最小化時のタイトルをセット

            Me.pnl1.Visible = False  '入力欄パネルを非表示にする（数字が立ち上がってから表示）
            Me.pnl1.Dock = DockStyle.Fill

            '事業コンボをセット
            Call FK04.FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

            Dim Err As Short
            Dim strDefPrt As String = ""
            Dim strMyDefaultPrt = ""
            ' The printer section is Me.Name with "002" replaced by "001", so a sibling form named
            ' with 002 reads the printer that the 001 form saved; for this form the section is
            ' simply Me.Name, the same one F10 writes to.
            Err = Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strBuf)
            If Err = 0 And strBuf <> "" Then
                strMyDefaultPrt = Trim(strBuf)
            End If
            Dim strWanDefPrt As String = ""
            Dim blnRet As Boolean = False
            ' A non-empty result is the printer to preselect; when it is empty, the combo is
            ' matched against strDefPrt after FK04_GetPrinter fills the list.
            Dim strNywanPrt As String = Com02.Com02_CheckWanPrinter(strMyDefaultPrt, strWanDefPrt, blnRet)
            Dim strPrinterList() As String
            strPrinterList = FK04.FK04_GetPrinter(strDefPrt)
            For i = 0 To strPrinterList.Length - 1
                cboPrinter.Items.Add(strPrinterList(i))
            Next

            If strNywanPrt <> "" Then
                Call FK04.FK04_GetComboSelectIndex(cboPrinter, strNywanPrt, True, 0, 1)
            Else
                Call FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrt, True, 0, 1)
                ' Falls back to the first printer when nothing got selected, because F10 reads
                ' cboPrinter.SelectedItem.Text directly; an empty list leaves the index at -1.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            'ウィンドウの状態を戻す
            Err = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf)
            ' FormClosing saves the state with CStr on the enum, which gives its numeric text, so
            ' the same form is compared here. A maximized state is restored without the saved
            ' geometry. A minimized one is not restored at all. Any other state applies each
            ' geometry key that is present.
            If Err = 0 And strBuf <> "" Then
                If strBuf = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strBuf <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then

                    Err = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf)
                    ' CInt throws on non-numeric text; the Catch turns that into the startup
                    ' message and sets DialogResult to Abort.
                    If Err = 0 And strBuf <> "" Then Me.Width = CInt(strBuf)
                    Err = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf)
                    If Err = 0 And strBuf <> "" Then Me.Height = CInt(strBuf)
                    Err = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf)
                    If Err = 0 And strBuf <> "" Then Me.Top = CInt(strBuf)
                    Err = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf)
                    If Err = 0 And strBuf <> "" Then Me.Left = CInt(strBuf)

                End If
            End If

            'Excelテンプレートファイル名
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' m_Joken is reset before ReadIni fills it; the end of the constructor copies its
            ' fields into the job combo and the check boxes, so that copy must stay after ReadIni.
            m_Joken.Initialize()

            '入力エリアへの名称情報読込と表示
            Call ReadIni()

            ' WinForms docks controls in reverse z-order, so sending pnl1 back first and pnlTitle
            ' last lets the title and footer panels claim their edges before pnl1's Fill takes the
            ' remaining space.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '初期値セット 
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' Period 1 defaults to the current month: From is yyyyMM01, and To is the same yyyyMM
            ' with "99" as the day, converted by Com06_99toDD.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            '現在日付の版情報取得
            typHan1.Initialize()
            ' The From date is turned into a stage date that FK01_GetHanbInfo looks up. Only a
            ' return of 0 with an empty 版情報初期表示段階日付 uses the edition's range for period 2;
            ' otherwise period 2 repeats period 1's current-month default.
            Call FK01_CalcKessanYmd(Trim(txtKikanFr.Text), 初期表示段階日付)
            If FK01_GetHanbInfo(初期表示段階日付, typHan1, 版情報初期表示段階日付) = 0 And 版情報初期表示段階日付 = "" Then
                txtKikanFr2.Text = typHan1.FROM_YMD
                txtKikanTo2.Text = typHan1.TO_YMD
            Else
                txtKikanFr2.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
                txtKikanTo2.Text = Com06.Com06_99toDD(txtKikanFr2.Text.Substring(0, 6) & "99")
            End If

            lblTitle.Text = "請求先"

            ' Both code boxes look up the Toksk master, matching the 請求先 label set just above.
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk

            'ブロック名 20161118
            radHinBnr.Text = gstrHIN_BNR1 & "別"
            radHinBnr_Hin.Text = gstrHIN_BNR1 & "別商品別"
            radTan_HinBnr.Text = "担当者別" & gstrHIN_BNR1 & "別"

            radSeq.Checked = True

            '事業コンボをセット
            Call FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)
            ' These values come from m_Joken as ReadIni left it, so the last saved conditions
            ' reappear on the next start.
            chkAllZero.Checked = m_Joken.Jogai_0
            chkKaiSheet.Checked = m_Joken.KaiSheet
            chkKikanSiyo.Checked = m_Joken.chkKikanSiyo
            chkRental.Checked = m_Joken.chkRental
            chkSaleOther.Checked = m_Joken.chkSaleOther

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ' GetFrame(0) of a StackTrace created here is the current method, so the message names
            ' this class and method after the exception text.
            strMsg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any startup message is shown once here, and Abort is set as the form's
                ' DialogResult so the failure is visible to whoever shows it.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' FRM_LU43_001_Load
    ''' </summary>
    Private Sub FRM_LU43_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Msg As String = ""

        Try
            '初期処理(起動PG登録)
            Dim Ret As Integer
            ' Registers this program ID with the window handle. A negative result skips the
            ' shortcut setup and Init mode; the Finally moves to InitErr only when Msg holds text.
            Ret = FK01_UpdateActivePG(gstrPgID, Me.Handle, Msg)
            If Ret < 0 Then Exit Try


            'ショートカットキーを設定
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '初期処理
            Call SubChangeMode(MyMode.Init)

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            Msg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '''終了メッセージ
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close, whatever the reason; it logs the exit and saves the state and geometry
    ''' that the constructor reads back, even when the form is minimized or maximized.
    ''' </summary>
    Private Sub FRM_LU43_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        FK01_WriteOpeLog("終了", "")
        'ウィンドウの状態を保存
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Saves the search conditions that ReadIni restores at the next start.
        Call WriteIni()

    End Sub

    Private Sub FRM_LU43_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

    End Sub

    '****************************************************************************************
    '*【機能】 起動中のPGのハンドルを読み込む
    '*
    '*【引数】 PI_PgId :   プログラムID ex)"LU31"
    '*
    '*         PO_ErrMsg:   エラーメッセージ
    '*
    '*【戻値】  0     : 正常  
    '*          15    : 対象なし
    '*          Else  : エラー
    '****************************************************************************************
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so that every path not reaching the success or not-found branches reports
        ' an error; the function returns only a status code and does not read the HWND values from
        ' ds.
        Dim Ret As Com01Def.Com01Err
        Dim SQL As String
        Dim ds As DataSet = Nothing
        Dim Err As Integer = -255

        Try

            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            SQL = ""
            SQL = SQL & "SELECT HWND FROM C14_ACTIVE_PG "
            SQL = SQL & " WHERE"
            SQL = SQL & "   HWND <> 0 AND "
            ' Single quotes are doubled so that an ID containing ' stays inside the SQL string
            ' literal.
            SQL = SQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            SQL = SQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            SQL = SQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            Ret = gcnnMain.ExecuteAdapter(SQL, ds, "")
            If Ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                ' Com01Err.Inv from ExecuteAdapter is mapped to 15, the documented "no target"
                ' code, and it shows no message.
                Err = 15
                Exit Try
            End If

            '対象が見つかった！
            Err = 0

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            ' Errors are shown here, so a caller only needs to test the return code.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return Err

    End Function

    ''' <summary>
    ''' Returns 0 only when every check passes. On the first failing check it focuses the offending
    ''' control, shows the message and returns -255. The dates are fixed eight-digit yyyyMMdd
    ''' strings, so string comparison orders them the same way as dates.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        Dim Err As Integer = -255

        Try

            '期間1の範囲チェック
            If txtKikanTo.Text <> "        " AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strMsg = "期間1の範囲指定が不正です"

                '期間2の範囲チェック
            ElseIf chkKikanSiyo.Checked = True AndAlso txtKikanTo2.Text <> "        " AndAlso txtKikanFr2.Text > txtKikanTo2.Text Then
                Me.ActiveControl = txtKikanTo2
                strMsg = "期間2の範囲指定が不正です"

                'チェックを付けた項目
            ElseIf Trim(txtTitleCdFr.Text) <> "" And Trim(txtTitleCdTo.Text) <> "" AndAlso txtTitleCdFr.Text > txtTitleCdTo.Text Then
                Me.ActiveControl = txtTitleCdFr
                strMsg = lblTitle.Text & "の範囲指定が不正です"

                'チェックを付けた項目2
            ElseIf Trim(txtTitleCdFr2.Text) <> "" And Trim(txtTitleCdTo2.Text) <> "" AndAlso txtTitleCdFr2.Text > txtTitleCdTo2.Text Then
                Me.ActiveControl = txtTitleCdFr2
                strMsg = lblTitle2.Text & "の範囲指定が不正です"

            ElseIf Not chkRental.Checked AndAlso Not chkSaleOther.Checked Then
                Me.ActiveControl = chkRental
                strMsg = "「種別」は最低１つはチェックをつけてください"

            Else
                Return 0
            End If

            ' Restores the form and the cursor before the message, since a caller may have
            ' disabled them while working.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so that the Finally does not show the same message a second time.
            strMsg = ""

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return Err

    End Function

    ''' <summary>
    ''' InitErr hides the input panel and disables F5 through F11. Init shows the panel and enables
    ''' only F10 and F11.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' An unknown mode changes no buttons and only reports an error; m_mode is
                    ' still overwritten below, because the assignment follows the Select.
                    strMsg = "入力パラメータが不正です。" & vbCr & vbLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode        ''''モード保存

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub txtDate_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles _
                txtKikanFr.KeyDown, txtKikanTo.KeyDown

        ' While a drop-down of the active control is open, Enter is left to that control so that
        ' it can close the list.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        If eventArgs.KeyCode = Keys.Enter Then


            Select Case Me.ActiveControl.Name
                Case "txtKikanTo", "txtKikanFr"
                    eventArgs.Handled = True
                    ' Moves focus forward as Tab does, counting only tab stops, entering nested
                    ' containers and wrapping at the end; Handled stops the Enter from reaching
                    ' the text box.
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)


                Case "txtKikanTo2", "txtKikanFr2"
                    eventArgs.Handled = True
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                Case Else
                    eventArgs.Handled = True
                    Me.SelectNextControl(eventSender, True, True, True, True)


            End Select

        End If

    End Sub

    ''' <summary>
    ''' F5, F6, F8 and F9 have empty bodies here; SubChangeMode keeps F5 through F9 out of use in
    ''' both of its modes.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()


        '印刷

        Dim strMsg As String = ""
        Dim strPrinterNm As String = ""


        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The chosen printer is saved first, then read back and passed through
            ' Com02_CheckWanPrinter. This requires a selected item, which the constructor ensures
            ' whenever the list is non-empty.
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)


            Dim strZenkaiSeikyuPrt As String = ""
            Dim blnRet As Boolean = False
            Dim strMyDefaultPrt = ""
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiSeikyuPrt)
            strPrinterNm = Com02.Com02_CheckWanPrinter(strZenkaiSeikyuPrt, strMyDefaultPrt, blnRet)


            If strPrinterNm = "" Then
                'プリンタが１つもなければメッセージを表示
                strPrinterNm = strMyDefaultPrt
                ' Without preview a printer is mandatory, so printing stops here; preview can go
                ' on with an empty printer name.
                If chkPreview.Checked = False And strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "売上実績表", MessageBoxButtons.OK)
                    Exit Try
                End If
            End If


            ' Whatever the check returned, the printer selected in the combo wins whenever the two
            ' differ.
            If Not cboPrinter.SelectedItem.Text = strPrinterNm Then
                strPrinterNm = cboPrinter.SelectedItem.Text
            End If


            'デフォルトプリンターの設定の変更
            FK01_SetDefaultPrinter(strPrinterNm)

            ' PrintCommon builds the report into XlsxReport1, and False selects the print path; a
            ' negative result skips the preview, and the Finally still restores the printer.
            If PrintCommon(False, strMsg) < 0 Then Exit Try


            Dim pFrmPrev As FRM_COM01_Preview
            pFrmPrev = New FRM_COM01_Preview("売上実績表", gstrMyTmpDirNm & "\売上実績表", strPrinterNm, True)
            pFrmPrev.SetDocument(XlsxReport1.GetDocument("売上実績表"))

            ' The inner Finally disposes the preview form whether ShowDialog or PrintDirect throws
            ' or not.
            Try
                If chkPreview.Checked Then
                    pFrmPrev.ShowDialog(Me)

                Else
                    pFrmPrev.PrintDirect()

                End If
            Finally
                pFrmPrev.Dispose()
            End Try
            pFrmPrev = Nothing

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally

            ' Restores the saved default printer on every exit path, including early exits and
            ' exceptions, so the temporary switch never outlives this call.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' Closes a leftover progress form; errors from closing it are ignored so that the
                ' form is always re-enabled afterwards.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""

        Dim strXlsPath As String = ""
        Dim strXlsDir As String = ""
        Dim strXlsFileNm As String = ""


        Try


            Dim LoopCnt As Integer
            Dim strPath As String

            strPath = ""
            ' A saved XlsPath gives the directory, but the file name is always reset to
            ' 売上実績表.xlsx. A failed split, shown by a negative result, falls back to the temporary
            ' directory, as does a missing key.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strXlsPath) = 0 And strXlsPath <> "" Then
                strPath = strXlsPath
                LoopCnt = Com05_PathSeparate(strPath, strXlsDir, strXlsFileNm)
                strXlsFileNm = "売上実績表.xlsx"
                If LoopCnt < 0 Then
                    strXlsDir = gstrMyTmpDirNm
                    strXlsFileNm = "売上実績表.xlsx"
                End If
            Else
                strPath = gstrMyTmpDirNm & "\売上実績表.xlsx"
                strXlsDir = gstrMyTmpDirNm
                strXlsFileNm = "売上実績表.xlsx"
            End If

            'プレビュー・エクセル出力用のxlsxファイルを指定
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strXlsFileNm, strXlsDir, strPath, strMsg) < 0 Then
                Exit Try
            End If
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strPath)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            ' True makes PrintCommon build the Excel variant, which ExcelOutDirect then writes to
            ' strPath.
            If PrintCommon(True, strMsg) < 0 Then Exit Try


            Dim pFrmPrev As FRM_COM01_Preview
            pFrmPrev = New FRM_COM01_Preview("売上実績表", strPath, "", True)
            pFrmPrev.SetDocument(XlsxReport1.GetDocument("売上実績表"))
            pFrmPrev.ExcelOutDirect()
            pFrmPrev.Dispose()


            Call FK01_FncToTopGamen(Me.Handle, "")


            ' The progress form is assigned to m_frmSyori, so the Finally can close it if the
            ' macro or anything later fails.
            m_frmSyori = New FRM_COM09_001(Me, True, "エクセル編集中")
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The macro receives the output path plus the page row count and start row as text. A
            ' True result counts as failure and exits with strMsg, leaving the file unopened.
            If COM08_RunMacro2(gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, _
                           strPath, strMsg, _
                           {strPath, CStr(m_Design_PageRow), CStr(m_Design_StartRow)}) Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Call FK01_FncToTopGamen(Me.Handle, strMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Opens the finished workbook with the application associated with .xlsx files.
            System.Diagnostics.Process.Start(strPath)

        Catch oExcept As System.Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub


End Class
