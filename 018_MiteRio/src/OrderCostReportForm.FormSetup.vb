' Builds a report form whose screen state persists between sessions through the program's ini
' file. The constructor restores window placement and the preview choice, prepares the spread,
' reads three permission levels and fills default search inputs. FormClosing writes the same ini
' keys back for the next run. The constructor and Load both collect error text in wMsg, and their
' Finally blocks show it once and mark failure, as DialogResult Abort or InitErr mode. KeyDown
' turns Enter on the preview checkbox into a focus move and F1 into a search.
Imports System.Text

Partial Public Class OrderCostReportForm
    Inherits FRM_COM01_001

    '--------------------------------------------
    ' 定数定義
    '--------------------------------------------
    '実行画面ID
    Private Const C_JYU_PGID As String = "D06"      '受注入力
    ''' <summary>
    ''' Together with C_JYU_PGID, these screen IDs are passed to FK01_GetKengen in the constructor
    ''' to fill the three m_nKyokaKbn_ fields.
    ''' </summary>
    Private Const C_URI_PGID As String = "D11"      '売上入力
    Private Const C_SIR_PGID As String = "D31"      '仕入入力

    '--------------------------------------------
    ' 変数定義
    '--------------------------------------------

    Private m_prtJoken As New StringBuilder()    '印刷条件

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Shared between Try, Catch and Finally: any non-empty text here at the end is shown to
        ' the user and aborts the form.
        Dim wMsg As String = ""
        ' Reused for every ini read, so each Com05_IniGet call overwrites the previous value.
        Dim wIniTxt As String = ""


        Try

            '画面の初期化
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill      'Fill 指定

            'ウィンドウの状態復元（最大化ぐらいしか効きません）
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", wIniTxt) = 0 And wIniTxt <> "" Then
                '最大化の場合
                If wIniTxt = CStr(FormWindowState.Maximized) Then
                    ' Only the maximized state is restored. A saved minimized state is skipped, so
                    ' the form never opens minimized. Any other state applies the saved size and
                    ' position.
                    Me.WindowState = FormWindowState.Maximized
                    'サイズ復元
                ElseIf wIniTxt <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", wIniTxt) = 0 And wIniTxt <> "" Then
                        ' The ini text is converted implicitly to the integer property.
                        ' Non-numeric text throws and ends up in the Catch below.
                        Me.Width = wIniTxt
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", wIniTxt) = 0 And wIniTxt <> "" Then
                        Me.Height = wIniTxt
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", wIniTxt) = 0 And wIniTxt <> "" Then
                        Me.Top = wIniTxt
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", wIniTxt) = 0 And wIniTxt <> "" Then
                        Me.Left = wIniTxt
                    End If
                End If
            End If

            ' Preview is on by default. Only a successful read of exactly "0" turns it off, so a
            ' missing key also leaves it checked.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", wIniTxt) = 0 And wIniTxt = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'エクセルテンプレートファイル名を設定
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '条件クラスの初期化
            m_Joken.Initialize()

            'iniファイル読み込み
            ReadIni()

            'パネル配置 背面へ
            pnl1.SendToBack()
            ' Each SendToBack puts the panel at the back of the z-order, and the rearmost docked
            ' control is laid out first. pnlTitle ends up rearmost, then pnlFoot, then pnl1.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '対象外のコントロール
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill   'Fill 指定

            'スプレッドの初期化
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so only the result is set to
                ' Abort here. The input fields below are then left unset.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If

            '----------------------------------------
            '権限区分の取得
            '----------------------------------------
            '受注入力参照権限
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, wMsg) <> 0 Then
                ' If a permission read fails, Exit Sub still runs Finally. The form aborts only if
                ' wMsg was filled.
                Exit Sub
            End If
            '売上入力参照権限
            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, wMsg) <> 0 Then
                Exit Sub
            End If
            '仕入入力参照権限
            If FK01_GetKengen(C_SIR_PGID, gstrInpMan, m_nKyokaKbn_Sir, wMsg) <> 0 Then
                Exit Sub
            End If

            '画面入力項目の初期化
            radJyuNoGokei.Checked = True
            txtJyuNoFr.Text = ""
            txtJyuNoTo.Text = ""
            ' The start date is the first day of the current month, built as invariant "yyyyMM"
            ' plus "01".
            txtJyuYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The start date's year and month with day "99" are passed to Com06_99toDD to produce
            ' the end date.
            txtJyuYmdTo.Text = Com06_99toDD(txtJyuYmdFr.Text.Substring(0, 6) & "99")
            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()
            txtHinCd.Text = ""
            txtHinCd.CdCheck()

            ' 事業部コンボをセット
            FK04_SetCombo_Jigyou(True, wMsg, cboJigyou)
            ' デフォルトで自社事業部を選択
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.DenJigyouCd, True, 0, 0)

            InitChildCtrlAllowDrop(New Control() {Panel1})

        Catch ex As Exception
            ' Frame 0 is the method running this line, so the message names this class and the
            ' constructor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    Private Sub OrderCostReportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim wMsg As String = ""


        Try

            ' Only a negative result stops loading. Exit Sub still reaches Finally, which shows
            ' wMsg when it is set.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, wMsg) < 0 Then
                Exit Sub
            End If

            'ボタンタグとショートカットの設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Load reports failure through InitErr mode rather than the DialogResult used by
                ' the constructor.
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    Private Sub OrderCostReportForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        FK01_WriteOpeLog("終了", "")

        'ウィンドウ状態を保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        'サイズも保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' "1" and "0" are written explicitly, because the constructor treats only "0" as off.
        If chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()             'iniファイル書き込み

    End Sub

    Private Sub OrderCostReportForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' コンボボックスドロップダウン中は何もしない
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        ' 入力可能でない時は何もしない
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter

                ' Only chkPreview consumes Enter here. Enter on other controls is left unhandled
                ' by this form.
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        e.Handled = True
                        Me.SelectNextControl(chkPreview, True, True, True, True)

                End Select

            Case Keys.F1
                'F1
                e.Handled = True
                ' The search handler is invoked directly with Nothing for both the sender and the
                ' event arguments.
                Call btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub


End Class
