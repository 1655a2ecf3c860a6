' Handles drill-down and output for the order cost report grid. Double-clicking a row picks an
' order, sales or purchase entry program from the report type and the clicked column, registers it
' as active, starts it with a command line that ends in the order number, and then polls
' ReadPgHandle until its window handle is recorded. F10 picks a printer, builds the report through
' PrintCommon and PrintData_Gokei into XlsxReport1, and then previews or prints it. F11 sends the
' grid to Excel with a condition text. State shared across these methods includes the progress
' form m_frmSyori, the condition builder m_prtJoken and the m_Design_* layout fields that
' PrintCommon sets before the data writers read them.
Imports FarPoint.Win.Spread
Imports MiteRio.MDL_LU51_Main

'***************************************************************************************************
'*　機能説明　　：　帳票出力
'***************************************************************************************************
Partial Public Class OrderCostReportForm
    Inherits FRM_COM01_001

    '==========< 定数定義 >===========================================================================
    ''' <summary>
    ''' Each program ID goes with the executable on the next line. The ID is used for the running
    ''' check and the active-program table, and the executable name builds the launch path.
    ''' </summary>
    Private Const C_JYU_EXENAME As String = "SeldaFen_D06.exe"

    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"

    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"


    '出力シート名
    Private Const C_XLS_SHEET_NM_SUM As String = "受注No別原価合計表"
    ''' <summary>
    ''' PrintCommon chooses one of these sheets: the order-number sum sheet for JyuNoGokei, the
    ''' line-number sum sheet for JyuLineNoGokei, and the detail sheet for every other report type.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SUM_LINE_NO As String = "受注行No別原価合計表"
    Private Const C_XLS_SHEET_NM_MEI As String = "受注No別原価明細表"

    '帳票定義開始行
    Private Const C_DSN_PAGEROW_SUM As Integer = 51
    ''' <summary>
    ''' PrintCommon copies one of these into m_Design_PageRow, and PrintData_Gokei passes that value
    ''' as the second argument of Page.Repeat.
    ''' </summary>
    Private Const C_DSN_PAGEROW_MEI As Integer = 57


    ''' <summary>
    ''' データクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim H_pgHwnd As IntPtr
        Dim ErrMsg As String = ""                   'エラーメッセージ

        Dim iRtn As Integer                         '関数戻り値
        Dim sPgid As String

        Dim cmdLine As String
        Dim strID As String
        Dim wHwnd As String
        Dim errKbn As Boolean
        Dim pgName As String
        Dim exeNm As String
        Dim exePath As String = ""

        ' Declared as Integer, so the cell text assigned to it is converted implicitly. Text that
        ' is not numeric throws, and the Catch block turns that into a message.
        Dim TaisyoJyuNo As Integer

        Try
            ' Both sum reports always open order entry, whatever column was clicked. Detail
            ' reports choose the target by column and by UriTiahi.
            If (m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuNoGokei) Or
               (m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei) Then
                '合計表の場合は受注No単位、受注行単位共に受注画面起動

                '権限チェック（照会とする）
                If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                    Exit Sub
                End If

                ' A blank key cell means there is nothing to open. The method returns before the
                ' form is disabled, so there is nothing to restore.
                If Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                    Exit Sub
                End If
                TaisyoJyuNo = Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text

                pgName = "見積受注入力"

                sPgid = C_JYU_PGID
                exeNm = C_JYU_EXENAME

                '起動中EXEの完全パスを作成
                iRtn = Com05.Com05_PathBuild(FK01.gstrExeDirNm, exeNm, exePath)

            Else
                '詳細表の場合は、受注行単位時のみセル単位

                If e.Column < 8 Then
                    ' When UriTiahi is set, the report is sales based, so sales entry opens
                    ' instead of order entry.
                    If m_Joken.UriTiahi = True Then
                        '権限チェック（照会とする）
                        If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then
                            Exit Sub
                        End If

                        If Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                            Exit Sub
                        End If
                        TaisyoJyuNo = Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text

                        pgName = "売上入力"

                        sPgid = C_URI_PGID
                        exeNm = C_URI_EXENAME

                        '起動中EXEの完全パスを作成
                        iRtn = Com05.Com05_PathBuild(FK01.gstrExeDirNm, exeNm, exePath)
                    Else
                        '権限チェック（照会とする）
                        If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                            Exit Sub
                        End If

                        If Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                            Exit Sub
                        End If
                        TaisyoJyuNo = Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text

                        pgName = "見積受注入力"

                        sPgid = C_JYU_PGID
                        exeNm = C_JYU_EXENAME

                        '起動中EXEの完全パスを作成
                        iRtn = Com05.Com05_PathBuild(FK01.gstrExeDirNm, exeNm, exePath)
                    End If
                Else
                    '権限チェック（照会とする）
                    If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then
                        Exit Sub
                    End If

                    If Me.spdMain.ActiveSheet.Cells(e.Row, 1).Text = "" Then
                        Exit Sub
                    End If
                    TaisyoJyuNo = Me.spdMain.ActiveSheet.Cells(e.Row, 1).Text

                    pgName = "仕入入力"

                    sPgid = C_SIR_PGID
                    exeNm = C_SIR_EXENAME

                    '起動中EXEの完全パスを作成
                    iRtn = Com05.Com05_PathBuild(FK01.gstrExeDirNm, exeNm, exePath)
                End If
            End If

            ' From here on, every exit, including each Exit Sub, passes through Finally, which
            ' enables the form again and resets the cursor.
            Me.Enabled = False
            ' The command line built next has seven space-separated fields: company code, input
            ' user, terminal, terminal name, 0, the mode text 即時修正 and the order number. For order
            ' 1234 it ends in "0 即時修正 1234".
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'コマンドライン生成
            cmdLine = FK01.gstrKaiCd & " " &
                      FK01.gstrInpMan & " " &
                      FK01.gstrTanmatu & " " &
                      FK01.gstrTanmatuName & " " &
                      "0" & " " &
                      "即時修正" & " " &
                      TaisyoJyuNo


            'PGの起動状態チェック
            iRtn = FK01.FK01_FncCheckHyojiPG(sPgid, H_pgHwnd, ErrMsg)
            ' On a negative result the method leaves. Any message the check placed in ErrMsg is
            ' shown by Finally.
            If iRtn < 0 Then
                Exit Sub
            End If
            ' A result of 15 is treated as the target program already being shown, so a second
            ' copy is not started.
            If iRtn = 15 Then
                MessageBox.Show(pgName & "は表示中です。先に閉じてください",
                                "受注No別原価表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If

            ' These are cleared before registration. Whatever text comes back in wHwnd is placed
            ' in the message as the program in use elsewhere.
            strID = ""
            wHwnd = ""
            errKbn = False

            'PGテーブルの内容を変更（起動中にする）
            iRtn = FK01.FK01_FncEntry_PGID(sPgid, strID, wHwnd, ErrMsg, errKbn)
            ' Zero means the program was registered. A positive result builds the other-terminal
            ' message here. A negative result leaves the call's own ErrMsg, and Finally shows it.
            If iRtn <> 0 Then
                If iRtn > 0 Then
                    'エラーメッセージクリア
                    ErrMsg = ""
                    'エラーメッセージセット
                    ErrMsg = "他の端末で 『" & wHwnd & "』 が起動されているため、" & vbCrLf &
                             "この端末で 『" & pgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '起動
            If System.Diagnostics.Process.Start(exePath, cmdLine) Is Nothing Then
                'エラーメッセージクリア
                ErrMsg = ""
                'エラーメッセージセット
                ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ErrMsg
                ' Process.Start returns Nothing when no new process was started. The message is
                ' only its first line, because ErrMsg was cleared just before it was appended.
                Exit Sub
            End If

            '起動確認のリトライカウンタクリア
            Dim rCount As Integer = 0

            ' Polls every 100 ms for the handle that the started program records in C14_ACTIVE_PG.
            ' A result of 0 confirms the start, and 15 means the handle is not there yet.
            Do
                'スリープ
                '引数は、ミリ秒単位のスリープ時間
                '(1秒=1000)
                System.Threading.Thread.Sleep(100)

                'PGテーブルの読み取り
                iRtn = ReadPgHandle(sPgid, ErrMsg)
                ' ReadPgHandle has already shown its own message on error, so Case Else clears
                ' the message and leaves.
                Select Case iRtn
                    Case 0
                        '起動を確認した
                        Exit Do
                    ' rCount grows on each miss. The 51st miss makes rCount exceed 50, so the loop
                    ' gives up without a message after about 5.1 seconds (51 × 100 ms).
                    Case 15
                        rCount += 1

                        'リトライカウントオーバー？
                        If rCount > 50 Then
                            Exit Do
                        Else
                            '再リトライ
                            Continue Do
                        End If
                    Case Else
                        ErrMsg = ""
                        Exit Sub

                End Select
            Loop


        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names this class
            ' and spdMain_CellDoubleClick.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message &
                    vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString &
                    vbCrLf &
                    sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "受注No別原価表",
                                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Function名：ReadPgHandle          
    ''' 機能　　　：起動プログラムの読み取り
    ''' </summary>
    ''' <returns>0:正常、15：未登録、-255：エラー</returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        Dim ErrCode As Com01Def.Com01Err

        Dim sql As String = ""
        Dim ds As DataSet = Nothing
        ' rtn stays -255 unless a branch sets it, so every Exit Try taken on an error returns -255
        ' after Finally runs.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""
            ' The ID is trimmed first, so an ID made only of spaces fails the required check
            ' below.
            PI_PgId = Trim(PI_PgId)

            '初期化
            PO_ErrMsg = ""

            '必須項目のチェック
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try

            End If

            sql = ""
            ' Only rows with a nonzero HWND match. A registration whose handle has not been
            ' written yet therefore reads as not registered, and the polling loop in
            ' spdMain_CellDoubleClick relies on this.
            sql = sql & "SELECT HWND FROM C14_ACTIVE_PG "
            sql = sql & " WHERE"
            sql = sql & "   HWND <> 0 AND "
            ' Single quotes are doubled to keep each value inside its SQL literal. For example,
            ' AB'C becomes 'AB''C'.
            sql = sql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sql = sql & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            sql = sql & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            '実行
            ErrCode = FK01.gcnnMain.ExecuteAdapter(sql, ds, "")
            ' A negative result is checked first and treated as a read failure. Only after that is
            ' Inv taken to mean that no matching row exists, which returns 15.
            If ErrCode < 0 Then
                '失敗
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            '未登録
            If ErrCode = Com01Def.Com01Err.Inv Then
                rtn = 15
                Exit Try

            End If

            rtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString &
                        vbCrLf &
                        sf.GetMethod.Name

        Finally

            ' This method shows its own message. That is why the polling caller clears ErrMsg on
            ' an error instead of showing it again.
            If PO_ErrMsg <> "" Then
                'エラーメッセージがある場合はエラー表示
                MessageBox.Show(PO_ErrMsg, "受注No別原価表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 独自　前行イベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub


    ''' <summary>
    ''' 独自　次行イベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        'なし
    End Sub

    ''' <summary>
    ''' 独自　新機能１イベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

        'なし

    End Sub

    ''' <summary>
    ''' 独自　新機能2イベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' 独自　印刷イベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Dim objPreview As FRM_COM01_Preview = Nothing
        Dim defaultPrinterNm As String = ""

        Dim isWanPrinter As Boolean
        Dim wanPrinterNm As String
        Dim errMsg As String = ""                'エラーメッセージ

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '*****<< ログ出力 >>*************************************************************************************

            Select Case True

                ' Select Case True runs only the first option that is checked. If none is checked,
                ' nothing is logged.
                Case Me.radJyuNoGokei.Checked        '受注No別合計表
                    Call FK01.FK01_WriteOpeLog("印刷", Me.radJyuNoGokei.Text + ", 受注No: " + Me.txtJyuNoFr.Text + " ～ " + Me.txtJyuNoTo.Text + ", 受注日: " + Me.txtJyuYmdFr.Text + " ～ " + Me.txtJyuYmdTo.Text)

                Case Me.radJyuNoMeisai.Checked       '受注No別明細表
                    Call FK01.FK01_WriteOpeLog("印刷", Me.radJyuNoMeisai.Text + ", 受注No: " + Me.txtJyuNoFr.Text + " ～ " + Me.txtJyuNoTo.Text + ", 受注日: " + Me.txtJyuYmdFr.Text + " ～ " + Me.txtJyuYmdTo.Text)

                Case Me.radJyuLineNoGokei.Checked    '受注行No別合計表
                    Call FK01.FK01_WriteOpeLog("印刷", Me.radJyuLineNoGokei.Text + ", 受注No: " + Me.txtJyuNoFr.Text + " ～ " + Me.txtJyuNoTo.Text + ", 受注日: " + Me.txtJyuYmdFr.Text + " ～ " + Me.txtJyuYmdTo.Text)

                Case Me.radJyuLineNoMeisai.Checked   '受注行No別明細表
                    Call FK01.FK01_WriteOpeLog("印刷", Me.radJyuLineNoMeisai.Text + ", 受注No: " + Me.txtJyuNoFr.Text + " ～ " + Me.txtJyuNoTo.Text + ", 受注日: " + Me.txtJyuYmdFr.Text + " ～ " + Me.txtJyuYmdTo.Text)

            End Select

            '初期値はINIファイルに設定されている前回のプリンタ名
            Dim zenkaiNm As String = ""

            '初期値はINIファイルに設定されている前回のプリンタ名を取得。
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", zenkaiNm)

            'プリンタの選択と前回使用しているものが有効かのチェック・・・・・
            wanPrinterNm = ""
            ' The printer saved from the last run is validated first. When it is rejected, the
            ' empty result falls back to defaultPrinterNm.
            wanPrinterNm = Com02.Com02_CheckWanPrinter(zenkaiNm, defaultPrinterNm, isWanPrinter)

            'プリンタが決定していない場合
            If wanPrinterNm = "" Then
                ' When the saved printer is rejected, the fallback is defaultPrinterNm, as filled
                ' in by Com02_CheckWanPrinter.
                wanPrinterNm = defaultPrinterNm

                'プレビューでなく、使えるプリンタもない場合は印刷を中止する
                If chkPreview.Checked = False And wanPrinterNm = "" Then
                    Call System.Windows.Forms.MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                                               "プリンタを設定してください",
                                                                "受注No別原価表", MessageBoxButtons.OK)
                    ' Exit Sub still runs Finally, which restores the default printer and enables
                    ' the form again.
                    Exit Sub
                End If
            End If

            'デフォルトプリンタを設定する（印刷ダイアログに初期表示する為）
            Call FK01.FK01_SetDefaultPrinter(wanPrinterNm)

            '<< Excel出力 >>
            If PrintCommon(False, errMsg) < 0 Then
                Exit Sub
            End If

            objPreview = New FRM_COM01_Preview("受注No別原価表", FK01.gstrMyTmpDirNm & "\受注No別原価表", wanPrinterNm, True)
            ' The document name must match the name passed to Report.Start in the data writer, or
            ' GetDocument will not find the report just built.
            objPreview.SetDocument(XlsxReport1.GetDocument("受注No別原価表"))

            If chkPreview.Checked = True Then
                objPreview.ShowDialog(Me)
            Else
                objPreview.PrintDirect()
            End If

            ' The field is set to Nothing after disposal so that Finally does not dispose it a
            ' second time.
            objPreview.Dispose()
            objPreview = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message &
                       vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString &
                       vbCrLf &
                       sf.GetMethod.Name

        Finally
            If objPreview IsNot Nothing Then
                objPreview.Dispose()
                objPreview = Nothing
            End If

            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                ' PrintCommon closes the progress form on success, so this cleanup matters when it
                ' stopped early. Any error while closing is swallowed so that the rest of Finally
                ' still runs.
                If MDL_LU51_Main.m_frmSyori IsNot Nothing Then

                    'フォームイネーブル
                    Dim h As IntPtr = Me.Handle
                    Dim res As String = ""
                    Call FK01.FK01_FncToTopGamen(h, res)

                    '印刷中表示クリア
                    MDL_LU51_Main.m_frmSyori.Close()
                    MDL_LU51_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "受注No別原価表",
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 独自　excel出力
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        Dim errMsg As String = ""                'エラーメッセージ
        Dim strPrt As String

        Try

            'データが１件もない時はエラー
            If spdMain.ActiveSheet.RowCount = 0 Then
                errMsg = "出力するデータがありません"
                Exit Sub
            End If

            ' The report name comes from the stored search condition m_Joken.Tyohyo, not from the
            ' radio buttons that SubF10 reads. Any value other than the first three maps to the
            ' line-number detail name.
            Select Case MDL_LU51_Main.m_Joken.Tyohyo
                Case MDL_LU51_001.TyohyoSyu.JyuNoGokei
                    strPrt = "受注No別合計表"
                Case MDL_LU51_001.TyohyoSyu.JyuNoMeisai
                    strPrt = "受注No別明細表"
                Case MDL_LU51_001.TyohyoSyu.JyuLineNoGokei
                    strPrt = "受注行No別合計表"
                Case Else
                    strPrt = "受注行No別明細表"
            End Select

            Call FK01.FK01_WriteOpeLog("印刷", strPrt + ", 受注No: " + Me.txtJyuNoFr.Text + " ～ " + Me.txtJyuNoTo.Text + ", 受注日: " + Me.txtJyuYmdFr.Text + " ～ " + Me.txtJyuYmdTo.Text)

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '印刷条件
            m_prtJoken.Length = 0

            ' Setting Length to 0 above empties the builder. AppendLine puts each condition on its
            ' own line, so (完納) ends up on a line of its own, unlike the single-line text that
            ' PrintCommon builds.
            m_prtJoken.AppendLine("受注No: " & m_Joken.JyuNoFr & "～" & m_Joken.JyuNoTo & " ")
            m_prtJoken.AppendLine("受注日: " & Com06.Com06_DayFmt(m_Joken.JyuYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.JyuYmdTo) & " ")
            Select Case m_Joken.NouhinStatus
                Case MDL_LU51_001.NohinStatus.Zan
                    m_prtJoken.AppendLine("納品状況: 受注残")
                Case MDL_LU51_001.NohinStatus.Sumi
                    m_prtJoken.AppendLine("納品状況: 売上済み")
                    If m_Joken.NouhinKanno = True Then
                        m_prtJoken.AppendLine("(完納)")
                    End If
                Case Else
                    m_prtJoken.AppendLine("納品状況: 全て")
            End Select

            ' Grid and condition text go straight to the Excel routine, without the template check
            ' or the progress form. Any errMsg the routine sets is shown by Finally.
            Call Com08.SetExceDirectOut(Me, strPrt, Me.spdMain, m_prtJoken, errMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message &
                       vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString &
                       vbCrLf &
                       sf.GetMethod.Name
        Finally
            Try
                If MDL_LU51_Main.m_frmSyori IsNot Nothing Then

                    'フォームイネーブル
                    Dim h As IntPtr = Me.Handle
                    Dim res As String = ""
                    Call FK01.FK01_FncToTopGamen(h, res)

                    '印刷中表示クリア
                    MDL_LU51_Main.m_frmSyori.Close()
                    MDL_LU51_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            'エラーメッセージがある場合はエラー表示
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "受注No別原価表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Excel出力　および　プレビュー表示用
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel用の場合はTrue</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(PI_ForExcel As Boolean,
                                   ByRef PO_ErrMsg As String) As Integer

        ' rtn stays -255 on every early exit. Callers treat any negative value as failure.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '帳票定義ファイル名
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' A nonzero result from the file check means the template is missing. This check
                ' runs before the progress form exists, so there is nothing to close.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf &
                      "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '******************************************************************************************
            '処理中メッセージを表示する
            '******************************************************************************************
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The bar starts with a maximum of 1. PrintData_Gokei resets it to the grid row count
            ' once the rows are known.
            m_frmSyori.SetBarValue(1, 0, 0)

            '印刷条件セット
            m_prtJoken.Length = 0
            ' Append adds no line breaks, so the conditions form one line separated by the
            ' trailing spaces. That line is later written to the **条件 cell.
            m_prtJoken.Append("受注No: " & m_Joken.JyuNoFr & "～" & m_Joken.JyuNoTo & " ")
            m_prtJoken.Append("受注日: " & Com06.Com06_DayFmt(m_Joken.JyuYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.JyuYmdTo) & " ")
            Select Case m_Joken.NouhinStatus
                Case MDL_LU51_001.NohinStatus.Zan
                    m_prtJoken.Append("納品状況: 受注残")
                Case MDL_LU51_001.NohinStatus.Sumi
                    m_prtJoken.Append("納品状況: 売上済み")
                    If m_Joken.NouhinKanno = True Then
                        m_prtJoken.Append("(完納)")
                    End If
                Case Else
                    m_prtJoken.Append("納品状況: 全て")
            End Select

            Select Case MDL_LU51_Main.m_Joken.Tyohyo
                ' The sum layout starts at row 8 with 51 rows per page. It uses 8 columns by order
                ' number and 9 by order line, where 受注品名 is the extra column.
                Case MDL_LU51_001.TyohyoSyu.JyuNoGokei, MDL_LU51_001.TyohyoSyu.JyuLineNoGokei
                    '*****合計*****
                    m_Design_StartRow = 8
                    m_Design_PageRow = C_DSN_PAGEROW_SUM
                    If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuNoGokei Then
                        m_Design_Cols = 8
                        m_Design_ShtNm = C_XLS_SHEET_NM_SUM
                    Else
                        m_Design_Cols = 9
                        m_Design_ShtNm = C_XLS_SHEET_NM_SUM_LINE_NO

                    End If

                    ' When the writer fails, it has already shown its message. PO_ErrMsg stays
                    ' empty, rtn stays -255, and m_frmSyori stays open until the caller's Finally
                    ' closes it.
                    If PrintData_Gokei(PI_ForExcel) < 0 Then
                        '失敗
                        Exit Try
                    End If
                Case Else

                    ' The detail layout starts one row lower, at 9, and uses 57 rows per page.
                    m_Design_StartRow = 9
                    m_Design_Cols = C_DSN_COLS_MEI
                    m_Design_PageRow = C_DSN_PAGEROW_MEI
                    m_Design_ShtNm = C_XLS_SHEET_NM_MEI

                    If PrintData_Meisai(PI_ForExcel) < 0 Then
                        '失敗
                        Exit Try
                    End If
            End Select

            'フォームイネーブル
            Dim h As IntPtr = Me.Handle
            Call FK01.FK01_FncToTopGamen(h, PO_ErrMsg)

            '印刷中表示クリア
            m_frmSyori.Close()
            m_frmSyori = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString &
                        vbCrLf &
                        sf.GetMethod.Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 帳票印刷　合計表用
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintData_Gokei(PI_ForExcel As Boolean) As Integer

        ' This is a local variable, not a parameter. Messages are shown here in Finally and never
        ' returned to PrintCommon.
        Dim PO_ErrMsg As String = ""

        Dim F_Row As Integer
        Dim Rtn As Integer = -255

        Try

            With XlsxReport1

                Dim sprd As SheetView = Me.spdMain.ActiveSheet
                'プログレスバーの設定
                m_frmSyori.SetBarValue(sprd.RowCount, 0, 0)

                ' This is the same template path that PrintCommon confirmed exists.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm '設定ファイル名
                ' This report name is the key that SubF10 uses with GetDocument.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "受注No別原価表")
                .Report.File()


                'シート名
                .Page.Start(m_Design_ShtNm, "1")

                '見出し
                .Page.Repeat(1, m_Design_PageRow)

                'タイトル
                Select Case MDL_LU51_Main.m_Joken.Tyohyo
                    ' The title depends on two inputs. For example, JyuLineNoGokei with UriTiahi
                    ' set gives 受注行No別売上・原価表（合計表）, and any other report without UriTiahi gives
                    ' 受注No別原価表（合計表）.
                    Case MDL_LU51_001.TyohyoSyu.JyuLineNoGokei
                        If MDL_LU51_Main.m_Joken.UriTiahi Then
                            .Cell("**タイトル", 0, 0).Value = "受注行No別売上・原価表（合計表）"
                        Else
                            .Cell("**タイトル", 0, 0).Value = "受注行No別原価表（合計表）"
                        End If
                    Case Else
                        If MDL_LU51_Main.m_Joken.UriTiahi Then
                            .Cell("**タイトル", 0, 0).Value = "受注No別売上・原価表（合計表）"
                        Else
                            .Cell("**タイトル", 0, 0).Value = "受注No別原価表（合計表）"
                        End If
                End Select


                '会社名
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd                              '会社コード
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk                               '会社名（略名）

                ' The condition is the single line PrintCommon just built. The creation date below
                ' uses the invariant format info, so the separator stays "/" under any culture.
                .Cell("**条件", 0, 0).Value = m_prtJoken                                        '条件

                '作成日
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                                & "作成"

                ' Column headings follow UriTiahi in the same way as the title, so a sales-based
                ' run labels its date and amount as sales.
                If MDL_LU51_Main.m_Joken.UriTiahi Then
                    .Cell("**受注日タイトル", 0, 0).Value = "売上日"
                    .Cell("**受注金額タイトル", 0, 0).Value = "売上金額"
                Else
                    .Cell("**受注日タイトル", 0, 0).Value = "受注日"
                    .Cell("**受注金額タイトル", 0, 0).Value = "受注金額"
                End If

                '明細行の書き込み

                '書込セル
                Dim R_Adr As Integer                                                    'データ集計レイアウトのA列セル

                'ｴｸｾﾙ出力の印字行カウントのクリア
                m_xlsOutRowCount = 0
                ' m_xlsOutRowCount counts the rows output and serves as the row offset R_Adr for
                ' every named cell of the row.
                For i As Integer = 0 To sprd.RowCount - 1

                    'Exel出力時、ページ数チェック（１ページ目は出力済み）
                    KaiPage(False, PI_ForExcel, 0)

                    ' R_Adr is read after the KaiPage call, so it reflects the count as that call
                    ' leaves it.
                    R_Adr = m_xlsOutRowCount

                    '金額の書式設定
                    .Cell("**受注金額", 0, R_Adr).Attr.Format = "#,##0"
                    .Cell("**仕入金額", 0, R_Adr).Attr.Format = "#,##0"
                    .Cell("**粗利金額", 0, R_Adr).Attr.Format = "#,##0"

                    ' Grid columns map to cells as follows: 1 order number, 2 product name (line
                    ' report only), 3 date, 4 customer, 5 staff, 6 to 8 the three amounts and 9
                    ' the rate. All are written as cell text.
                    .Cell("**受注No", 0, R_Adr).Value = sprd.Cells(i, 1).Text                                    '受注No
                    If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                        .Cell("**受注品名", 0, R_Adr).Value = sprd.Cells(i, 2).Text                              '受注品名
                    End If

                    .Cell("**得意先略名", 0, R_Adr).Value = sprd.Cells(i, 4).Text                                '得意先略名
                    .Cell("**受注日", 0, R_Adr).Value = sprd.Cells(i, 3).Text                                    '受注日

                    .Cell("**担当略名", 0, R_Adr).Value = sprd.Cells(i, 5).Text                                  '担当略名
                    .Cell("**受注金額", 0, R_Adr).Value = sprd.Cells(i, 6).Text                                  '受注金額
                    .Cell("**仕入金額", 0, R_Adr).Value = sprd.Cells(i, 7).Text                                  '仕入金額
                    .Cell("**粗利金額", 0, R_Adr).Value = sprd.Cells(i, 8).Text                                  '粗利額
                    .Cell("**粗利率", 0, R_Adr).Value = sprd.Cells(i, 9).Text                                    '粗利率

                    '罫線の書き込みを行う
                    If PrintKeisen(m_xlsOutRowCount, True) < 0 Then
                        '失敗
                        Exit Try
                    End If

                    '最終行は太字にする
                    If i = (sprd.RowCount - 1) Then
                        ' The count has not been incremented yet for this row. With one grid row
                        ' in a sum report, F_Row is 8 + 0 - 1 = 7, and bold covers columns 1 to 8,
                        ' or 1 to 9 for the line report.
                        F_Row = m_Design_StartRow + m_xlsOutRowCount - 1

                        .Pos(1, F_Row, m_Design_Cols, F_Row).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    ' The count is incremented only after the borders and bold are written, so
                    ' PrintKeisen and F_Row both see the current row's count.
                    m_xlsOutRowCount += 1

                    '画面の変化を受け付ける    
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets a click on the cancel button be processed. The check runs
                    ' after each row, so cancelling stops after the row just written.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' Ends the page and the report on the normal path, and only this path sets Rtn to
                ' 0.
                .Page.End()
                .Report.End()

            End With

            Rtn = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        vbCrLf &
                        vbCrLf &
                        sf.GetMethod.ReflectedType.ToString &
                        vbCrLf &
                        sf.GetMethod.Name

        Finally
            Try

                ' The end calls are repeated so that a cancelled or failed report is also closed.
                ' Any exception they raise here is swallowed.
                Me.XlsxReport1.Page.End()
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If PO_ErrMsg <> "" Then
                'エラーメッセージがある場合はエラー表示
                MessageBox.Show(PO_ErrMsg, "受注No別原価表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns -255 after a cancel, an exception or a border-writing failure.
        Return Rtn

    End Function

End Class
