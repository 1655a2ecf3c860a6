' Builds and runs a search screen whose results appear in a spread grid. The constructor restores
' window geometry, option checkboxes and the m_Joken search conditions from values read under
' Me.Name, defines the grid styles, and loads four permission levels; FormClosing writes the same
' keys back. Load registers shortcuts for the seven inline list editors and switches to the
' initial mode through SubChangeMode. The Display button, or F1 through the form's KeyDown,
' validates the period, reads rows into m_allData behind the m_frmSyori progress form, shows them
' and switches to display mode. The Details button opens a modal dialog and repeats the search
' only when the dialog returns OK.
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GcF05
Imports GrapeCity.Win.Editors
Imports VBReportPaperManger

Partial Public Class DeliveryListForm
    Inherits FRM_COM01_001

    Private m_SpdMouseDownFlg As Boolean = False     'クリックにてセル編集できた時にはDOWNイベント後にENTERイベントがくるため
    Private m_SumiBackColor As Color = Color.LightGray

#Region "コンストラクタ"
    '----------------------------------------------------------------
    'プロシージャ名 : New
    '機能           : 画面の初期設定
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Collects error text for the Finally block. Any non-empty value there is shown and marks
        ' the form as failed by setting DialogResult to Abort.
        Dim strErrFncNm As String = ""
        Dim strIniValue As String = ""

        Try
            ' The caption copies the title label's text. pnl1 starts hidden and, once visible,
            ' fills whatever area the docked panels leave.
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '前回起動時のサイズを復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniValue) = 0 And strIniValue <> "" Then
                ' The window state is compared as CStr of the enum, the same form FormClosing
                ' writes. A saved Maximized state wins and the saved size is ignored, because that
                ' size was the maximized one. A saved Minimized state restores nothing, so the
                ' designer size and position stay. Any other state restores width, height, top and
                ' left, each only when its key reads back with result 0 and a non-empty value. A
                ' non-numeric value makes CInt throw, and the Catch turns that into a message and
                ' Abort.
                If strIniValue = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniValue) = 0 And strIniValue <> "" Then
                        Me.Width = CInt(strIniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniValue) = 0 And strIniValue <> "" Then
                        Me.Height = CInt(strIniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniValue) = 0 And strIniValue <> "" Then
                        Me.Top = CInt(strIniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniValue) = 0 And strIniValue <> "" Then
                        Me.Left = CInt(strIniValue)
                    End If
                End If
            End If

            '検索条件の初期化
            m_Joken.Initialize()
            ' m_Joken.Initialize runs before ReadIni. chkHaiso and chkSyaryo set below overwrite
            ' whatever m_Joken holds after this call. JigyouCd, HaisoTanCd and HaisoNm_Like are
            ' copied into controls at the end of the constructor.
            Call ReadIni()

            '汎用チェックボックスの値を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GetOut", strIniValue) = 0 And strIniValue = "0" Then
                chkGetOut.Checked = False
            Else
                chkGetOut.Checked = True
            End If
            ' Defaults differ per key. GetOut, GetIn, NoHaiYmdPri and Preview end up checked
            ' unless the key reads back exactly "0", so a missing key means checked. GetHaisoOnly
            ' is checked only when it reads exactly "1".
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GetIn", strIniValue) = 0 And strIniValue = "0" Then
                chkGetIn.Checked = False
            Else
                chkGetIn.Checked = True
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GetHaisoOnly", strIniValue) = 0 And strIniValue = "1" Then
                chkGetHaisoOnly.Checked = True
            Else
                chkGetHaisoOnly.Checked = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "NoHaiYmdPri", strIniValue) = 0 And strIniValue = "0" Then
                chkNoHaiYmdPri.Checked = False
            Else
                chkNoHaiYmdPri.Checked = True
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strIniValue) = 0 And strIniValue = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If
            ' A successful read of "0" selects rdoHaiNoBetu, and any other value, even an empty
            ' one, selects rdoHaiTanBetu. A failed read falls back to rdoHaiNoBetu. FormClosing
            ' writes "0" or "1" to match.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage", strIniValue) = 0 Then
                If strIniValue = "0" Then
                    rdoHaiNoBetu.Checked = True
                Else
                    rdoHaiTanBetu.Checked = True
                End If
            Else
                rdoHaiNoBetu.Checked = True
            End If

            ' chkHaiso and chkSyaryo are held only in m_Joken, not in checkboxes on this form. A
            ' failed read gives chkHaiso True but chkSyaryo False, while a successful read of
            ' anything other than "0" gives True for both.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHaiso", strIniValue) = 0 Then
                If strIniValue = "0" Then
                    m_Joken.chkHaiso = False
                Else
                    m_Joken.chkHaiso = True
                End If
            Else
                m_Joken.chkHaiso = True
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkSyaryo", strIniValue) = 0 Then
                If strIniValue = "0" Then
                    m_Joken.chkSyaryo = False
                Else
                    m_Joken.chkSyaryo = True
                End If
            Else
                m_Joken.chkSyaryo = False
            End If

            'Excelテンプレート名
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' m_ExcelTemplateNm, assigned above, joins the fixed prefix, the program ID, an
            ' underscore and the program name; for example, ID A and name B give
            ' FkHb_ListFmtA_B.xlsx. Docking lays out controls from the back of the z-order
            ' forward. After these three calls pnlTitle is placed first, then pnlFoot, then pnl1,
            ' whose Fill takes the space left over.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ResultSpread.Dock = DockStyle.Fill

            '一覧部定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so strErrFncNm stays empty. The
                ' Finally therefore neither repeats the message nor sets Abort, and the
                ' constructor stops with permissions and the period left unset.
                Exit Sub
            End If

            ' Panel2 stays hidden until a search shows data; btnSearch_Click hides it again before
            ' each read.
            Panel2.Visible = False

            '権限取得
            If FK01.FK01_GetKengen(C_JYU_PGID, FK01.gstrInpMan, m_nKyokaKbn_Jyu, strErrFncNm) <> 0 Then
                Exit Sub
            End If
            If FK01.FK01_GetKengen(C_URI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Uri, strErrFncNm) <> 0 Then
                Exit Sub
            End If
            If FK01.FK01_GetKengen(C_HTU_PGID, FK01.gstrInpMan, m_nKyokaKbn_Htu, strErrFncNm) <> 0 Then
                Exit Sub
            End If
            If FK01.FK01_GetKengen(C_SIR_PGID, FK01.gstrInpMan, m_nKyokaKbn_Sir, strErrFncNm) <> 0 Then
                Exit Sub
            End If

            '一覧部編集項目
            txtItiranHaisoYmd.Visible = False
            ' The seven inline editors for list cells start hidden. Load registers shortcuts for
            ' the same seven controls by name.
            txtItiranHaisoNo.Visible = False
            txtItiranHaisoJyun.Visible = False
            txtItiranTime.Visible = False
            cboItiranHaisoTanto.Visible = False
            txtItiranMemo1.Visible = False
            txtItiranMemo2.Visible = False

            Call SetCombo_Tanto(True, strErrFncNm, New Object() {cboItiranHaisoTanto})

            '期間の初期値
            txtKikanFr.Text = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Dates are formatted with the invariant culture, so the yyyyMMdd digits use the
            ' Gregorian calendar whatever the regional settings. The default range runs from today
            ' to seven days later, and FncErrCheck compares these strings directly.
            txtKikanFr.orgMinValue = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanTo.Text = Now.AddDays(7).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanTo.orgMinValue = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

            '事業所
            Call FK04.FK04_SetCombo_Jigyou(True, strErrFncNm, New Object() {cboJigyoCd})
            ' The parentheses around cboJigyoCd pass it as an expression, so even a ByRef
            ' parameter cannot replace the control reference.
            Call FK04.FK04_GetComboSelectIndex((cboJigyoCd), m_Joken.JigyouCd, True, -1, 0)

            '配送担当者
            txtHaisoTanCd.Text = m_Joken.HaisoTanCd
            txtHaisoTanCd.CdCheck()
            txtHaisoNm.Text = m_Joken.HaisoNm_Like

        Catch ex As Exception
            ' The StackTrace is created inside the Catch, so frame 0 is this constructor, not the
            ' method that threw. The message therefore names the place where the exception was
            ' caught.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strErrFncNm = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The Finally also runs after each Exit Sub above. A non-empty message marks
            ' construction as failed by setting DialogResult to Abort.
            If strErrFncNm <> "" Then
                Call MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region "フォームイベント処理"
    '----------------------------------------------------------------
    'プロシージャ名 : FRM_LG02_001_Load
    '機能           :
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Private Sub FRM_LG02_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strErrFncNm As String = ""

        Try

            ' Only a negative result counts as failure here, unlike the <> 0 tests elsewhere. It
            ' stops Load before the shortcuts and initial mode are set, and a message left in
            ' strErrFncNm then leads to InitErr mode in the Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrFncNm) < 0 Then
                Exit Sub
            End If

            ' The strings name the seven inline list editors hidden in the constructor.
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, New String() { _
                                                                 "txtItiranTime", _
                                                                 "cboItiranHaisoTanto", _
                                                                 "txtItiranMemo1", _
                                                                 "txtItiranMemo2", _
                                                                 "txtItiranHaisoYmd", _
                                                                 "txtItiranHaisoNo", _
                                                                 "txtItiranHaisoJyun"}, True) '一覧部編集項目

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strErrFncNm = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrFncNm <> "" Then
                Call MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error, including one raised by SubChangeMode(MyMode.Init) itself, switches
                ' to InitErr after the message is shown.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------
    'プロシージャ名 : FRM_LG02_001_FormClosing
    '機能           : 終了時の処理
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Private Sub FRM_LG02_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ログの書き込み
        Call FK01.FK01_WriteOpeLog("終了", "")

        '前回起動時のサイズを保存する
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Size and position are saved even when the window is maximized or minimized. The
        ' constructor ignores them in those states, so only a normal window's geometry is ever
        ' applied. Each checkbox below is stored as "1" or "0", the exact strings the constructor
        ' tests.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        '汎用チェックボックスの値を保存
        '引・入未出返
        If Me.chkGetOut.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GetOut", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GetOut", "0")
        End If
        If Me.chkGetIn.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GetIn", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GetIn", "0")
        End If
        If Me.chkGetHaisoOnly.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GetHaisoOnly", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GetHaisoOnly", "0")
        End If
        If Me.chkNoHaiYmdPri.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "NoHaiYmdPri", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "NoHaiYmdPri", "0")
        End If
        If Me.chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        ' rdoHaiNoBetu maps to "0" and anything else to "1", matching the constructor's reading of
        ' KaiPage.
        If rdoHaiNoBetu.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage", "0")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage", "1")
        End If

        ' These two values come from m_Joken rather than from controls, so the values m_Joken
        ' holds at closing are the ones saved.
        If m_Joken.chkHaiso = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHaiso", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHaiso", "0")
        End If
        If m_Joken.chkSyaryo = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkSyaryo", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkSyaryo", "0")
        End If

        '検索テキストの設定
        Call WriteIni()
    End Sub

    ''' <summary>
    ''' F1 takes the same path as the Display button. Handling is skipped while the form is
    ''' disabled, as it is during a search.
    ''' </summary>
    Private Sub FRM_LG02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
#If DEBUG Then
#Else
            ' In release builds, a key pressed while the active custom control's list is dropped
            ' down is left to that control. Debug builds compile this Exit Sub out and go on to
            ' the F1 check.
            Exit Sub
#End If
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                ' Marks F1 as handled before starting the search.
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing) 'F1キー
        End Select

    End Sub

#End Region

#Region "一覧部出力定義"

    '----------------------------------------------------------------
    'プロシージャ名 : SetSpdDefine
    '機能           : 利用するスタイルの事前定義
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        Dim strErrFncNm As String = ""
        ' The result starts as -255 and becomes 0 only after every step succeeds. Any Exit Try
        ' before then leaves -255, which makes the constructor stop.
        SetSpdDefine = -255

        Try
            'SpreadSheetサンプル を参考
            'シートタブの表示設定
            Me.ResultSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Me.ResultSpread.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'フォーカス矩形の除去
            Call SpdComm.SetFocusIndicator(ResultSpread)

            '全角文字対応（半角入力、カタカナ・ひらがな・漢字での入力 ok）
            Call SpdComm.ChangeInputmap(ResultSpread)

            '[Ctrl]+[A]全選択を無効にする
            Me.ResultSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            'シートタブ内のシート定義を（元シート基準で）コピーする。
            For i As Integer = 0 To Me.ResultSpread.Sheets.Count - 1
                ' Sheet-level settings go to every sheet, while the column hiding and sizing below
                ' touch only spd1_Sheet1.
                With Me.ResultSpread.Sheets(i)
                    '参照スタイル指定
                    .ReferenceStyle = Model.ReferenceStyle.R1C1
                    'スプレッドの入力モードにします。(0:通常入力・1:上書き入力)
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                    '行ヘッダを表示しない
                    .RowHeader.Visible = False
                End With

            Next

            'チェックボックス スタイル定義
            If SpdComm.AddNamedStyle_CheckBox(Me.ResultSpread, C_STYLENAME_DELCHK, strErrFncNm, _
                                         False, _
                                         CellHorizontalAlignment.Center, _
                                         CellVerticalAlignment.Center) <> 0 Then Exit Try

            '一覧部_Text用スタイル定義
            If SpdComm.AddNamedStyle_Text(Me.ResultSpread, C_STYLENAME_TEXT, strErrFncNm, _
                                                  255, _
                                                  True, _
                                                  CellHorizontalAlignment.Left, _
                                                  CellVerticalAlignment.Center) <> 0 Then Exit Try

            '一覧部_Text_右寄せ用スタイル定義
            If SpdComm.AddNamedStyle_Text(Me.ResultSpread, C_STYLENAME_TEXT_RIGHT, strErrFncNm, _
                                                  255, _
                                                  True, _
                                                  CellHorizontalAlignment.Right, _
                                                  CellVerticalAlignment.Center) <> 0 Then Exit Try

            '一覧部_Text_中央寄せ用スタイル定義
            If SpdComm.AddNamedStyle_Text(Me.ResultSpread, C_STYLENAME_TEXT_CENTER, strErrFncNm, _
                                                  255, _
                                                  True, _
                                                  CellHorizontalAlignment.Center, _
                                                  CellVerticalAlignment.Center) <> 0 Then Exit Try


            '仮単価・仮金額用スタイル定義
            If SpdComm.AddNamedStyle_Currency(Me.ResultSpread, C_STYLENAME_SUR, 0, _
                                              -9999999, 9999999, _
                                              True, _
                                              strErrFncNm, _
                                              True, True, True, _
                                              CellHorizontalAlignment.Right, _
                                              CellVerticalAlignment.Center, _
                                              LeadingZero.Yes) <> 0 Then Exit Try


            ' Like the style calls above, a non-zero result leaves its text in strErrFncNm. Exit
            ' Try then skips the remaining steps, and the Finally shows that text.
            If AddNamedStyle_Button_Jyoho(Me.ResultSpread, C_STYLENAME_BUTTON_JYOHO, strErrFncNm) <> 0 Then Exit Try

#Region "一覧部列非表示"
            '一覧部列非表示
            spd1_Sheet1.Columns(0).Visible = False
            ' Columns 0 to 6 and 15 are hidden. Column 4 is still marked resizable below.
            spd1_Sheet1.Columns(1).Visible = False
            spd1_Sheet1.Columns(2).Visible = False
            spd1_Sheet1.Columns(3).Visible = False
            spd1_Sheet1.Columns(4).Visible = False

            spd1_Sheet1.Columns(5).Visible = False
            spd1_Sheet1.Columns(6).Visible = False
            spd1_Sheet1.Columns(15).Visible = False
#End Region

            'リサイズ可列
            spd1_Sheet1.SetColumnSizeable(4, True)
            ' Two entries use enmCol members instead of numbers. Columns not listed keep the
            ' sizing the designer gave them.
            spd1_Sheet1.SetColumnSizeable(7, True)
            spd1_Sheet1.SetColumnSizeable(8, True)
            spd1_Sheet1.SetColumnSizeable(9, True)
            spd1_Sheet1.SetColumnSizeable(enmCol.DenNo, True)
            spd1_Sheet1.SetColumnSizeable(11, True)
            spd1_Sheet1.SetColumnSizeable(12, True)
            spd1_Sheet1.SetColumnSizeable(13, True)
            spd1_Sheet1.SetColumnSizeable(14, True)
            spd1_Sheet1.SetColumnSizeable(16, True)
            spd1_Sheet1.SetColumnSizeable(17, True)
            spd1_Sheet1.SetColumnSizeable(18, True)
            spd1_Sheet1.SetColumnSizeable(enmCol.HaitYmd, True)
            spd1_Sheet1.SetColumnSizeable(21, True)

            spd1_Sheet1.SetColumnSizeable(22, True)
            spd1_Sheet1.SetColumnSizeable(23, True)
            spd1_Sheet1.SetColumnSizeable(24, True)
            spd1_Sheet1.SetColumnSizeable(25, True)
            spd1_Sheet1.SetColumnSizeable(26, True)

            SetSpdDefine = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strErrFncNm = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' This only shows the message; the constructor acts on the -255 result.
            If strErrFncNm <> "" Then
                MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "複数ボタンヘルプ用列定義"
    '----------------------------------------------------------------
    'プロシージャ名 : AddNamedStyle_Button_Jyoho
    '機能           : スタイル定義 ボタンセル（情報）
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Public Function AddNamedStyle_Button_Jyoho(ByRef P_Spd As FpSpread, ByVal PI_StyleName As String, ByRef PO_ErrMsg As String, _
                              Optional ByVal PI_Locked As Boolean = False, _
                              Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Center, _
                              Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer

        ' Returns 0 on success and -255 on any exception, with the exception text in PO_ErrMsg. It
        ' never shows a message box itself, so SetSpdDefine reports the failure.
        AddNamedStyle_Button_Jyoho = -255

        Try
            ' PO_ErrMsg is cleared first, so a caller sees an empty message on success.
            PO_ErrMsg = ""

            Dim cellType1 As New ButtonCellType
            Dim namedStyle1 As New NamedStyle(PI_StyleName)

            cellType1.Text = "表示"
            ' The button face uses the fixed colour (51, 183, 183), with White as the second
            ' button colour, and the cell always reads 表示.
            cellType1.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(183, Byte), Integer))
            cellType1.TextColor = Color.Black
            cellType1.ButtonColor2 = System.Drawing.Color.White
            cellType1.UseVisualStyleBackColor = True
            ' Alignment, lock state and visual styles are set on the named style, so every cell
            ' that uses this style name shares them. PI_Locked defaults to False.
            namedStyle1.CellType = cellType1
            namedStyle1.HorizontalAlignment = PI_HAlign
            namedStyle1.Locked = PI_Locked
            namedStyle1.VerticalAlignment = PI_VAlign
            namedStyle1.VisualStyles = FarPoint.Win.VisualStyles.On

            ' The style can only be referred to by name after this Add.
            P_Spd.NamedStyles.Add(namedStyle1)

            AddNamedStyle_Button_Jyoho = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function
#End Region

#Region "詳細ボタンクリックイベント処理"
    '----------------------------------------------------------------
    'プロシージャ名 : btnSyosai_Click
    '機能           : 詳細ボタンクリック処理
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrFncNm As String = ""

        ' Declared outside the Try so the Finally can dispose the dialog on every path.
        Dim frmLG02 As FRM_LG02_002 = Nothing

        Try

            frmLG02 = New FRM_LG02_002

            Dim iRet As Integer

            iRet = frmLG02.ShowDialog(Me)

            ' Only an OK result re-runs the search. btnSearch_Click ignores its Nothing arguments,
            ' and its unsaved-data prompt still applies.
            If iRet <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            'データ再取得
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFncNm = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If strErrFncNm <> "" Then
                Call MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            If frmLG02 Is Nothing = False Then
                frmLG02.Dispose()
                frmLG02 = Nothing
            End If
        End Try
    End Sub
#End Region

#Region "表示ボタンクリックイベント処理"
    '----------------------------------------------------------------
    'プロシージャ名 : btnSearch_Click
    '機能           : 表示ボタンクリック処理
    '返り値         :
    '備考           :
    '----------------------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrFncNm As String = ""

        Try
            Call HideEditor(True)

            '変更データが有ればメッセージを表示する
            If btnF5.Enabled = True Then
                ' An enabled F5 button is treated as a sign of unsaved changes. The question
                ' defaults to No (Button2), and No leaves the current grid untouched.
                Dim iRet As DialogResult
                iRet = MessageBox.Show("データが保存されていません。入力した内容は破棄されますがよろしいですか？", "入出荷予定表", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iRet = System.Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
            End If

            ' The form stays disabled with a wait cursor until the Finally. The Finally re-enables
            ' it on every path, including failed validation and an empty result.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse) '登録ボタン

            '入力チェック
            Dim iRet0 As Integer

            iRet0 = FncErrCheck()

            ' FncErrCheck has already shown its own message, so strErrFncNm stays empty here.
            If iRet0 < 0 Then
                Exit Try
            End If

            '操作のログの書き込み
            Call FK01.FK01_WriteOpeLog("表示", "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)

            '検索結果リセット(データ再表示なので一旦非表示@バインド時一時的に表示されるため)
            Panel2.Visible = False

            'プログレスバー生成
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            ' m_frmSyori is a field rather than a local, so the Finally can close it on any early
            ' exit.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' A negative result from ReadData, or from ShowData below, exits without this method
            ' adding a message.
            If ReadData() < 0 Then
                Exit Try
            End If

            If m_allData.Rows.Count = 0 Then
                ' An empty result is reported through strErrFncNm, so it appears in the Finally
                ' after the progress form is closed, with focus back on the start date.
                strErrFncNm = "集計結果は０件でした。"
                Me.ActiveControl = txtKikanFr
                Exit Try
            End If

            'プログレスバー
            m_frmSyori.SetBarValue(1, 0, 0)

            If ShowData() < 0 Then
                Exit Try
            End If

            Call FK01.FK01_FncToTopGamen(Me.Handle, strErrFncNm)

            ' On success the progress form is closed here and set to Nothing, so the Finally skips
            ' its own close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Display mode is entered only after data was shown; every exit above leaves the mode
            ' unchanged.
            SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFncNm = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                ' The close has its own Try, so a failure here cannot prevent the form from being
                ' re-enabled or the message from appearing.
                If m_frmSyori Is Nothing = False Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' The message comes last, after the progress form is gone and the form is enabled
            ' again.
            If strErrFncNm <> "" Then
                MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "入力チェック"
    '----------------------------------------------------------------
    'プロシージャ名 : FncErrCheck
    '機能           : 検索条件の入力チェック
    '返り値         : 0:正常 -255:エラー
    '備考           :
    '----------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        Dim strErrFncNm As String = ""
        ' Returns 0 only when both dates are present, the start is not after the end, and at least
        ' one of chkGetOut and chkGetIn is checked. Every other case returns -255 after a message.
        FncErrCheck = -255

        Try
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strErrFncNm = "期間の開始日を入力してください"
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strErrFncNm = "期間の終了日を入力してください"
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strErrFncNm = "期間の範囲指定が不正です"
            Else
                If Not chkGetIn.Checked And Not chkGetOut.Checked Then
                    Me.ActiveControl = chkGetOut
                    ' This case shows its own message and leaves strErrFncNm empty, so the Finally
                    ' does not show it again. The caller's Finally re-enables the form.
                    MessageBox.Show("[出・返]と[入・引]はどちらか１つ以上チェックを付けてください", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If

                FncErrCheck = 0
                Exit Try
            End If

            ' Reached only by the three date errors. The form is re-enabled before the box is
            ' shown, and the text is then cleared so the Finally does not show it a second time.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrFncNm = ""

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFncNm = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Only an exception leaves a message here.
            If strErrFncNm <> "" Then
                MessageBox.Show(strErrFncNm, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

End Class
