' Sets up the form's starting state in a fixed order: it hides the design panel, restores the
' window size or maximized state from the program's ini file, sets up the Spread grid, loads four
' permission levels, and fills default search conditions for the current month. Setup steps leave
' the Try early when they return nonzero. The Finally block reacts only when strMsg holds text; it
' then shows the message and sets DialogResult to Abort.
Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

''' <summary>
''' LU54_売上伝票リレー一覧表
''' </summary>
Partial Public Class FRM_LU54_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' 帳票印字用_抽出条件
    ''' </summary>
    Private m_prtJoken As New Text.StringBuilder

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strMsg As String = ""
        Dim strbuffer As String = ""

        Try

            Me.Text = lblFrmTitle.Text

            'フォームデザイン用途のコントロールは消す
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'フォーム上にあるコントロールに対してドラッグイベントを移譲する処理
            InitChildCtrlAllowDrop(New Control() {Me.Panel1})

            'ウィンドウサイズ取得
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strbuffer) = 0 And strbuffer <> "" Then
                ' A stored Maximized value maximizes the form, and a stored Minimized value is
                ' ignored so the form never opens minimized. Any other value restores width,
                ' height, top and left, each one only if its own ini read returns 0 with text.
                Select Case strbuffer
                    Case CStr(FormWindowState.Maximized)
                        Me.WindowState = FormWindowState.Maximized  '最大化

                    Case CStr(FormWindowState.Minimized)
                    '最小化の場合は何もしない

                    Case Else
                        '初期値で起動したい場合は WindowState に Normal を設定
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strbuffer) = 0 And strbuffer <> "" Then
                            ' CInt throws on non-numeric ini text, which goes to the Catch and
                            ' aborts the form.
                            Me.Width = CInt(strbuffer)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strbuffer) = 0 And strbuffer <> "" Then
                            Me.Height = CInt(strbuffer)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strbuffer) = 0 And strbuffer <> "" Then
                            Me.Top = CInt(strbuffer)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strbuffer) = 0 And strbuffer <> "" Then
                            Me.Left = CInt(strbuffer)
                        End If

                End Select
            End If

            ' 検索条件をクリア
            m_Joken.Initialize()  '初期化

            ''全体mountします
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ''データmountします
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'Spread定義初期化
            If SetSpdDefine() <> 0 Then
                ' Exit Try skips all later setup, including the permission reads and default
                ' conditions. Finally still runs.
                Exit Try
            End If

            '画面起動の権限情報を取得

            '(0:権限なし 1:参照可 2:登録のみ 4:更新可)

            '権限確認
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, strMsg) <> 0 Then
                ' Each of the four permission reads stores its level in its own field. A nonzero
                ' return stops setup, and any text left in strMsg is reported by Finally.
                Exit Try
            End If

            '権限確認
            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, strMsg) <> 0 Then
                Exit Try
            End If

            '権限確認
            If FK01_GetKengen(C_HTU_PGID, gstrInpMan, m_nKyokaKbn_Htu, strMsg) <> 0 Then
                Exit Try
            End If

            '権限確認
            If FK01_GetKengen(C_SIR_PGID, gstrInpMan, m_nKyokaKbn_Sir, strMsg) <> 0 Then
                Exit Try
            End If

            radJyu.Checked = True

            '限定関係
            ReadIni()

            txtDenNoFr.Text = ""
            txtDenNoTo.Text = ""

            ' The From date is the first day of the current month as yyyyMMdd, for example yyyyMM
            ' followed by 01. The invariant culture keeps the digits independent of locale.
            txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The To date comes from the same year and month with day 99, passed through
            ' Com06_99toDD.
            txtDenYmdTo.Text = Com06_99toDD(txtDenYmdFr.Text.Substring(0, 6) & "99")

            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()
            txtSirskCd.Text = ""
            txtSirskCd.CdCheck()

            txtHinCd.Text = ""
            txtHinCd.CdCheck()

            FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)
            ' Selects the business combo entry matching m_Joken.DenJigyouCd, which was reset by
            ' Initialize earlier in this constructor.
            FK04_GetComboSelectIndex(Me.cboJigyou, m_Joken.DenJigyouCd, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message ends with the form's type and the
            ' constructor's method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '異常終了
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

End Class
