' Prepares a list screen driven by a spreadsheet grid: it restores window geometry, the preview
' flag and earlier inputs from the program's ini file, and fills the filter and sort controls with
' defaults. The constructor runs in order: ini reads, ReadIni, the C12 program, the grid styles
' and then the controls. If any step fails, the remaining steps are skipped. Load registers the
' active program, sets shortcuts and enters Init mode. FormClosing writes the same ini keys back,
' so the next start restores them. Each method collects errors in strMsg and shows them from its
' Finally block.
Imports VBReport.Viewer.v10
Imports MiteRio.CtlDef
Imports MiteRio.Com05
Imports Com06 = MiteRio.Com06
Imports MiteRio.FK01
Imports MiteRio.SpdComm
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports VyHostingFkLornefen.VyHostingFkWebServiceES
Imports VBReport.Document.v10
Imports System.Reflection.Emit
Imports MiteRio.Com03
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.Win32

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Has two slots (upper bound 1), filled in the constructor with the two print checkboxes so
    ''' code can reach them by index 0 and 1.
    ''' </summary>
    Private m_chkInsatuOn(1) As Ctl_ColorCheck

    ' 2021/07/30 税込税抜行追加----------------------->
    Private m_TotalByZeirit As New List(Of typTotalByZeirit)
    ' 2021/07/30 税込税抜行追加<-----------------------

    ' 2016/03/09 ADD --------------------------------------------------------------------------
    Private m_WRUploadTorihikiskCd As String = ""
    Private m_WRUploadTorihikiskNm1 As String = ""
    Private m_WRUploadTorihikiskNm2 As String = ""
    ' 2016/03/09 ADD --------------------------------------------------------------------------

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Doubles as the error flag: any non-empty text here at Finally shows a message box and
        ' sets DialogResult to Abort.
        Dim strMsg As String = ""
        ' Reused as the buffer for every ini lookup, so each lookup checks both a zero return and
        ' non-empty text before using it.
        Dim strWork As String = ""
        Try

            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            ' 前回サイズで起動
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And strWork <> "" Then
                ' WindowState is compared as the numeric text of the enum (CStr of Maximized gives
                ' "2"), matching what FormClosing writes.
                If strWork = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWork <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    ' Size and position are restored only when the saved state is neither
                    ' maximized nor minimized; otherwise the designer size stays.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And strWork <> "" Then
                        ' The ini text is converted implicitly to an integer, and non-numeric text
                        ' throws into the Catch block.
                        Me.Width = strWork
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And strWork <> "" Then
                        Me.Height = strWork
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And strWork <> "" Then
                        Me.Top = strWork
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And strWork <> "" Then
                        Me.Left = strWork
                    End If

                End If
            End If

            ' プレビュー初期状態セット
            chkPreview.Checked = True
            ' Ini値を確認する 
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWork)
            ' Preview stays on unless the key holds exactly "0", so a missing key or any other
            ' value keeps it checked.
            If strWork = "0" Then chkPreview.Checked = False

            ' Builds the template name from the program ID and name, e.g. ID "X" and name "Y" give
            ' "FkHb_ListFmtX_Y.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            'DBへのテーブルレイアウト照会関数共用のため
            m_chkInsatuOn(0) = chkInsatuOn_Sei
            m_chkInsatuOn(1) = chkInsatuOn_Hikae

            ' 2016/04/26 ADD --------------------------------------------------------------------------
            MDL_DL18_Main.m_Joken.Initialize()
            ' 2016/04/26 ADD --------------------------------------------------------------------------

            'パラメータ読込
            Call Me.ReadIni()

            'C12サービスプログラムの実行
            If MDL_FK30_WebReport.GetC12Program("DL18", strMsg) <> 0 Then
                ' Exit Sub inside Try still runs Finally, so any message the call left in strMsg
                ' is shown there.
                Exit Sub
            End If

            ' Each SendToBack moves a panel behind the earlier ones, leaving pnlTitle at the back.
            ' WinForms lays out docked controls from the back forward, so the Fill panel gets the
            ' space that remains.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.spdBody.Visible = False                     'うごき軽減のためｵﾌ
            Me.spdBody.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own error, so this exit sets Abort only if strMsg was already
            ' filled by an earlier step.
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '事業所コンボボックス設定
            Call FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)
            '前回表示していた値をコード順位置で検索して表示
            Call FK04_GetComboSelectIndex(Me.cboJigyou, m_Joken.JigyouCd, True, -1, 0)

            '前月の末日で締データがあるか判定
            If Com05_IniGet(gstrMyPgIniFullPath, "FRM_LU10_001", "SimeYmd", strWork) = 0 And strWork <> "" Then
                ' The closing date is read from another screen's ini section, so both screens
                ' share the last value entered there.
                Me.txtSimeDate.Text = strWork
            Else
                ' When no closing date is stored, the current year and month are passed with day
                ' "99" to Com06_99toDD. InvariantInfo keeps the digits Gregorian whatever the
                ' user's culture.
                Me.txtSimeDate.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            ' 前月分仮締請求も表示
            chkOnlyPreSimeToksk.Checked = True

            ' 請求書既発行ｵﾌﾟｼｮﾝを初期化
            rdoHakkoYet.Checked = True

            ' 発行年月日に本日を初期設定
            Me.txtHakkoYmd.Text = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

            ' 請求先の並び順をカナ順で初期設定
            Me.cboSort.Items.Clear()
            cboSort.AddList("請求先コード順", enmSort.SeqskCd)
            cboSort.AddList("請求先カナ順", enmSort.SeqskKm)
            ' Index 0 selects the first entry added, the code-order item.
            cboSort.SelectedIndex = 0

            Me.txtSeqskCdFr.Text = ""
            Me.txtSeqskCdFr.CdCheck()

            ' 2016/02/20 ADD --------------------------------------------------------------------------
            ' WEBのWEBレポート接続オプションが有効の場合のみWEBアップロードを実行する
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' WEBレポート請求連携チェックボックスは表示してデフォルト未チェック状態とする
                chkWRRenkei.Visible = True
                chkWRRenkei.Enabled = True
                chkWRRenkei.Checked = False
                ' F7用のボタン テキストを設定
                btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                btnF7.Enabled = True
            Else
                ' WEBレポート請求連携チェックボックスは非表示とする
                chkWRRenkei.Visible = False
                chkWRRenkei.Enabled = False
                chkWRRenkei.Checked = False
                ' F7用のボタン テキストを設定
                btnF7.Text = ""         ' テキストが設定されていないボタンはF7が存在しないボタンとみなされる
                ' With F7 disabled and blank, the upload path cannot be started from this button.
                btnF7.Enabled = False
            End If
            ' 2016/02/20 ADD --------------------------------------------------------------------------

        Catch ex As Exception
            ' Frame 0 of a new stack trace is the current method, so the message names this class
            ' and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Tells the code that shows this form that setup failed.
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub FRM_DL18_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try

            ' A negative result stops loading before shortcuts or mode are set. Finally then
            ' switches to InitErr only if a message was returned.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            Call SetShortcuts(Me, Me.GcShortcut1, Nothing, True)
            ' Entering Init mode comes after the shortcut registration, so the mode change works
            ' with keys that are already bound.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Writes the keys the constructor reads. A minimized state is saved too, and on the next start
    ''' it makes the constructor skip the size restore.
    ''' </summary>
    Private Sub FRM_DL18_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' 終了のログを吐く
        Call FK01_WriteOpeLog("終了", "")

        ' 前回サイズを記憶
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        '' PDF表示 Ini値に書込み
        If chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Call Me.WriteIni()

    End Sub

    Private Sub FRM_DL18_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'ドロップダウン中は抜け
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.F1
                ' The key is marked handled before the search runs so it is not processed further.
                ' btnSearch_Click gets Nothing for both arguments and must not rely on them.
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)

            Case Else
        End Select

    End Sub

    '*********************************************************************************
    '機能：   SpreadのDefine設定
    '
    '戻り値:  0以外    ：エラーあり
    '
    '機能説明:
    '
    '備考:
    '*********************************************************************************
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        ' Starts as the error code -255 and becomes 0 only after all four styles are added. Each
        ' Exit Try jumps to Finally with -255 still set.
        SetSpdDefine = -255

        Try

            '見出し部の表示・非表示を指定
            Me.spdBody.TabStripPlacement = TabStripPlacement.Top

            '選択状態の行または列に色を付ける
            Call SetFocusIndicator(Me.spdBody)

            Call ChangeInputmap(Me.spdBody)
            '拡張スタイルを設定 サイズ変更を可能にする
            Me.spdBody_Sheet1.Columns.Default.Resizable = True
            Me.spdBody_Sheet1.Rows.Default.Resizable = False

            '操作モードを指定
            Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect

            '行ヘッダを非表示にする
            Me.spdBody_Sheet1.RowHeader.Visible = False

            'Single/MultiSpan方式陣浅新スタイル定義
            '文字系
            If AddNamedStyle_Text(Me.spdBody, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '文字系　右寄せ
            If AddNamedStyle_Text(Me.spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '文字系　中寄せ
            If AddNamedStyle_Text(Me.spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '2016.3.8 四捨五入用のスタイルを追加
            If AddNamedStyle_Currency(Me.spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            SetSpdDefine = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            ' Messages come from a failed style call or from Catch. A failed style call may return
            ' non-zero with strMsg still empty, and then no box is shown.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

End Class
