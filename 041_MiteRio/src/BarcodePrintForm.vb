' Drives a barcode label printing screen: the user picks a target (items, customers, suppliers or
' free codes), enters conditions, searches into a spread list, selects rows and prints them
' through a layout file. btnSearch_Click validates with FncErrCheck, fills m_dtMastar through one
' ReadData_* method and lists it with the matching ShowData_* method. SubF10Syori copies the
' selected rows into m_dtPrintOn, and PrintData writes them into label cells page by page.
' SubChangeMode switches panels and function keys between the start, error and list states. Window
' geometry, preview, name printing, margins and the printer are loaded from the per-program ini in
' the constructor and saved back on closing.
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports VBReport8.Shared
Imports VBReport8.CellReport
Imports VBReport8.Document
Imports VBReport8.Viewer
Imports VBReport8.Viewer.Commands
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BarcodePrintForm
    Inherits FRM_COM01_001

    Private components As System.ComponentModel.IContainer
    Friend WithEvents pnlNini_Houhou As System.Windows.Forms.Panel
    Friend WithEvents radNini_Houhou_Sitei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNini_Houhou_File As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtNini_RenbanCdTo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_RenbanCdFr As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_FilePath As MiteRio.Ctl_GcColorText
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btnNini_Sansyo As System.Windows.Forms.Button
    Friend WithEvents radTaisyo_Nini As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pnlNini_Sitei As System.Windows.Forms.Panel
    ''' <summary>
    ''' The six free-code boxes are gathered into m_CdSitei_Nini in the constructor. Validation,
    ''' reading and enabling all reach them through that list rather than through these fields.
    ''' </summary>
    Friend WithEvents txtNini_Cd6 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd5 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd4 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd1 As MiteRio.Ctl_GcColorText
    Friend WithEvents radNini_Renban As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNini_NotRenban As MiteRio.Ctl_ColorRadio

#Region "Declare"
    'テキスト設定用
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These names, with C_STYLENAME_TEXT above, are registered on the spread by SetSpdDefine,
    ''' which stops at the first one that fails. The list methods here apply only C_STYLENAME_TEXT
    ''' to the list cells.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    ''' <summary>
    ''' Layout files for the two label formats. Each is appended directly to FK01.gstrRepDirNm,
    ''' hence the leading backslash. SubF10Syori picks the first when radYousi_Bar is checked and
    ''' the second otherwise, and stores the choice in m_LeyoutFileNm for PrintData.
    ''' </summary>
    Private Const C_REP_FMT_FILENM As String = "\LG81_Barcode.prepd"
    Private Const C_REP_FMT_FILENM2 As String = "\LG81_Barcode2.prepd"

    ''' <summary>
    ''' Last mode passed to SubChangeMode. It is recorded even when the mode falls to the message
    ''' branch there, and is skipped only when an exception is caught.
    ''' </summary>
    Private m_mode As MyMode            'パネルのモード
    ''' <summary>
    ''' Holds the result set of the latest read. The item, customer and supplier reads dispose the
    ''' previous instance before they replace it.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Report writer for one print run. SubF10Syori creates it as a preview or as a direct report,
    ''' and PrintData and ClearLayoutText then fill it.
    ''' </summary>
    Private _reportWriter As Pao.Reports.IReport


    Private m_LeyoutFileNm As String

    ''' <summary>
    ''' Heights of the four condition groups as laid out by the designer, captured in the
    ''' constructor. radTaisyo_Hin_CheckedChanged adds one of them to the fixed strips to size
    ''' Panel1, and a zero in m_pnlHin_Height tells it the capture has not happened yet.
    ''' </summary>
    Private m_pnlHin_Height As Integer          '検索パネル.画面展開時の高さ保持用
    Private m_pnlToksk_Height As Integer       '検索パネル.画面展開時の高さ保持用
    Private m_pnlSirsk_Height As Integer           '検索パネル.画面展開時の高さ保持用
    Private m_pnlNini_Height As Integer          '検索パネル.画面展開時の高さ保持用


#End Region



    ''' <summary>
    ''' Ini key for the last used printer. InitPrinter reads it, and both the constructor and
    ''' WriteIni write the selected printer back under the same key; WriteIni spells the key out
    ''' literally.
    ''' </summary>
    Dim m_iniKeyPrinterNm As String = "ZenkaiPrinterName"
    ''' <summary>
    ''' The six free-code boxes in focus order, filled in the constructor. The Add order decides
    ''' which box gets focus when none is filled, and the order in which codes become rows.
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

        ' An exception or a failing InitPrinter leaves strErrMsg set, and Finally then shows it
        ' and sets the dialog result to Abort; an early Exit Sub still passes through Finally.
        ' SetSpdDefine shows its own message and leaves strErrMsg empty, so that failure exits
        ' without Abort.
        Try
            'タイトル
            Me.Text = Me.lblFrmTitle.Text

            '中央のパネルを消しておく(初期化処理完了後、前面に持ってくる)
            Me.pnl1.Visible = False
            ' The panel stays hidden while the conditions are set up. The Init mode in
            ' SubChangeMode shows it from the Load handler.
            Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            '***** 初期値はCOM06で設定されているので、ここでは保存されているデータで上書きする *****
            Dim strWK As String = ""
            Dim intRet As Integer = -1

            'コントロールの位置・サイズを復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWK) = 0 And strWK <> "" Then
                ' FormClosing stores the state as its integer text, and CStr of the enum gives the
                ' same text here. A maximized window is restored maximized, and a minimized one
                ' keeps the designer size and place. Any other state gets the saved width, height,
                ' top and left, each only when its key reads back non-empty.
                If strWK = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If strWK <> CStr(FormWindowState.Minimized) Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWK) = 0 And strWK <> "" Then
                            Me.Width = CInt(strWK)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWK) = 0 And strWK <> "" Then
                            Me.Height = CInt(strWK)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWK) = 0 And strWK <> "" Then
                            Me.Top = CInt(strWK)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWK) = 0 And strWK <> "" Then
                            Me.Left = CInt(strWK)
                        End If
                    End If
                End If
            End If

            '印刷プレビューするかどうか (Initializeより前にやっておく)
            chkPreview.Checked = True
            ' Preview defaults to on, and only a stored "0" turns it off. A missing key or any
            ' other value keeps preview on.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWK)
            If strWK = "0" Then
                chkPreview.Checked = False
            End If

            '印刷名を印字するかどうか (Initializeより前にやっておく)
            chkPrintMeisyo.Checked = True
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "PrintMeisyo", strWK)
            If strWK = "0" Then
                chkPrintMeisyo.Checked = False
            End If

            '余白(上)
            Me.txtYohaku_Top.Value = 0
            ' The value is reset to 0 before the ini is read, and only a non-empty numeric string
            ' replaces it. PrintData treats 0 as keeping the layout's own margin.
            txtYohaku_Top.SetInputFields(2, 1, "")
            txtYohaku_Top.SetDisplayFields(1, ",")
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Yohaku_Top", strWK)
            If strWK <> "" AndAlso IsNumeric(strWK) Then
                txtYohaku_Top.Value = CDec(strWK)
            End If

            '余白(左)
            Me.txtYohaku_Left.Value = 0
            txtYohaku_Left.SetInputFields(2, 1, "")
            txtYohaku_Left.SetDisplayFields(1, ",")
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Yohaku_Left", strWK)
            If strWK <> "" AndAlso IsNumeric(strWK) Then
                txtYohaku_Left.Value = CDec(strWK)
            End If

            'プリンタコンボ初期表示
            intRet = InitPrinter(strErrMsg)
            If intRet < 0 Then Exit Sub
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, Me.cboPrinter.SelectedItem.Text)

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
            ' The list spread stays hidden until a search fills it. Dock Fill makes it take its
            ' container's free space once shown.
            Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
            intRet = Me.SetSpdDefine()
            If intRet <> 0 Then Exit Sub

            '画面項目の初期化
            Me.txtHinCdFr.Text = ""
            ' Each code box is cleared and its CdCheck is then run, the same call FncErrCheck
            ' makes before it compares codes.
            Call Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = ""
            Call Me.txtHinCdTo.CdCheck()
            Me.txtSirskCd.Text = ""
            Call Me.txtSirskCd.CdCheck()

            '名称
            ProductTypeName1.Text = FK01.gstrHIN_KBN1
            ' The five item class titles come from globals in FK01, so the screen shows whatever
            ' titles the program has loaded there.
            ProductTypeName2.Text = FK01.gstrHIN_KBN2
            ProductTypeName3.Text = FK01.gstrHIN_KBN3
            ProductTypeName4.Text = FK01.gstrHIN_KBN4
            ProductTypeName5.Text = FK01.gstrHIN_KBN5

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
            lblTok_TokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTok_TokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTok_TokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTok_TokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTok_TokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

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
            lblSir_SirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            lblSir_SirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            lblSir_SirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            lblSir_SirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            lblSir_SirskKbnNm5.Text = FK01.gstrSIRSK_KBN5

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
            ' FncErrCheck focuses m_CdSitei_Nini(0) when no code is entered, and ReadData_Nini
            ' walks fixed indexes 0 to 5. The list must therefore hold exactly these six boxes in
            ' this order.
            m_CdSitei_Nini.Add(Me.txtNini_Cd2)
            m_CdSitei_Nini.Add(Me.txtNini_Cd3)
            m_CdSitei_Nini.Add(Me.txtNini_Cd4)
            m_CdSitei_Nini.Add(Me.txtNini_Cd5)
            m_CdSitei_Nini.Add(Me.txtNini_Cd6)
            ' Every box starts empty. radNini_Renban_CheckedChanged also clears and disables them
            ' while the serial range option is chosen.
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
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the error was caught. The other Catch blocks in this form build
            ' their messages the same way.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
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
        ' Returns without a mode change when the active-program record cannot be updated, so pnl1,
        ' hidden by the constructor, stays hidden. Any message that call left is still shown by
        ' Finally, which then applies InitErr.
        Try
            'アクティブPG更新
            intRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            ' Init, applied below, shows pnl1, puts every function key out of use, hides the list
            ' panel and focuses the item target radio.
            If intRet < 0 Then Exit Sub

            '押下されたキーをフォームで取得
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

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
        Call FK01.FK01_WriteOpeLog("終了", "")

        'コントロールの位置・サイズを保存する
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' Size and position are saved whatever the window state. The constructor ignores them when
        ' the stored state is maximized or minimized.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)

        '印刷プレビューするかどうか
        If chkPreview.Checked = True Then
            ' Preview and name printing are stored as "1" or "0", the form the constructor reads
            ' back.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '印刷名を印刷するかどうか
        If chkPrintMeisyo.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PrintMeisyo", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PrintMeisyo", "0")
        End If

        '余白(上)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Yohaku_Top", Me.txtYohaku_Top.Text)

        '余白(左)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Yohaku_Left", Me.txtYohaku_Left.Text)

        '各種設定をsetting.iniに書き込み
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' F1 runs the same search as the search button. Keys are ignored while a custom drop-down on
    ''' the active control is open, and while the form is disabled. btnSearch_Click and SubF10Syori
    ''' disable the form during their work, so F1 cannot start a second search in the middle of a
    ''' run.
    ''' </summary>
    Private Sub FRM_LG81_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '押下されたキーの処理
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1 '(F1)　検索
                e.Handled = True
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

        ' -255 is returned unless the Try block reaches its end. PO_ErrMsg is set only when an
        ' exception is caught.
        Dim intRetCode As Integer = -255
        Dim strWK As String = ""

        Try
            Dim strIniPrtNM As String = ""
            Dim strPrinterNM As String = ""

            'iniファイルからプリンタ名を取得する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, strWK) = 0 And strWK <> "" Then
                strIniPrtNM = Trim(strWK)
            End If

            'プリンタ名をセットする
            '　優先順位
            '　　１．保存されているプリンタ名
            '　　２．デフォルトプリンタ
            Dim printer As String = ""
            Dim isWan As Boolean = False
            ' Com02_CheckWanPrinter receives the stored name, and its result is selected below
            ' when it is non-empty. strPrinterNm, passed to FK04_GetPrinter, is the name the other
            ' branch tries to select, which gives the priority order in the comment above.
            Dim wanPrinter As String = Com02.Com02_CheckWanPrinter(strIniPrtNM, printer, isWan)
            Dim lstPrinter() As String = FK04.FK04_GetPrinter(strPrinterNM)
            For i = 0 To lstPrinter.Length - 1
                Me.cboPrinter.AddList(lstPrinter(i), lstPrinter(i))
            Next i
            If wanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, wanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, strPrinterNM, True, 0, 1)
                ' If no entry matched, the first listed printer is chosen. The combo therefore has
                ' a selection whenever at least one printer exists.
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

        ' Returns 0 only when every named style registers. A style helper that fails leaves its
        ' message in strErrMsg and exits the Try, so Finally shows the message and -255 comes
        ' back.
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
            ' ExtendedSelect lets the user pick several row ranges. SubF10Syori prints the rows of
            ' every range, and spdBody_SelectionChanged counts them.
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



    ''' <summary>
    ''' Search flow: lock the form, validate, read the rows for the chosen target, list them, select
    ''' them all and switch to list mode. Every early Exit Sub still passes through Finally, which
    ''' closes the progress form, unlocks the form and shows any caught error.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""

        Try
            '画面の利用者操作を制限
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' The list panel is hidden before validation. A failed check or a failed read
            ' therefore leaves no earlier list on screen.
            Panel2.Visible = False

            '入力チェック
            Dim intError As Integer = FncErrCheck()
            If intError < 0 Then
                Exit Sub
            End If

            ' F10 is put out of use here. Only SubChangeMode(Hyoji) with at least one spread row
            ' gives it back.
            spdBody.Visible = False

            'ファンクションキー設定
            Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)

            '集計処理中メッセージを表示
            If m_frmSyori Is Nothing Then
                ' Two-stage progress form: the read steps call CountUp(0) and the display steps
                ' call CountUp(1). It is created only when none exists, and it is closed and
                ' cleared both after the listing and in Finally.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' Select Case True runs the first branch whose radio is checked. The form is disabled,
            ' so the same radio picks the matching ShowData method below.
            Select Case True
                Case radTaisyo_Hin.Checked
                    FK01_WriteOpeLog("検索", "対象:商品, 商品コード: " + txtHinCdFr.Text + " ～ " + txtHinCdTo.Text + ", 仕入先コード: " + txtSirskCd.Text + ", 登録日: " + txtTrkYmdFr.Text + " ～ " + txtTrkYmdTo.Text)
                    intError = ReadData_Hin()
                Case radTaisyo_Toksk.Checked
                    FK01_WriteOpeLog("検索", "対象:得意先, 得意先コード: " + txtTok_TokskCdFr.Text + " ～ " + txtTok_TokskCdTo.Text + ", 得意先分類: " + txtTok_TokskBnrCd.Text + ", 登録日: " + txtTok_TrkYmdFr.Text + " ～ " + txtTok_TrkYmdTo.Text)
                    intError = ReadData_Toksk()
                Case radTaisyo_Sirsk.Checked
                    FK01_WriteOpeLog("検索", "対象:仕入先, 仕入先コード: " + txtSir_SirskCdFr.Text + " ～ " + txtSir_SirskCdTo.Text + ", 仕入先分類: " + txtSir_SirskBnrCd.Text + ", 登録日: " + txtSir_TrkYmdFr.Text + " ～ " + txtSir_TrkYmdTo.Text)
                    intError = ReadData_Sirsk()
                Case radTaisyo_Nini.Checked
                    If radNini_Houhou_File.Checked Then
                        FK01_WriteOpeLog("検索", "対象:任意, 方法:ファイルから読み込み")
                    Else
                        FK01_WriteOpeLog("検索", "対象:任意, 方法:指定, コード指定: " + If(radNini_Renban.Checked, "連番," + txtNini_RenbanCdFr.Text + " ～ " + txtNini_RenbanCdTo.Text, "指定文字"))
                    End If
                    intError = ReadData_Nini()
            End Select

            If intError < 0 Then
                Exit Sub
            End If

            ' Each reader already returns -255 on zero rows, so this test is a second guard.
            ' SetBarValue resizes the bar to the row count for the display stage.
            If m_dtMastar.Rows.Count <> 0 Then

                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.SetBarValue(m_dtMastar.Rows.Count, 0, 0)
                End If

                Select Case True
                    Case radTaisyo_Hin.Checked
                        intError = ShowData_Hin()
                    Case radTaisyo_Toksk.Checked
                        intError = ShowData_Toksk()
                    Case radTaisyo_Sirsk.Checked
                        intError = ShowData_Sirsk()
                    Case radTaisyo_Nini.Checked
                        intError = ShowData_Nini()
                End Select

                If intError < 0 Then
                    Exit Sub
                End If

                spdBody.Visible = True

                ' Making (0,1) active and scrolling it to the top-left returns the sheet to its
                ' origin. Making (0,0) active with the nearest scroll then leaves the cursor on
                ' the first cell, so each new search starts at the first row and column.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            If m_frmSyori IsNot Nothing Then
                FK01_FncToTopGamen(Me.Handle, strErrMsg)

                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Every listed row starts selected, and the call also refreshes the selected-row count
            ' label.
            Call btnAllChoose_Click(Nothing, Nothing)

            '画面の利用者操作を制限を解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '画面モードを表示にセット
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            '集計中メッセージを非表示
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            '画面の利用者操作を制限を解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub


    '機能　：エラーチェック処理
    Private Function FncErrCheck() As Integer

        ' Returns -255 until every check for the checked target passes. Each failed check focuses
        ' the box at fault, shows its own warning and exits. Only unexpected exceptions go through
        ' strErrMsg.
        Dim strErrMsg As String = ""
        FncErrCheck = -255

        Try
            Select Case True
                Case radTaisyo_Hin.Checked
                    'コード入力項目フォーカス解除
                    txtHinCdFr.CdCheck()
                    txtHinCdTo.CdCheck()
                    txtSirskCd.CdCheck()
                    txtHinBnrCd1.CdCheck()
                    txtHinBnrCd2.CdCheck()
                    txtHinBnrCd3.CdCheck()

                    'エラーチェック実行
                    With Me
                        'コードFromToのエラーチェック
                        If Trim(.txtHinCdFr.Text) <> "" And Trim(.txtHinCdTo.Text) <> "" Then
                            ' Codes and dates are compared as text, not as numbers. With From 9
                            ' and To 10, "9" sorts after "10", so that range is refused.
                            If .txtHinCdFr.Text > .txtHinCdTo.Text Then
                                Me.ActiveControl = .txtHinCdTo

                                MessageBox.Show("商品ｺｰﾄﾞの範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                        '登録日
                        If Trim(.txtTrkYmdFr.Text) <> "" And Trim(.txtTrkYmdTo.Text) <> "" Then
                            If .txtTrkYmdFr.Text > .txtTrkYmdTo.Text Then
                                Me.ActiveControl = .txtTrkYmdTo

                                MessageBox.Show("登録日の範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    End With


                Case radTaisyo_Toksk.Checked
                    'コード入力項目フォーカス解除
                    txtTok_TokskCdFr.CdCheck()
                    txtTok_TokskCdTo.CdCheck()
                    txtTok_TokskBnrCd.CdCheck()

                    'エラーチェック実行
                    With Me
                        'コードFromToのエラーチェック
                        If Trim(.txtTok_TokskCdFr.Text) <> "" And Trim(.txtTok_TokskCdTo.Text) <> "" Then
                            If .txtTok_TokskCdFr.Text > .txtTok_TokskCdTo.Text Then
                                Me.ActiveControl = .txtTok_TokskCdTo

                                MessageBox.Show("得意先ｺｰﾄﾞの範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                        '登録日
                        If Trim(.txtTok_TrkYmdFr.Text) <> "" And Trim(.txtTok_TrkYmdTo.Text) <> "" Then
                            If .txtTok_TrkYmdFr.Text > .txtTok_TrkYmdTo.Text Then
                                Me.ActiveControl = .txtTok_TrkYmdTo

                                MessageBox.Show("登録日の範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    End With


                Case radTaisyo_Sirsk.Checked
                    'コード入力項目フォーカス解除
                    txtSir_SirskCdFr.CdCheck()
                    txtSir_SirskCdTo.CdCheck()
                    txtSir_SirskBnrCd.CdCheck()

                    'エラーチェック実行
                    With Me
                        'コードFromToのエラーチェック
                        If Trim(.txtSir_SirskCdFr.Text) <> "" And Trim(.txtSir_SirskCdTo.Text) <> "" Then
                            If .txtSir_SirskCdFr.Text > .txtSir_SirskCdTo.Text Then
                                Me.ActiveControl = .txtSir_SirskCdTo

                                MessageBox.Show("仕入先ｺｰﾄﾞの範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                        '登録日
                        If Trim(.txtSir_TrkYmdFr.Text) <> "" And Trim(.txtSir_TrkYmdTo.Text) <> "" Then
                            If .txtSir_TrkYmdFr.Text > .txtSir_TrkYmdTo.Text Then
                                Me.ActiveControl = .txtSir_TrkYmdTo

                                MessageBox.Show("登録日の範囲指定が不正です", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    End With


                Case radTaisyo_Nini.Checked
                    If radNini_Houhou_Sitei.Checked Then
                        If radNini_Renban.Checked Then
                            ' Serial range checks, in order: both ends are present, both have the
                            ' same length, From ends in a digit, the trailing digit run of To
                            ' starts where From's does, and the part before the digits is the
                            ' same.
                            Dim strCdFr As String = txtNini_RenbanCdFr.Text.Trim
                            Dim strCdTo As String = txtNini_RenbanCdTo.Text.Trim


                            Dim intRenCdNoStr As Integer = 0
                            Dim intRenCdNoLen As Integer = 0
                            '連番コード部分開始位置を算出
                            If txtNini_RenbanCdFr.Text.Trim = "" Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("出力ｺｰﾄﾞFromを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                            If txtNini_RenbanCdTo.Text.Trim = "" Then
                                Me.ActiveControl = txtNini_RenbanCdTo

                                MessageBox.Show("出力ｺｰﾄﾞToを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If


                            If strCdFr.Length <> strCdTo.Length Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("連番を出力する場合はｺｰﾄﾞのFromとToの数字部分の桁数を合わせてください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If

                            ' Substring cannot go out of range here, because the blank checks
                            ' above leave at least one character.
                            If Not IsNumeric(strCdFr.Substring(strCdFr.Length - 1, 1)) Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("連番を出力する場合はｺｰﾄﾞの最後には数字を指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If


                            ' Walks back from the last character while digits continue, so
                            ' intRenCdNoStr ends as the index where the trailing digit run starts.
                            ' For From AB0098 the walk passes 8, 9, 0 and 0, then stops at B,
                            ' giving start 2 and length 4. An all-digit From gives start 0.
                            For intIndex As Integer = strCdFr.Length - 1 To 0 Step -1
                                If Not IsNumeric(strCdFr.Substring(intIndex, 1)) Then
                                    Exit For
                                End If
                                intRenCdNoStr = intIndex
                                intRenCdNoLen = strCdFr.Length - intRenCdNoStr
                            Next

                            ' In To, the first non-digit met from the right must sit just before
                            ' intRenCdNoStr. With From AB12 (start 2) and To A312, that non-digit
                            ' is A at index 0; 0 + 1 is not 2, so the range is refused. An
                            ' all-digit To passes this loop and is left to the prefix check.
                            For intIndex As Integer = strCdTo.Length - 1 To 0 Step -1
                                If Not IsNumeric(strCdTo.Substring(intIndex, 1)) Then
                                    If intIndex + 1 = intRenCdNoStr Then
                                        Exit For
                                    End If

                                    Me.ActiveControl = txtNini_RenbanCdFr

                                    MessageBox.Show("ｺｰﾄﾞFromとToの数字部分の桁数が異なるため、連番を作成できません", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    Exit Function
                                End If
                            Next


                            ' With equal lengths and matching digit starts, equal prefixes prove
                            ' that only the number differs, for example AB in both AB0098 and
                            ' AB0105.
                            If strCdFr.Substring(0, intRenCdNoStr) <> strCdTo.Substring(0, intRenCdNoStr) Then
                                Me.ActiveControl = txtNini_RenbanCdFr

                                MessageBox.Show("連番を出力する場合はｺｰﾄﾞFromとToの数字より前の部分は同じ値を指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        Else

                            ' At least one of the six boxes must hold a non-blank code. Blank
                            ' boxes between filled ones are allowed, and ReadData_Nini skips them.
                            Dim IsInput As Boolean = False
                            '指定コード入力チェック
                            For i As Integer = 0 To m_CdSitei_Nini.Count - 1
                                If m_CdSitei_Nini(i).Text.Trim <> "" Then
                                    IsInput = True
                                End If
                            Next

                            If Not IsInput Then
                                Me.ActiveControl = m_CdSitei_Nini(0)

                                MessageBox.Show("出力するコードを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                Exit Function
                            End If
                        End If

                    Else
                        ' Only a blank path is refused here. A path that cannot be read throws in
                        ' ReadData_Nini and is reported there.
                        If txtNini_FilePath.Text.Trim = "" Then
                            Me.ActiveControl = txtNini_FilePath

                            MessageBox.Show("読み込むファイルのパスを指定してください", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            Exit Function
                        End If
                    End If
            End Select

            FncErrCheck = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '機能　：データ取得処理
    Private Function ReadData_Hin() As Integer

        ' Copies the item conditions into m_JokenHin, replaces m_ds with a new DataSet and calls
        ' GetData_Hin; the row check then reads m_dtMastar. Returns 0 only with at least one row.
        ' A failed read, a cancel on the progress form or zero rows returns -255, and Finally
        ' shows the message.
        Dim strErrMsg As String = ""

        ReadData_Hin = -255

        Try
            With m_JokenHin

                ' Every text condition is trimmed, so an entry of only spaces reaches the query as
                ' an empty string.
                .HinCdFr = txtHinCdFr.Text.Trim
                .HinCdTo = txtHinCdTo.Text.Trim
                .HinNm_Like = txHinNm_Like.Text.Trim
                .SirskCd = txtSirskCd.Text.Trim
                .HinBnrCd1 = txtHinBnrCd1.Text.Trim
                .HinBnrCd2 = txtHinBnrCd2.Text.Trim
                .HinBnrCd3 = txtHinBnrCd3.Text.Trim
                .HinKbn1 = txtHinKbn1.Text.Trim
                .HinKbn2 = txtHinKbn2.Text.Trim
                .HinKbn3 = txtHinKbn3.Text.Trim
                .HinKbn4 = txtHinKbn4.Text.Trim
                .HinKbn5 = txtHinKbn5.Text.Trim
                .TrkYmdFr = txtTrkYmdFr.Text.Trim
                .TrkYmdTo = txtTrkYmdTo.Text.Trim
                .ZaikoYou = chkZaikoYou.Checked
                .SiyoOn = chkSiyoOn.Checked
            End With


            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Hin(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            If m_frmSyori IsNot Nothing Then
                '一覧表示データ集計数インクリメント
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress form handle a click on its cancel button while the
                ' work runs on the UI thread.
                Application.DoEvents()

                '集計処理中に中止が押されたとき処理を抜ける
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                ' Focus goes back to the target radio, so after an empty result the user can
                ' change the target or the conditions.
                Me.ActiveControl = radTaisyo_Hin
                Exit Function
            End If


            ReadData_Hin = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
    '機能　：データ取得処理
    Private Function ReadData_Toksk() As Integer

        ' Same steps as ReadData_Hin, using the customer conditions, m_JokenToksk and
        ' GetData_Toksk.
        Dim strErrMsg As String = ""

        ReadData_Toksk = -255

        Try
            With m_JokenToksk

                .TokskCdFr = txtTok_TokskCdFr.Text.Trim
                .TokskCdTo = txtTok_TokskCdTo.Text.Trim
                .TokskNm_Like = txtTok_TokskNmLike.Text.Trim
                .TokskBnrCd = txtTok_TokskBnrCd.Text.Trim
                .TokskKbn1 = txtTok_TokskKbn1.Text.Trim
                .TokskKbn2 = txtTok_TokskKbn2.Text.Trim
                .TokskKbn3 = txtTok_TokskKbn3.Text.Trim
                .TokskKbn4 = txtTok_TokskKbn4.Text.Trim
                .TokskKbn5 = txtTok_TokskKbn5.Text.Trim
                .TrkYmdFr = txtTok_TrkYmdFr.Text.Trim
                .TrkYmdTo = txtTok_TrkYmdTo.Text.Trim
                .SiyoOn = chkTok_SiyoOn.Checked
            End With


            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Toksk(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            If m_frmSyori IsNot Nothing Then
                '一覧表示データ集計数インクリメント
                m_frmSyori.CountUp(0)
                Application.DoEvents()

                '集計処理中に中止が押されたとき処理を抜ける
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Toksk
                Exit Function
            End If


            ReadData_Toksk = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
    '機能　：データ取得処理
    Private Function ReadData_Sirsk() As Integer

        ' Same steps as ReadData_Hin, using the supplier conditions, m_JokenSirsk and
        ' GetData_Sirsk.
        Dim strErrMsg As String = ""

        ReadData_Sirsk = -255

        Try
            With m_JokenSirsk

                .SirskCdFr = txtSir_SirskCdFr.Text.Trim
                .SirskCdTo = txtSir_SirskCdTo.Text.Trim
                .SirskNm_Like = txtSir_SirskNmLike.Text.Trim
                .SirskBnrCd = txtSir_SirskBnrCd.Text.Trim
                .SirskKbn1 = txtSir_SirskKbn1.Text.Trim
                .SirskKbn2 = txtSir_SirskKbn2.Text.Trim
                .SirskKbn3 = txtSir_SirskKbn3.Text.Trim
                .SirskKbn4 = txtSir_SirskKbn4.Text.Trim
                .SirskKbn5 = txtSir_SirskKbn5.Text.Trim
                .TrkYmdFr = txtSir_TrkYmdFr.Text.Trim
                .TrkYmdTo = txtSir_TrkYmdTo.Text.Trim
                .SiyoOn = chkTok_SiyoOn.Checked
            End With


            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Sirsk(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            If m_frmSyori IsNot Nothing Then
                '一覧表示データ集計数インクリメント
                m_frmSyori.CountUp(0)
                Application.DoEvents()

                '集計処理中に中止が押されたとき処理を抜ける
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Sirsk
                Exit Function
            End If


            ReadData_Sirsk = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '機能　：データ取得処理
    Private Function ReadData_Nini() As Integer

        ' Builds the free-code list without a query. A one-column table is filled from the serial
        ' range, the six boxes or a text file, then added to a new m_ds. Its table name is none of
        ' Hin, Toksk or Sirsk, so PrintData prints only the CD column for these rows.
        Dim strErrMsg As String = ""

        ReadData_Nini = -255

        Try
            m_ds = New DataSet
            m_dtMastar = New DataTable
            ' A single string column named CD. ShowData_Nini and PrintData read rows by that name.
            m_dtMastar.Columns.Add("CD", Type.GetType("System.String"))

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            Select Case True
                Case radNini_Houhou_Sitei.Checked
                    Dim strCdFr As String = txtNini_RenbanCdFr.Text.Trim
                    Dim strCdTo As String = txtNini_RenbanCdTo.Text.Trim
                    Dim intRenCdNoStr As Integer = 0
                    Dim intRenCdNoLen As Integer = 0

                    ' FncErrCheck has already accepted this range, so the same backward walk here
                    ' finds the prefix and digit run that the check accepted.
                    If radNini_Renban.Checked Then
                        '連番コード部分開始位置を算出
                        For intIndex As Integer = strCdFr.Length - 1 To 0 Step -1
                            If Not IsNumeric(strCdFr.Substring(intIndex, 1)) Then
                                Exit For
                            End If
                            intRenCdNoStr = intIndex
                            intRenCdNoLen = strCdFr.Length - intRenCdNoStr
                        Next


                        Dim strBigenCd As String = strCdFr.Substring(0, intRenCdNoStr)
                        ' For AB0098 to AB0105 the prefix is AB, the numbers are 98 and 105 and
                        ' the width is 4, so the loop adds AB0098 through AB0105, eight rows; "D4"
                        ' pads each number back to four digits. A From number above the To number
                        ' adds no rows, and the zero-row check below reports that.
                        Dim intFrNo As Integer = CInt(strCdFr.Substring(intRenCdNoStr, intRenCdNoLen))
                        Dim intToNo As Integer = CInt(strCdTo.Substring(intRenCdNoStr, intRenCdNoLen))
                        Dim intCdLen As Integer = strCdFr.Length - intRenCdNoStr

                        For intCdNo As Integer = intFrNo To intToNo
                            m_dtMastar.Rows.Add(strBigenCd & intCdNo.ToString("D" & intCdLen))
                        Next
                    Else
                        ' Indexes 0 to 5 match the six boxes in m_CdSitei_Nini. Blank boxes are
                        ' skipped, and filled ones keep their box order. The untrimmed text is
                        ' stored; display and printing trim it.
                        For i As Integer = 0 To 5
                            If m_CdSitei_Nini(i).Text.Trim <> "" Then
                                m_dtMastar.Rows.Add(m_CdSitei_Nini(i).Text)
                            End If
                        Next
                    End If

                Case radNini_Houhou_File.Checked
                    ' Code page 932 is the Japanese Shift_JIS encoding. Each line is trimmed and
                    ' stripped of double quotes, so "A001" in quotes becomes A001.
                    Dim strLine() As String = System.IO.File.ReadAllLines(txtNini_FilePath.Text.Trim, System.Text.Encoding.GetEncoding(932))

                    For i As Integer = 0 To strLine.Length - 1
                        strLine(i) = strLine(i).Trim
                        strLine(i) = strLine(i).Replace("""", "")

                        ' A line longer than 14 characters after cleaning stops the whole read
                        ' with -255, even though earlier lines were already added. A blank line is
                        ' kept as an empty code.
                        If strLine(i).Length > 14 Then
                            strErrMsg = "ｺｰﾄﾞは14桁以内で指定してください"
                            Exit Function
                        End If
                        m_dtMastar.Rows.Add(strLine(i))
                    Next

            End Select

            ' The table is attached to m_ds before the count check, so it is attached even when
            ' the read ends with zero rows.
            m_ds.Tables.Add(m_dtMastar)

            '該当件数チェック
            If m_dtMastar.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = radTaisyo_Nini
                Exit Function
            End If


            ReadData_Nini = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & objStack.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function




#Region "定数"

#End Region

#Region "変数"


#End Region

#Region "一覧表示"

    ''' <summary>一覧表示（商品）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Hin() As Integer

        ' Fills the spread from m_dtMastar row by row, so spread row i always holds table row i.
        ' SubF10Syori relies on this when it maps selected rows back to the table. Returns 0 and
        ' switches to list mode when done, and -255 on error or cancel.
        Dim strErrMsg As String = ""


        ShowData_Hin = -255

        Try

            ' The style range covers the whole sheet. The readers guarantee at least one row
            ' before this runs.
            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "商品ｺｰﾄﾞ" : .Columns(0).Width = 120
                .Columns(1).Label = "品名" : .Columns(1).Width = 280
                ' The third column title comes from FK01.gstrKIKAKU_TITLE rather than from a fixed
                ' label.
                .Columns(2).Label = FK01.gstrKIKAKU_TITLE : .Columns(2).Width = 280
                .Columns(3).Label = "初回登録日時" : .Columns(3).Width = 150

                ' Columns 1 to the last are shown again, because the free-code list hides them.
                .Columns(1, .ColumnCount - 1).Visible = True

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    ' enmCol_Hin values double as column indexes: code 0, names 1 and 2, date 3.
                    .Cells(i, enmCol_Hin.HinCd).Text = dr("HIN_CD").ToString().Trim()
                    .Cells(i, enmCol_Hin.HinNm).Text = dr("HIN_NM").ToString().Trim()
                    .Cells(i, enmCol_Hin.HinNm2).Text = dr("HIN_NM2").ToString().Trim()
                    ' InvariantInfo keeps the / and : separators literal whatever the regional
                    ' settings are.
                    .Cells(i, enmCol_Hin.TrkYmd).Text = CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    If m_frmSyori IsNot Nothing Then
                        ' CountUp(1) advances the display stage once per row, and the cancel test
                        ' follows each row. A cancel keeps the rows filled so far and returns
                        ' -255.
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Hin = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>一覧表示（得意先）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Toksk() As Integer

        ' Same fill as ShowData_Hin for customers: code, two names and first registration time
        ' from TOKSK_CD, TOKSK_NM1, TOKSK_NM2 and TRK_YMD.
        Dim strErrMsg As String = ""


        ShowData_Toksk = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "得意先ｺｰﾄﾞ" : .Columns(0).Width = 120
                .Columns(1).Label = "得意先名１" : .Columns(1).Width = 280
                .Columns(2).Label = "得意先名２" : .Columns(2).Width = 280
                .Columns(3).Label = "初回登録日時" : .Columns(3).Width = 150

                .Columns(1, .ColumnCount - 1).Visible = True

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, enmCol_Toksk.TokskCd).Text = dr("TOKSK_CD").ToString().Trim()
                    .Cells(i, enmCol_Toksk.TokskNm).Text = dr("TOKSK_NM1").ToString().Trim()
                    .Cells(i, enmCol_Toksk.TokskNm2).Text = dr("TOKSK_NM2").ToString().Trim()
                    .Cells(i, enmCol_Toksk.TrkYmd).Text = CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Toksk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>一覧表示（仕入先）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Sirsk() As Integer

        ' Same fill as ShowData_Hin for suppliers: code, two names and first registration time
        ' from SIRSK_CD, SIRSK_NM1, SIRSK_NM2 and TRK_YMD.
        Dim strErrMsg As String = ""


        ShowData_Sirsk = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "仕入先ｺｰﾄﾞ" : .Columns(0).Width = 120
                .Columns(1).Label = "仕入先名１" : .Columns(1).Width = 280
                .Columns(2).Label = "仕入先名２" : .Columns(2).Width = 280
                .Columns(3).Label = "初回登録日時" : .Columns(3).Width = 150

                .Columns(1, .ColumnCount - 1).Visible = True

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, enmCol_Sirsk.SirskCd).Text = dr("SIRSK_CD").ToString().Trim()
                    .Cells(i, enmCol_Sirsk.SirskNm).Text = dr("SIRSK_NM1").ToString().Trim()
                    .Cells(i, enmCol_Sirsk.SirskNm2).Text = dr("SIRSK_NM2").ToString().Trim()
                    .Cells(i, enmCol_Sirsk.TrkYmd).Text = CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Sirsk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>一覧表示（任意）</summary>
    ''' <returns>0:成功、0以外：失敗</returns>
    Private Function ShowData_Nini() As Integer

        ' Lists only the CD column. The other columns are hidden because free codes have no names
        ' or dates.
        Dim strErrMsg As String = ""


        ShowData_Nini = -255

        Try

            With spdBody_Sheet1

                'データセット数分のスプレッドのシートが必要
                .RowCount = m_dtMastar.Rows.Count

                '表示テキストスタイル
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Columns(0).Label = "ｺｰﾄﾞ" : .Columns(0).Width = 120

                ' The item, customer and supplier lists show these columns again when they are
                ' filled.
                .Columns(1, .ColumnCount - 1).Visible = False

                For i As Integer = 0 To m_dtMastar.Rows.Count - 1

                    Dim dr As DataRow = m_dtMastar.Rows(i)

                    .Cells(i, enmCol_Nini.Cd).Text = dr("CD").ToString().Trim()

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Nini = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

    '------------------------------------------------------------------------------------------
    'モード制御
    '------------------------------------------------------------------------------------------

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Applies one screen state and records it in m_mode. InitErr hides the condition panel,
        ' Init shows it with the list hidden, and Hyoji shows the list. F5 to F9 and F11 are out
        ' of use in every state, and F10 is usable only in Hyoji with at least one spread row. An
        ' unknown mode shows a message naming its value.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr : 'パラメータエラー

                    '検索パネル
                    pnl1.Visible = False

                    '操作ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init : '初期状態

                    '検索パネル
                    pnl1.Visible = True

                    '操作ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '一覧パネル
                    Panel2.Visible = False
                    Me.ActiveControl = radTaisyo_Hin

                Case MyMode.Hyoji : '一覧表示

                    '一覧パネル
                    Panel2.Visible = True

                    '操作ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' A row count above zero is what makes printing available; an empty sheet
                    ' keeps F10 off.
                    If spdBody_Sheet1.RowCount > 0 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else '例外

                    strErrMsg = "入力パラメータが不正です。" + vbCrLf + _
                                    "PI_Mode = " + CStr(PI_Mode) + "  " + _
                                    "SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F5, F6, F8, F9 and F11 have empty handlers, and SubChangeMode keeps those keys out of use in
    ''' every mode.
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
        '------------------------------------------------------------------------------------------
        '【E】印刷画面のF10(印 刷)
        '------------------------------------------------------------------------------------------

        Dim strErrMsg As String = ""      'エラーメッセージ
        Dim strPrinterNm As String = ""


        Try

            'チェック処理

            Dim jc1 As FarPoint.Win.Spread.Model.CellRange() = spdBody_Sheet1.GetSelections()

            ' GetSelections returns the ranges chosen in ExtendedSelect mode. With no range,
            ' printing stops with a message before any report object is made.
            If jc1.Length = 0 Then
                strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If



            'レポート呼び出し
            If chkPreview.Checked = True Then
                ' Preview opens a preview writer. Otherwise a direct report is made with its print
                ' dialog turned off, so output goes straight to the printer named below.
                _reportWriter = Pao.Reports.ReportCreator.GetPreview()
            Else
                _reportWriter = Pao.Reports.ReportCreator.GetReport()
                '印刷ダイアログを表示しない旨を伝える
                _reportWriter.DisplayDialog = False
            End If


            'レポートフォーマットはラジオ選択で分ける
            Select Case True
                ' The bar layout is used when radYousi_Bar is checked, and the second layout for
                ' any other choice. PrintData and ClearLayoutText branch on the same radio, so the
                ' layout and the cell names written to it agree.
                Case radYousi_Bar.Checked : m_LeyoutFileNm = C_REP_FMT_FILENM
                Case Else : m_LeyoutFileNm = C_REP_FMT_FILENM2
            End Select


            'レポートデザインファイル存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrRepDirNm & m_LeyoutFileNm, False) <> 0 Then   'パラメータチェック
                ' The design file is checked before the printer is switched, so a missing file
                ' leaves the default printer as it was.
                strErrMsg = "デザインファイルがありません" & vbCrLf & _
                "(" & FK01.gstrRepDirNm & m_LeyoutFileNm & ")"
                Exit Sub
            End If


            'プリンタ図定
            strPrinterNm = cboPrinter.SelectedItem.Text
            ' The system default printer is switched to the chosen one for the run. Finally sets
            ' it back to FK01.gstrDefaultPrinterNm whether printing succeeds or not.
            FK01.FK01_SetDefaultPrinter(strPrinterNm)

            '選択行を印刷用データ格納テーブルに格納
            m_dtPrintOn = m_dtMastar.Clone()

            ' Clone copies only the schema, and every row of each selected range is then imported.
            ' A range's Row is its first spread row, and spread row i holds table row i, so the
            ' same index reads m_dtMastar. Rows covered by two overlapping ranges are imported
            ' once per range.
            For i As Integer = 0 To jc1.Length - 1
                For j As Integer = 0 To jc1(i).RowCount - 1
                    Dim Index As Integer = jc1(i).Row + j
                    m_dtPrintOn.ImportRow(m_dtMastar.Rows(Index))
                Next j
            Next i


            'マウスポインタを砂時計にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            '出力処理
            If radTaisyo_Hin.Checked = True Then
                ' At print time the operation log records the target and conditions again, under
                ' the same label the search uses.
                FK01.FK01_WriteOpeLog("検索", "対象:商品, " & _
                "商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text & ", " & _
                "仕入先コード: " & txtSirskCd.Text & ", " & _
                "登録日: " & txtTrkYmdFr.Text & " ～ " & txtTrkYmdTo.Text)

            ElseIf radTaisyo_Toksk.Checked = True Then
                FK01.FK01_WriteOpeLog("検索", "対象:得意先, " & _
                "得意先コード: " & txtTok_TokskCdFr.Text & " ～ " & txtTok_TokskCdTo.Text & ", " & _
                "得意先分類: " & txtTok_TokskBnrCd.Text & ", " & _
                "登録日: " & txtTok_TrkYmdFr.Text & " ～ " & txtTok_TrkYmdTo.Text)

            ElseIf radTaisyo_Sirsk.Checked = True Then
                FK01.FK01_WriteOpeLog("検索", "対象:仕入先, " & _
                "仕入先コード: " & txtSir_SirskCdFr.Text & " ～ " & txtSir_SirskCdTo.Text & ", " & _
                "仕入先分類: " & txtSir_SirskBnrCd.Text & ", " & _
                "登録日: " & txtSir_TrkYmdFr.Text & " ～ " & txtSir_TrkYmdTo.Text)

            ElseIf radTaisyo_Nini.Checked = True Then
                If radNini_Houhou_File.Checked = True Then
                    FK01.FK01_WriteOpeLog("検索", "対象:任意, 方法:ファイルから読み込み")
                Else
                    FK01.FK01_WriteOpeLog("検索", "対象:任意, 方法:指定, " & "コード指定: " & _
                                     If(radNini_Renban.Checked = True _
                                             , "連番," & txtNini_RenbanCdFr.Text & " ～ " & txtNini_RenbanCdTo.Text _
                                             , "指定文字"))
                End If
            End If

            '帳票出力処理
            If PrintData(strErrMsg) < 0 Then
                ' On failure or cancel, PrintData's message is shown in Finally and nothing is
                ' output.
                Exit Sub
            End If


            ' A fresh PageSettings carries the chosen printer name into Output.
            Dim pageSettings As New System.Drawing.Printing.PageSettings()
            pageSettings.PrinterSettings.PrinterName = strPrinterNm
            _reportWriter.Output(pageSettings.PrinterSettings)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally

            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                ' PrintData normally closes its own progress form. This closes it when PrintData
                ' left early through a cancel or an error.
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '結果表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub



    'フォーム固有列挙
    Private Enum enmCol_Hin
        ''' <summary>
        ''' ListEnd in each list enum equals its column count: 4 for items, customers and suppliers,
        ''' and 1 for free codes. The select-all and clear buttons use it as the column span.
        ''' </summary>
        HinCd
        HinNm
        HinNm2
        TrkYmd
        ListEnd
    End Enum
    Private Enum enmCol_Toksk
        TokskCd
        TokskNm
        TokskNm2
        TrkYmd
        ListEnd
    End Enum
    Private Enum enmCol_Sirsk
        SirskCd
        SirskNm
        SirskNm2
        TrkYmd
        ListEnd
    End Enum
    Private Enum enmCol_Nini
        Cd
        ListEnd
    End Enum

    Private Enum enmPrintColSu
        ''' <summary>
        ''' Label grid per page: the bar layout has 4 columns of 11, or 44 labels a page, and the
        ''' other layout 3 columns of 7, or 21. The same values fill the start column and start row
        ''' combos.
        ''' </summary>
        bar = 4
        qr = 3
        ListEnd = 4
    End Enum
    Private Enum enmPrintRowSu
        bar = 11
        qr = 7
        ListEnd = 8
    End Enum

    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is 0, and Init and Hyoji follow as 1 and 2.
        ''' </summary>
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Writes m_dtPrintOn into the loaded layout as a grid of labels. Each label goes to a
    ''' per-column cell name (Barcode1 to Barcode4 with nm1-n and nm2-n, plus cd-n on the second
    ''' layout) at a row number within that column. Returns 0 after the last PageEnd, or -255 with
    ''' PO_ErrMsg set. _reportWriter and m_LeyoutFileNm must be set first, as SubF10Syori does.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim bln_Y_Rireki As Boolean = True

        PrintData = -255

        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------------------
            '   Uniform Report オブジェクト初期化
            '-------------------------------------------------------------------------------
            MDL_LG81_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' A new single-stage progress form is sized to the rows to print. It is closed here on
            ' success and by SubF10Syori's Finally otherwise.
            MDL_LG81_Main.m_frmSyori.SetBarValue(MDL_LG81_Main.m_dtPrintOn.Rows.Count)
            _reportWriter.LoadDefFile(gstrRepDirNm & m_LeyoutFileNm)

            '余白指定
            With _reportWriter
                ' A margin of 0 leaves the layout file's own margin in place.
                If txtYohaku_Top.Value <> 0 Then .MarginTop = txtYohaku_Top.Value
                If txtYohaku_Left.Value <> 0 Then .MarginLeft = txtYohaku_Left.Value
                .PageStart()
                ' ClearLayoutText blanks the label cells after each PageStart, here and at every
                ' page break.
                ClearLayoutText()

                Dim int1ページ行数 As Integer
                Dim int1ページ列数 As Integer
                ' bln_Y_Rireki is always True here, so this picks the bar sizes exactly when
                ' radYousi_Bar is checked. The same test chooses the write branch below.
                If bln_Y_Rireki = radYousi_Bar.Checked Then
                    '縦履歴
                    int1ページ行数 = enmPrintRowSu.bar
                    int1ページ列数 = enmPrintColSu.bar
                Else
                    '横履歴
                    int1ページ行数 = enmPrintRowSu.qr
                    int1ページ列数 = enmPrintColSu.qr
                End If

                Dim dtRow As DataRow
                ' Start position: the combos' zero-based indexes skip whole columns, then rows. On
                ' the bar layout, choosing the second column and third row gives 1×11 + 2 = 13.
                ' After the increment below, the first label lands in slot 14, which is column 2,
                ' row 3.
                Dim iPrintRow As Integer = 0
                'タイトル行指定
                iPrintRow = iPrintRow + (cboCol.SelectedIndex * int1ページ行数)
                iPrintRow = iPrintRow + (cboRow.SelectedIndex + 0)
                For rowno As Integer = 0 To MDL_LG81_Main.m_dtPrintOn.Rows.Count - 1
                    dtRow = MDL_LG81_Main.m_dtPrintOn.Rows(rowno)
                    ' The slot is incremented before use, so slots run from 1 through the page,
                    ' column by column.
                    iPrintRow = iPrintRow + 1

                    ' Past the last slot (44 or 21) the page is closed, a new one is opened and
                    ' cleared, and the slot wraps, so 45 becomes 1.
                    If iPrintRow > (int1ページ行数 * int1ページ列数) Then
                        '１ページの最大行数を超えたとき
                        .PageEnd()
                        .PageStart()
                        ClearLayoutText()
                        iPrintRow = iPrintRow - (int1ページ行数 * int1ページ列数)
                    End If

                    Dim strKeyCd As String
                    Dim strNm1 As String
                    Dim strNm2 As String
                    ' Column names follow m_dtMastar's table name. Hin, Toksk and Sirsk tables
                    ' supply a code and two names. Any other table, such as the free-code list,
                    ' supplies only CD and leaves the name cells unwritten.
                    If MDL_LG81_Main.m_dtMastar.TableName = "Hin" Then
                        strKeyCd = "HIN_CD"      'クエリー名から列名
                        strNm1 = "HIN_NM"      'クエリー名から列名
                        strNm2 = "HIN_NM2"      'クエリー名から列名
                    ElseIf MDL_LG81_Main.m_dtMastar.TableName = "Toksk" Then
                        strKeyCd = "TOKSK_CD"      'クエリー名から列名
                        strNm1 = "TOKSK_NM1"      'クエリー名から列名
                        strNm2 = "TOKSK_NM2"      'クエリー名から列名
                    ElseIf MDL_LG81_Main.m_dtMastar.TableName = "Sirsk" Then
                        strKeyCd = "SIRSK_CD"      'クエリー名から列名
                        strNm1 = "SIRSK_NM1"      'クエリー名から列名
                        strNm2 = "SIRSK_NM2"      'クエリー名から列名
                    Else
                        strKeyCd = "CD"
                        strNm1 = ""
                        strNm2 = ""
                    End If
                    If bln_Y_Rireki = radYousi_Bar.Checked Then
                        ' The slot picks the column: up to 11 is column 1, up to 22 column 2, up
                        ' to 33 column 3 and the rest column 4. The row within the column is the
                        ' slot minus 11 for each earlier column, so slot 14 writes Barcode2 at row
                        ' 3.
                        Select Case iPrintRow
                            Case Is <= int1ページ行数
                                .Write("Barcode1", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 0))
                                ' Names are written only when chkPrintMeisyo is checked and the
                                ' table has name columns. CStr of a DBNull name throws, and the
                                ' Catch then ends the run.
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-1", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-1", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                End If
                            Case Is <= int1ページ行数 * 2
                                .Write("Barcode2", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 1))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-2", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-2", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                End If
                            Case Is <= int1ページ行数 * 3
                                .Write("Barcode3", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 2))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-3", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-3", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                End If
                            Case Else
                                .Write("Barcode4", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 3))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-4", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 3))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-4", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 3))
                                    End If
                                End If
                        End Select
                    Else
                        ' The second layout has three columns of 7: slots 1 to 7, 8 to 14, and the
                        ' rest. Each label also prints its code as text in cd-n.
                        Select Case iPrintRow
                            Case Is <= int1ページ行数
                                .Write("Barcode1", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 0))
                                .Write("cd-1", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 0))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-1", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-1", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 0))
                                    End If
                                End If
                            Case Is <= int1ページ行数 * 2
                                .Write("Barcode2", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 1))
                                .Write("cd-2", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 1))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-2", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-2", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 1))
                                    End If
                                End If
                            Case Else
                                .Write("Barcode3", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 2))
                                .Write("cd-3", CStr(dtRow.Item(strKeyCd)).Trim, iPrintRow - (int1ページ行数 * 2))
                                If chkPrintMeisyo.Checked = True Then
                                    If strNm1 <> "" Then
                                        .Write("nm1-3", CStr(dtRow.Item(strNm1)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                    If strNm2 <> "" Then
                                        .Write("nm2-3", CStr(dtRow.Item(strNm2)).Trim, iPrintRow - (int1ページ行数 * 2))
                                    End If
                                End If
                        End Select
                    End If

                    If MDL_LG81_Main.m_frmSyori IsNot Nothing Then
                        ' CountUp advances one step per label. A cancel returns -255 with the
                        ' current page not yet closed.
                        MDL_LG81_Main.m_frmSyori.CountUp()
                        Application.DoEvents()
                        '処理を中止するボタンがクリックされた
                        If MDL_LG81_Main.m_frmSyori.CancelClicked = True Then
                            'ユーザーキャンセル
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next


                ' The last page is closed even when it is only partly filled.
                .PageEnd()
            End With
            ' PO_ErrMsg is passed to FK01_FncToTopGamen before the progress form closes, and the
            ' method still returns 0 after this block.
            If MDL_LG81_Main.m_frmSyori IsNot Nothing Then
                'スレッドが終了する直前に前面表示を停止する
                FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

                MDL_LG81_Main.m_frmSyori.Close()
                MDL_LG81_Main.m_frmSyori = Nothing

            End If
            PrintData = 0
            Exit Function

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Each end call runs in its own Try, so a failure in one is ignored and does not skip
            ' the other.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

    End Function
    '=====================================================================================
    '   機能：  印刷データを出力する
    '   引数：  PO_ErrMsg    (O)   エラーメッセージ
    '           
    '   戻値：  0/-255
    '=====================================================================================
    '=====================================================================================
    '   機能：  レイアウトの部品に初期データを書き込む
    '   引数：  
    '             
    '   戻値：  
    '=====================================================================================
    Protected Sub ClearLayoutText()

        ' Writes empty strings into the label cells at row 1. Barcode1 to Barcode3 with their nm1
        ' and nm2 cells are common to both layouts. The bar layout adds Barcode4 and its names,
        ' and the other layout adds cd-1 to cd-3, matching the cells PrintData writes.
        With _reportWriter
            .Write("Barcode1", "", 1)
            .Write("Barcode2", "", 1)
            .Write("Barcode3", "", 1)
            .Write("nm1-1", "", 1)
            .Write("nm2-1", "", 1)
            .Write("nm1-2", "", 1)
            .Write("nm2-2", "", 1)
            .Write("nm1-3", "", 1)
            .Write("nm2-3", "", 1)
            If radYousi_Bar.Checked = True Then
                .Write("Barcode4", "", 1)
                .Write("nm1-4", "", 1)
                .Write("nm2-4", "", 1)
            Else
                .Write("cd-1", "", 1)
                .Write("cd-2", "", 1)
                .Write("cd-3", "", 1)
            End If
        End With
    End Sub
    '=====================================================================================
    '   機能：  ＩＮＩファイルの読み込み処理
    '   引数：  なし
    '   戻値：  なし
    '=====================================================================================
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""

        ReadIni = -255
        Try

            ReadIni = 0
            Exit Function

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '=====================================================================================
    '   機能：  ＩＮＩファイルへの書込処理
    '   引数：  なし
    '   戻値：  なし
    '=====================================================================================
    Private Function WriteIni() As Integer
        ' Saves the selected printer under the key InitPrinter reads; FormClosing calls this.
        ' Returns 0 on success, or shows the error from Finally and returns -255.
        Dim strMsg As String = ""

        WriteIni = -255
        Try
            '前回使用したプリンター名の書込み
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            WriteIni = 0
            Exit Function

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    'クリックで全行を選択
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click

        ' ListEnd is the column count of the current list, so the added range spans all rows and
        ' every column. btnSearch_Click calls this after each search so that every result starts
        ' selected. The handler is called directly, so the count label is refreshed explicitly.
        Dim intColumn As Integer
        Select Case True
            Case radTaisyo_Hin.Checked
                intColumn = enmCol_Hin.ListEnd
            Case radTaisyo_Toksk.Checked
                intColumn = enmCol_Toksk.ListEnd
            Case radTaisyo_Sirsk.Checked
                intColumn = enmCol_Sirsk.ListEnd
            Case radTaisyo_Nini.Checked
                intColumn = enmCol_Nini.ListEnd
        End Select
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, intColumn)
        spdBody_SelectionChanged(Nothing, Nothing)

    End Sub

    'クリックで全行の選択を解除
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' Clears the selection over all rows from the first column, then refreshes the
        ' selected-row label through spdBody_SelectionChanged.
        Dim intColumn As Integer
        Select Case True
            Case radTaisyo_Hin.Checked
                intColumn = enmCol_Hin.ListEnd
            Case radTaisyo_Toksk.Checked
                intColumn = enmCol_Toksk.ListEnd
            Case radTaisyo_Sirsk.Checked
                intColumn = enmCol_Sirsk.ListEnd
            Case radTaisyo_Nini.Checked
                intColumn = enmCol_Nini.ListEnd
        End Select
        spdBody.ActiveSheet.RemoveSelection(0, 0, spdBody_Sheet1.Rows.Count, intColumn - 1)
        spdBody_SelectionChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' After the From date is validated, a non-blank To date that sorts before it as text is
    ''' replaced with the From date. A blank To date is left blank.
    ''' </summary>
    Private Sub txtTrkYmdFr_Validated(sender As Object, e As EventArgs) Handles txtTrkYmdFr.Validated
        Dim votxtCtl As Ctl_GcColorDate
        Dim votxtBaseCtl As Ctl_GcColorDate
        votxtBaseCtl = txtTrkYmdFr
        votxtCtl = txtTrkYmdTo
        If votxtCtl.Text.Trim <> "" AndAlso votxtCtl.Text < Trim(votxtBaseCtl.Text) Then
            votxtCtl.Text = votxtBaseCtl.Text
        End If
    End Sub
    ''' <summary>
    ''' After the From code is validated, a To code that sorts before it as text is set to the From
    ''' code, and the remark text is copied with it. A blank To is filled as well, since an empty
    ''' string sorts before any code.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        If Trim(txtHinCdTo.Text) < (Trim(txtHinCdFr.Text)) Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = ProductRemarkLabel.Text
        End If
    End Sub
    ''' <summary>
    ''' Same rule as txtHinCdFr_Validated, for supplier codes and their remark labels.
    ''' </summary>
    Private Sub txtSir_SirskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSir_SirskCdFr.Validated
        If Trim(txtSir_SirskCdTo.Text) < (Trim(txtSir_SirskCdFr.Text)) Then
            txtSir_SirskCdTo.Text = txtSir_SirskCdFr.Text
            lblSir_SirskRmTo.Text = lblSir_SirskRmFr.Text
        End If
    End Sub
    ''' <summary>
    ''' Same rule as txtHinCdFr_Validated, for customer codes and their remark labels.
    ''' </summary>
    Private Sub txtTok_TokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtTok_TokskCdFr.Validated
        If Trim(txtTok_TokskCdTo.Text) < (Trim(txtTok_TokskCdFr.Text)) Then
            txtTok_TokskCdTo.Text = txtTok_TokskCdFr.Text
            lblTok_TokskRmTo.Text = lblTok_TokskRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the serial range, without a label. With From AB0105 and a blank To, To becomes
    ''' AB0105, which FncErrCheck accepts as a one-code range.
    ''' </summary>
    Private Sub txtNini_CdFr_Validated(sender As Object, e As EventArgs) Handles txtNini_RenbanCdFr.Validated
        If Trim(txtNini_RenbanCdTo.Text) < (Trim(txtNini_RenbanCdFr.Text)) Then
            txtNini_RenbanCdTo.Text = txtNini_RenbanCdFr.Text
        End If
    End Sub

    Private Sub radTaisyo_Hin_CheckedChanged(sender As Object, e As EventArgs) Handles radTaisyo_Hin.CheckedChanged, radTaisyo_Toksk.CheckedChanged, radTaisyo_Sirsk.CheckedChanged
        ' The designer checks 得意先 inside InitializeComponent, before Load keeps the groups'
        ' heights that this layout needs: laid out then (Mono lays out while it scales the form),
        ' 得意先's group kept a height of 0. Load checks 商品 once the heights are kept.
        If m_pnlHin_Height = 0 Then Exit Sub
        ' radTaisyo_Nini is not in the Handles list, so its case runs only when one of the three
        ' listed radios raises CheckedChanged while Nini is the checked one. The layout depends
        ' only on which radio is checked, so running once for the radio that loses the check and
        ' once for the one that gains it gives the same result.
        Select Case True
            Case radTaisyo_Hin.Checked
                grpSirsk.Visible = False
                grpToksk.Visible = False
                grpNini.Visible = False
                ' Panel1 is sized to the target strip, the chosen group's kept height and the
                ' search strip; for example, 40 + 200 + 50 gives 290. The visible group then fills
                ' its place with Dock Fill.
                Panel1.Height = pnlTaisyo.Height + m_pnlHin_Height + pnlKensaku.Height
                grpHin.Dock = DockStyle.Fill
                grpHin.Visible = True
                chkPrintMeisyo.Visible = True
            Case radTaisyo_Toksk.Checked
                grpHin.Visible = False
                grpSirsk.Visible = False
                grpNini.Visible = False
                Panel1.Height = pnlTaisyo.Height + m_pnlToksk_Height + pnlKensaku.Height
                grpToksk.Dock = DockStyle.Fill
                grpToksk.Visible = True
                chkPrintMeisyo.Visible = True
            Case radTaisyo_Sirsk.Checked
                grpHin.Visible = False
                grpToksk.Visible = False
                grpNini.Visible = False
                Panel1.Height = pnlTaisyo.Height + m_pnlSirsk_Height + pnlKensaku.Height
                grpSirsk.Dock = DockStyle.Fill
                grpSirsk.Visible = True
                chkPrintMeisyo.Visible = True
            Case radTaisyo_Nini.Checked
                grpHin.Visible = False
                grpToksk.Visible = False
                grpSirsk.Visible = False
                Panel1.Height = pnlTaisyo.Height + m_pnlNini_Height + pnlKensaku.Height
                grpNini.Dock = DockStyle.Fill
                grpNini.Visible = True
                ' The name option is hidden for free codes, because PrintData has no name columns
                ' to print for them.
                chkPrintMeisyo.Visible = False


                '荷位置の場合は、さらに指定方法ラジオボタンのCheckstateChangeもコール(「連番のみ」のため)
                radNini_Houhou_Sitei_CheckedChanged(Nothing, Nothing)


        End Select
    End Sub


    ''' <summary>
    ''' Shows the number of selected rows by summing RowCount over every selection range, so ranges
    ''' of 3 and 5 rows give "8行を選択中". Overlapping ranges each count in full. With no selection the
    ''' label shows 0.
    ''' </summary>
    Private Sub spdBody_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles spdBody.SelectionChanged
        Dim strMsg As String = ""
        Dim cnt As Integer = 0

        Try
            Dim sel() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections

            If sel.Length = 0 Then
                lblDataCnt.Text = "0行を選択中"
                Exit Sub
            End If
            For idx As Integer = 0 To sel.Length - 1
                cnt = cnt + sel(idx).RowCount
            Next

            lblDataCnt.Text = cnt.ToString("#,##0") & "行を選択中"
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refills the start column and start row combos with 1 to 4 and 1 to 11 for the bar layout, or
    ''' 1 to 3 and 1 to 7 otherwise, and selects the first entry of each. A layout change therefore
    ''' resets PrintData's start to the first slot. Only radYousi_Bar is handled, so the other
    ''' layout reaches Case Else when radYousi_Bar loses its check.
    ''' </summary>
    Private Sub radYousi_Bar_CheckedChanged(sender As Object, e As EventArgs) Handles radYousi_Bar.CheckedChanged
        Select Case True
            Case radYousi_Bar.Checked
                cboCol.Items.Clear()
                For intCol As Integer = 1 To enmPrintColSu.bar
                    cboCol.AddList(intCol, intCol)
                Next
                cboRow.Items.Clear()
                For intRow As Integer = 1 To enmPrintRowSu.bar
                    cboRow.AddList(intRow, intRow)
                Next
                cboCol.SelectedIndex = 0
                cboRow.SelectedIndex = 0
            Case Else
                cboCol.Items.Clear()
                For intCol As Integer = 1 To enmPrintColSu.qr
                    cboCol.AddList(intCol, intCol)
                Next
                cboRow.Items.Clear()
                For intRow As Integer = 1 To enmPrintRowSu.qr
                    cboRow.AddList(intRow, intRow)
                Next
                cboCol.SelectedIndex = 0
                cboRow.SelectedIndex = 0

        End Select
    End Sub


    ''' <summary>
    ''' Only radNini_Houhou_Sitei is handled, so the file option reaches its case when this radio
    ''' loses its check; radTaisyo_Hin_CheckedChanged also calls this directly. Entry by codes
    ''' enables the code panel and locks the path and browse button. File entry does the reverse and
    ''' paints the two serial-option radios in the locked colour.
    ''' </summary>
    Private Sub radNini_Houhou_Sitei_CheckedChanged(sender As Object, e As EventArgs) Handles radNini_Houhou_Sitei.CheckedChanged

        Select Case True
            Case radNini_Houhou_Sitei.Checked
                pnlNini_Sitei.Enabled = True
                radNini_Renban.BackColor = Color.Transparent
                radNini_NotRenban.BackColor = Color.Transparent

                txtNini_FilePath.Enabled = False
                btnNini_Sansyo.Enabled = False

            Case radNini_Houhou_File.Checked
                pnlNini_Sitei.Enabled = False
                radNini_Renban.BackColor = CtlDef.lockedBackColor
                radNini_NotRenban.BackColor = CtlDef.lockedBackColor

                txtNini_FilePath.Enabled = True
                btnNini_Sansyo.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only radNini_Renban is handled, so individual codes reach their case when this radio loses
    ''' its check. The serial range enables From and To and empties and disables the six code boxes.
    ''' Individual codes empty and disable the range boxes and enable the six, so only one entry
    ''' style holds values at a time.
    ''' </summary>
    Private Sub radNini_Renban_CheckedChanged(sender As Object, e As EventArgs) Handles radNini_Renban.CheckedChanged
        Select Case True
            Case radNini_Renban.Checked
                txtNini_RenbanCdFr.Enabled = True
                txtNini_RenbanCdTo.Enabled = True
                For idx As Integer = 0 To m_CdSitei_Nini.Count - 1
                    m_CdSitei_Nini(idx).Text = ""
                    m_CdSitei_Nini(idx).Enabled = False
                Next
            Case radNini_NotRenban.Checked
                txtNini_RenbanCdFr.Enabled = False
                txtNini_RenbanCdFr.Text = ""
                txtNini_RenbanCdTo.Enabled = False
                txtNini_RenbanCdTo.Text = ""


                For idx As Integer = 0 To m_CdSitei_Nini.Count - 1
                    m_CdSitei_Nini(idx).Enabled = True
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Opens a file picker for the free-code file, starting from the folder and name of the current
    ''' path. If that path is blank or cannot be split, the picker starts on the desktop with no
    ''' name. A chosen file replaces the path and takes focus; cancelling leaves the path as it was.
    ''' </summary>
    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnNini_Sansyo.Click
        Dim strMsg As String = ""

        Try
            ' OpenFileDialogクラスのインスタンスを作成
            Dim ofd As New OpenFileDialog()

            ' 初期ファイル名と初期フォルダを指定する
            If Trim(txtNini_FilePath.Text) <> "" Then
                Try
                    ofd.FileName = FileIO.FileSystem.GetName(Trim(txtNini_FilePath.Text))
                    ofd.InitialDirectory = FileIO.FileSystem.GetParentPath(Trim(txtNini_FilePath.Text))
                Catch ex As Exception
                    ' ファイル名の初期値(OpenFileDialogのインスタンスを介す)
                    ofd.FileName = ""

                    ' InitialDirectoryプロパティにデスクトップフォルダを指定
                    ofd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
                End Try
            Else
                ' ファイル名の初期値(OpenFileDialogのインスタンスを介す)
                ofd.FileName = ""

                ' InitialDirectoryプロパティにデスクトップフォルダを指定
                ofd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            End If
            ' [ファイルの種類]に表示される選択肢を指定する
            ofd.Filter = _
                 "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"

            ' [ファイルの種類]ではじめに選択されるものを指定する
            ' 1番目の「テキストファイル」が選択されているようにする
            ofd.FilterIndex = 1

            ' タイトルを設定する
            ofd.Title = "インポートするファイルを指定してください"

            ' ダイアログを表示する
            If ofd.ShowDialog() = DialogResult.OK Then
                txtNini_FilePath.Text = ofd.FileName
                txtNini_FilePath.Focus()
            End If

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
