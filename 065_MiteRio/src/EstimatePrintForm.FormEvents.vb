' Handles the lifecycle of the estimate print screen. The constructor restores window geometry and
' the preview flag from the program ini file, then prepares the spread, search fields, business
' combo and web-report upload controls. Load either enters normal init mode or, when started with
' a "見積即伝" parameter, runs search, optional upload and printing unattended and then closes the
' form. FormClosing writes the geometry, the preview flag and other ini settings back. Helper
' failures and exceptions leave text in strMsg, and each Finally block shows it only when
' non-empty.
Option Explicit On
Imports GrapeCity.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports AdvanceSoftware.VBReport
Partial Public Class EstimatePrintForm
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>
    ''' Upper bound 2, so three slots. The constructor fills them with the 正, 控 and FAX print check
    ''' boxes.
    ''' </summary>
    Private m_chkInsatuOn(2) As Ctl_ColorCheck
#End Region

#Region "変数定義"
    Private m_TotalByZeirit As New List(Of typTotalByZeirit)
#End Region

    ' WEBREPORT_OPTION=True時に使用するメンバー変数
    Private m_WRUploadKin As Decimal = 0
    Private m_WRUploadKaiNm As String = ""
    Private m_WRUploadTorihikiskCd As String = ""
    Private m_WRUploadTorihikiskNm1 As String = ""
    Private m_WRUploadTorihikiskNm2 As String = ""

#Region "フォームイベント"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strValue As String = ""

        Try

            ' タイトル表示
            Me.Text = Me.lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' Geometry is restored only when the ini read returns 0 and a value exists.
            ' WindowState is saved as the enum's integer text, so "2" (Maximized) maximizes the
            ' form. "0" (Normal) goes on to read size and position. A saved Minimized value skips
            ' both, leaving the designer size.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                If strValue = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        ' CInt throws on non-numeric ini text; the Catch turns that into a message
                        ' and the form returns Abort.
                        Me.Width = CInt(strValue)
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = CInt(strValue)
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue) = 0 And strValue <> "" Then
                        Me.Top = CInt(strValue)
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue) = 0 And strValue <> "" Then
                        Me.Left = CInt(strValue)
                    End If
                End If
            End If

            ' Only an explicit "0" turns preview off; a failed read or a missing key leaves it
            ' checked.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strValue) = 0 And strValue = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If


            m_ExcelTemplateNm = String.Format("FkHb_ListFmt{0}_{1}.xlsx", gstrPgID, gstrPgNm)

            m_chkInsatuOn(0) = chkInsatuOn_Sei
            m_chkInsatuOn(1) = chkInsatuOn_Hikae
            m_chkInsatuOn(2) = chkInsatuOn_FAX

            ' 検索条件クリア
            m_Joken.Initialize()

            ' Iniファイルより取り込む
            ReadIni()

            ' On failure the constructor stops here. Any message the call put in strMsg is shown
            ' by Finally.
            If GetC12Program("DL01", strMsg) <> 0 Then
                Exit Sub
            End If

            ' Docking follows z-order, and the control sent to back last docks first. The order
            ' here lets pnlTitle and pnlFoot claim their edges before the Fill panels take the
            ' remaining space.
            Call pnl1.SendToBack()

            Call pnlFoot.SendToBack()
            Call pnlTitle.SendToBack()
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            'スプレッド初期化（コンボが存在する場合は、リスト用の名称マスタ読み込み後に実施）
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If


            rdoHakkoYet.Checked = True

            txtMitNoFr.Text = ""
            txtMitNoTo.Text = ""

            ChangeDateFrom.Text = ""
            ChangeDateTo.Text = ""

            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()

            ' 事業データセット
            Call FK04_SetCombo_Jigyou(True, strMsg, BusinessCombo)
            ' Must follow the combo fill so the index matching m_Joken.JigyouCd exists in the
            ' list.
            Call FK04_GetComboSelectIndex(BusinessCombo, m_Joken.JigyouCd, True, -1, 0)


            ' F7 becomes the upload button only with the web-report option. Otherwise it is
            ' blanked and disabled, and the link check box always starts unchecked.
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                chkWRRenkei.Visible = True
                chkWRRenkei.Enabled = True
                chkWRRenkei.Checked = False
                btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                btnF7.Enabled = True
            Else
                chkWRRenkei.Visible = False
                chkWRRenkei.Enabled = False
                chkWRRenkei.Checked = False
                btnF7.Text = ""
                btnF7.Enabled = False
            End If

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names its declaring type and method.
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine & _
                     st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                     st.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller see that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FRM_DL01_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            ' A negative result stops loading; any message it set is shown in Finally.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' 即伝発行の呼び出し
            If gstrAddParam.Length > 3 Then
                If gstrAddParam(2) = "見積即伝" Then
                    If gstrAddParam(3).Trim() = "" Then
                        strMsg = "即伝発行する見積データNoが指定されていません"
                        Exit Sub
                    End If

                    ' Unattended run: the form is hidden and put in the error/locked mode while
                    ' the search uses m_Joken.MDataNo.
                    Call SubChangeMode(MyMode.InitErr)
                    m_sokuden = True
                    Me.Visible = False
                    m_Joken.MDataNo = gstrAddParam(3)
                    '発行分類 未発のみ(即伝）
                    rdoHakkoAll.Checked = True
                    '即伝設定のプレビュー可否　且つ メンテでのプレビュー可否をみて実行
                    Dim blnOrgPreview As Boolean = chkPreview.Checked
                    ' Preview is forced to the 即伝 setting for this run only; the user's own choice
                    ' is kept in blnOrgPreview.
                    If m_Joken.SokudenPreviewOn = True Then
                        chkPreview.Checked = True
                    Else
                        chkPreview.Checked = False
                    End If

                    ' Search must run first because the upload check reads the first row of
                    ' m_dtDenpyo.
                    Call btnSearch_Click(Nothing, Nothing)

                    If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                        If ConnectToWebReportDB(strMsg) = 0 Then
                            ' AndAlso keeps row 0 from being read when the search found nothing.
                            ' In that case no prompt appears and m_PriSkipFl keeps its current
                            ' value.
                            If m_dtDenpyo.Rows.Count > 0 AndAlso GetWRUser(CStr(m_dtDenpyo.Rows(0).Item("WR_USER_NAME")).Trim(), strMsg) = 0 Then
                                If m_Joken.WrOn_Mitumori_Sd Then
                                    ' No is the default button. Answering Yes uploads via
                                    ' SubF7Syori and leaves m_PriSkipFl as it was; answering No
                                    ' asks whether to print instead.
                                    If MessageBox.Show("電子帳簿「見積書（正）」をアップロードしますか？", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                        Call SubF7Syori()
                                    Else
                                        If MessageBox.Show("続けて印刷処理を行いますか？？", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                            m_PriSkipFl = 0
                                        Else
                                            m_PriSkipFl = 1
                                        End If
                                    End If
                                Else
                                    m_PriSkipFl = 0
                                End If
                            End If
                        Else
                            ' If the connection fails, upload is skipped, but printing still
                            ' depends on m_PriSkipFl.
                            MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                             "アップロード処理はスキップします。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    ' 0 means print; 1 comes only from declining both the upload and the print
                    ' prompt.
                    If m_PriSkipFl = 0 Then
                        Call SubF10Syori()
                    End If

                    ' Restored before Close because FormClosing saves chkPreview to the ini; this
                    ' keeps the forced value from being stored.
                    chkPreview.Checked = blnOrgPreview

                    ' Closing from Load still raises FormClosing, so the log entry and ini writes
                    ' happen in the unattended path as well.
                    Me.Close()
                    Exit Sub
                End If
            End If

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine & _
                     st.GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                     st.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error message locks the screen in InitErr mode.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクローズ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FRM_DL01_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FK01_WriteOpeLog("終了", "")

        ' Saved as the enum's integer text so the constructor's CStr comparison matches. Size and
        ' position are written even when maximized, but are only read back for non-maximized
        ' states.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If


        ' Counterpart of ReadIni in the constructor.
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' キープレビューイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FRM_DL01_001_KeyDown(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.KeyEventArgs) _
                    Handles Me.KeyDown

        ' While a custom drop-down is open, keys are left to it. A disabled form ignores
        ' shortcuts.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled = False Then
                Exit Sub
            End If

            Select Case e.KeyCode
                Case Keys.F1
                    ' F1 is consumed here and runs the same search as the button.
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)

            End Select
        End If
    End Sub

#End Region


End Class
