Option Explicit On
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports VBReport8.Shared
Imports VBReport8.CellReport
Imports VBReport8.Document
Imports VBReport8.Viewer
Imports VBReport8.Viewer.Commands

Partial Public Class BarcodePrintForm
    Inherits BaseForm

    ''' <summary>
    ''' The printer name is stored under this key in the form's own section, read by InitPrinter and
    ''' written once the combo is filled.
    ''' </summary>
    Dim m_iniKeyPrinterNm As String = "ZenkaiPrinterName"
    ''' <summary>
    ''' This holds the six free-code text boxes in focus order. It is filled in the constructor.
    ''' </summary>
    Dim m_CdSitei_Nini As New List(Of Ctl_GcColorText)

    '--------------------------------------------------------------------------------
    '　機能：コンストラクタ
    '　引数：なし
    '　戻値：なし
    '--------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '------------------------------
        '　専用領域の初期化
        '------------------------------
        Dim strErrMsg As String = ""

        Try
            'タイトル
            Me.Text = Me.lblFrmTitle.Text

            '中央のパネルを消しておく(初期化処理完了後、前面に持ってくる)
            Me.pnl1.Visible = False
            ' The panel is docked while hidden, so it takes its full area only when it is shown.
            Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            '***** 初期値はCOM06で設定されているので、ここでは保存されているデータで上書きする *****
            Dim strWK As String = ""
            Dim intRet As Integer = -1

            'コントロールの位置・サイズを復元する
            If IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "WindowState", strWK) = 0 And strWK <> "" Then
                ' WindowState is saved as its integer value, and CStr of the enum gives the same
                ' digits, so the two compare equal. A maximized window keeps the designer's size
                ' and position.
                If strWK = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' A window closed while minimized restores none of the four values, so it
                    ' reopens at the designer's size and position.
                    If strWK <> CStr(FormWindowState.Minimized) Then
                        ' A non-numeric saved value makes CInt throw. The Catch then reports it
                        ' and sets DialogResult to Abort.
                        If IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWK) = 0 And strWK <> "" Then
                            Me.Width = CInt(strWK)
                        End If
                        If IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWK) = 0 And strWK <> "" Then
                            Me.Height = CInt(strWK)
                        End If
                        If IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWK) = 0 And strWK <> "" Then
                            Me.Top = CInt(strWK)
                        End If
                        If IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWK) = 0 And strWK <> "" Then
                            Me.Left = CInt(strWK)
                        End If
                    End If
                End If
            End If

            '印刷プレビューするかどうか (Initializeより前にやっておく)
            chkPreview.Checked = True
            Call IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "Preview", strWK)
            ' Only the exact value "0" turns preview off. A missing key or any other value leaves
            ' it on.
            If strWK = "0" Then
                chkPreview.Checked = False
            End If

            '印刷名を印字するかどうか (Initializeより前にやっておく)
            chkPrintMeisyo.Checked = True
            Call IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "PrintMeisyo", strWK)
            If strWK = "0" Then
                chkPrintMeisyo.Checked = False
            End If

            '余白(上)
            Me.txtYohaku_Top.Value = 0
            txtYohaku_Top.SetInputFields(2, 1, "")
            txtYohaku_Top.SetDisplayFields(1, ",")
            Call IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "Yohaku_Top", strWK)
            ' Zero stays as the margin unless the saved text is numeric, so CDec cannot throw on a
            ' bad entry.
            If strWK <> "" AndAlso IsNumeric(strWK) Then
                txtYohaku_Top.Value = CDec(strWK)
            End If

            '余白(左)
            Me.txtYohaku_Left.Value = 0
            txtYohaku_Left.SetInputFields(2, 1, "")
            txtYohaku_Left.SetDisplayFields(1, ",")
            Call IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, "Yohaku_Left", strWK)
            If strWK <> "" AndAlso IsNumeric(strWK) Then
                txtYohaku_Left.Value = CDec(strWK)
            End If

            'プリンタコンボ初期表示
            intRet = InitPrinter(strErrMsg)
            ' InitPrinter fills strErrMsg when it fails, so this exit reaches the Finally block,
            ' which shows the message and sets Abort. Everything below, including the spread
            ' setup, is skipped.
            If intRet < 0 Then Exit Sub
            ' The selection is written back at once, so the stored name always matches what the
            ' combo actually selected, including a fallback. This throws if the combo has no
            ' selected item, and the Catch then reports it.
            Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, Me.cboPrinter.SelectedItem.Text)

            'setting.ini に保持している各種設定を取り出す
            MDL_LG81_Main.m_JokenHin.Initialize()
            MDL_LG81_Main.m_JokenHin.Initialize()
            MDL_LG81_Main.m_JokenHin.Initialize()

            '中央のパネルを前面に持ってくる
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'パネル(商品)の高さを保持(再表示時に表示する)
            m_pnlHin_Height = Me.grpHin.Height

            'パネル(得意先)の高さを保持(再表示時に表示する)
            m_pnlToksk_Height = Me.grpToksk.Height

            'パネル(仕入先)の高さを保持(再表示時に表示する)
            m_pnlSirsk_Height = Me.grpSirsk.Height

            'パネル(日連印刷-指定)の高さを保持(再表示時に表示する)
            m_pnlNini_Height = Me.grpNini.Height

            'スプレッド初期化
            Me.spdBody.Visible = False
            ' The spread is hidden and docked before its styles are defined.
            Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
            intRet = Me.SetSpdDefine()
            ' SetSpdDefine shows its own error message and returns nonzero, so strErrMsg stays
            ' empty here and this exit does not set DialogResult to Abort.
            If intRet <> 0 Then Exit Sub

            '画面項目の初期化
            Me.txtHinCdFr.Text = ""
            Call Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = ""
            Call Me.txtHinCdTo.CdCheck()
            Me.txtSirskCd.Text = ""
            Call Me.txtSirskCd.CdCheck()

            '名称
            ProductTypeName1.Text = AppSession.gstrHIN_KBN1
            ProductTypeName2.Text = AppSession.gstrHIN_KBN2
            ProductTypeName3.Text = AppSession.gstrHIN_KBN3
            ProductTypeName4.Text = AppSession.gstrHIN_KBN4
            ProductTypeName5.Text = AppSession.gstrHIN_KBN5

            '選択
            Me.txtHinKbn1.Text = ""
            Me.txtHinKbn2.Text = ""
            Me.txtHinKbn3.Text = ""
            Me.txtHinKbn4.Text = ""
            Me.txtHinKbn5.Text = ""

            '分析表
            Me.ProductBrandName1.Text = ""
            Me.ProductBrandName2.Text = ""
            Me.ProductBrandName3.Text = ""
            Me.txtHinBnrCd1.Text = ""
            Call Me.txtHinBnrCd1.CdCheck()
            Me.txtHinBnrCd2.Text = ""
            Call Me.txtHinBnrCd2.CdCheck()
            Me.txtHinBnrCd3.Text = ""
            Call Me.txtHinBnrCd3.CdCheck()

            '登録日付
            Me.txtTrkYmdFr.Text = ""
            Me.txtTrkYmdTo.Text = ""

            '商品指定　※区分
            Me.chkZaikoYou.Checked = True

            '商品指定　※有効のみ表示
            Me.chkSiyoOn.Checked = True

            '得意先コード
            Me.txtTok_TokskCdFr.Text = ""
            Call Me.txtTok_TokskCdFr.CdCheck()
            Me.txtTok_TokskCdTo.Text = ""
            Call Me.txtTok_TokskCdTo.CdCheck()

            '得意先名
            Me.txtTok_TokskNmLike.Text = ""

            '名称
            lblTok_TokskKbnNm1.Text = AppSession.gstrTOKSK_KBN1
            lblTok_TokskKbnNm2.Text = AppSession.gstrTOKSK_KBN2
            lblTok_TokskKbnNm3.Text = AppSession.gstrTOKSK_KBN3
            lblTok_TokskKbnNm4.Text = AppSession.gstrTOKSK_KBN4
            lblTok_TokskKbnNm5.Text = AppSession.gstrTOKSK_KBN5

            '選択
            Me.txtTok_TokskKbn1.Text = ""
            Me.txtTok_TokskKbn2.Text = ""
            Me.txtTok_TokskKbn3.Text = ""
            Me.txtTok_TokskKbn4.Text = ""
            Me.txtTok_TokskKbn5.Text = ""

            '分析表
            Me.txtTok_TokskBnrCd.Text = ""
            Call Me.txtTok_TokskBnrCd.CdCheck()

            '登録年月日
            Me.txtTok_TrkYmdFr.Text = ""
            Me.txtTok_TrkYmdTo.Text = ""

            '使用中のトキスク
            Me.chkTok_SiyoOn.Checked = True

            '仕入先コード
            Me.txtSir_SirskCdFr.Text = ""
            Call Me.txtSir_SirskCdFr.CdCheck()
            Me.txtSir_SirskCdTo.Text = ""
            Call Me.txtSir_SirskCdTo.CdCheck()

            '仕入先名
            Me.txtSir_SirskNmLike.Text = ""

            '名称
            lblSir_SirskKbnNm1.Text = AppSession.gstrSIRSK_KBN1
            lblSir_SirskKbnNm2.Text = AppSession.gstrSIRSK_KBN2
            lblSir_SirskKbnNm3.Text = AppSession.gstrSIRSK_KBN3
            lblSir_SirskKbnNm4.Text = AppSession.gstrSIRSK_KBN4
            lblSir_SirskKbnNm5.Text = AppSession.gstrSIRSK_KBN5

            '選択
            Me.txtSir_SirskKbn1.Text = ""
            Me.txtSir_SirskKbn2.Text = ""
            Me.txtSir_SirskKbn3.Text = ""
            Me.txtSir_SirskKbn4.Text = ""
            Me.txtSir_SirskKbn5.Text = ""

            '分析表
            Me.txtSir_SirskBnrCd.Text = ""
            Call Me.txtSir_SirskBnrCd.CdCheck()

            '登録年月日
            Me.txtSir_TrkYmdFr.Text = ""
            Me.txtSir_TrkYmdTo.Text = ""

            '使用中のトキスク
            Me.chkSir_SiyoOn.Checked = True

            '日連印刷(商品) 優先項目
            Me.radNini_Houhou_Sitei.Checked = True

            '日連印刷(商品) 並び順区分
            Me.radNini_Renban.Checked = True
            Me.txtNini_RenbanCdFr.Text = ""
            Me.txtNini_RenbanCdTo.Text = ""

            '日連印刷(商品) 指定項目
            m_CdSitei_Nini.Clear()
            '   以下の順番でフォーカス制御するのでAdd時は注意！
            m_CdSitei_Nini.Add(Me.txtNini_Cd1)
            m_CdSitei_Nini.Add(Me.txtNini_Cd2)
            m_CdSitei_Nini.Add(Me.txtNini_Cd3)
            m_CdSitei_Nini.Add(Me.txtNini_Cd4)
            m_CdSitei_Nini.Add(Me.txtNini_Cd5)
            m_CdSitei_Nini.Add(Me.txtNini_Cd6)
            ' All six codes start empty whatever was entered before.
            For i = 0 To m_CdSitei_Nini.Count - 1
                m_CdSitei_Nini(i).Text = ""
            Next

            '日連印刷(商品) ファイルパス
            Me.txtNini_FilePath.Text = ""

            '様式区分
            Me.radYousi_Bar.Checked = True

            '対象区分
            Me.radTaisyo_Hin.Checked = True

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            ' Frame 0 is the method that builds the trace, so the message names this method and
            ' its class.
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error text, whether from an exception or a failed step, is shown and marks
                ' the form as aborted.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：BarcodePrintFormフォームをロード
    '　引数：なし
    '　戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub FRM_LG81_001_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        '------------------------------
        '　共通の初期化
        '------------------------------
        Dim strErrMsg As String = ""
        Dim intRet As Integer = -1
        Try
            'アクティブPG更新
            intRet = AppSession.FK01_UpdateActivePG(AppSession.gstrPgID, Me.Handle, strErrMsg)
            ' On failure the Finally block reports strErrMsg and switches to InitErr. The shortcut
            ' setup and Init mode are not reached.
            If intRet < 0 Then Exit Sub

            '押下されたキーをフォームで取得
            ControlDefaults.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期表示処理
            Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error during load leaves the screen in the InitErr mode instead of Init.
                Me.SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：BarcodePrintFormフォームクローズ時に呼ばれる
    '　引数：e.Cancel - True:フォームを閉じない
    '　　　　　　　　　 False:フォームを閉じる
    '　戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub FRM_LG81_001_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ログ書き込み
        Call AppSession.FK01_WriteOpeLog("終了", "")

        'コントロールの位置・サイズを保存する
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)

        '印刷プレビューするかどうか
        If chkPreview.Checked = True Then
            Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '印刷名を印刷するかどうか
        If chkPrintMeisyo.Checked = True Then
            Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "PrintMeisyo", "1")
        Else
            Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "PrintMeisyo", "0")
        End If

        '余白(上)
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "Yohaku_Top", Me.txtYohaku_Top.Text)

        '余白(左)
        Call IniFile.Com05_IniSet(AppSession.gstrMyPgIniFullPath, Me.Name, "Yohaku_Left", Me.txtYohaku_Left.Text)

        '各種設定をsetting.iniに書き込み
        Call WriteIni()

    End Sub

    Private Sub FRM_LG81_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '押下されたキーの処理
        If ControlDefaults.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' Keys are ignored while the form is disabled.
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1 '(F1)　検索
                e.Handled = True
                ' F1 runs the same handler as the search button.
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：プリンタドロップダウンの初期化
    '　引数：PO_ErrMsg - [O]  エラーメッセージ
    '　戻値：0  - 正常終了
    '　　　：0以外  - エラー発生
    '--------------------------------------------------------------------------------
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        ' The default of -255 means any path that does not reach the final assignment, whether an
        ' exception or an early exit, returns failure.
        Dim intRetCode As Integer = -255
        Dim strWK As String = ""

        Try
            Dim strIniPrtNM As String = ""
            Dim strPrinterNM As String = ""

            'iniファイルからプリンタ名を取得する
            If IniFile.Com05_IniGet(AppSession.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, strWK) = 0 And strWK <> "" Then
                strIniPrtNM = Trim(strWK)
            End If

            'プリンタ名をセットする
            '　優先順位
            '　　１．保存されているプリンタ名
            '　　２．デフォルトプリンタ
            Dim printer As String = ""
            Dim isWan As Boolean = False
            Dim wanPrinter As String = PrinterChecker.Com02_CheckWanPrinter(strIniPrtNM, printer, isWan)
            Dim lstPrinter() As String = PrinterService.FK04_GetPrinter(strPrinterNM)
            For i = 0 To lstPrinter.Length - 1
                Me.cboPrinter.AddList(lstPrinter(i), lstPrinter(i))
            Next i
            ' A name obtained from the saved printer takes priority. Otherwise strPrinterNM is
            ' tried, and after that the first listed printer.
            If wanPrinter <> "" Then
                PrinterService.FK04_GetComboSelectIndex(Me.cboPrinter, wanPrinter, True, 0, 1)
            Else
                PrinterService.FK04_GetComboSelectIndex(Me.cboPrinter, strPrinterNM, True, 0, 1)
                ' With an empty printer list, SelectedIndex stays -1.
                If (Me.cboPrinter.SelectedIndex = -1) And (Me.cboPrinter.Items.Count > 0) Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If

            intRetCode = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod.Name

        End Try

        '終了処理
        InitPrinter = intRetCode

    End Function

    '--------------------------------------------------------------------------------
    '　機能：スプレッドのデフォルト設定 (BarcodePrintForm専用)
    '　引数：なし
    '　戻値：0  - 正常終了
    '　　　：0以外  - エラー発生
    '--------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        ' A failed style registration leaves its text in strErrMsg and jumps past the success
        ' code. The Finally block shows that text, and the caller sees -255.
        Dim intRetCode As Integer = -255
        Dim strErrMsg As String = ""

        Try
            'タブ文字の位置(行数の出力等が可能だったが、左上に表示されるため若干使いにくい)
            spdBody.TabStripPlacement = TabStripPlacement.Bottom

            'フォーカスのあるセルの反転表示
            Call SpdComm.SetFocusIndicator(spdBody)

            'スプレッドセルに入力した時の日本語入力モード制御
            Call SpdComm.ChangeInputmap(spdBody)

            'デフォルト設定  列幅調整：可、行幅調整：不可、拡張選択モード、行ヘッダー無し
            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False
            ' Extended select allows several rows to be selected at once, using Shift and Ctrl.
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect
            spdBody_Sheet1.RowHeader.Visible = False


            '文字列スタイル
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            '金額
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            intRetCode = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '終了処理
        SetSpdDefine = intRetCode

    End Function

End Class
