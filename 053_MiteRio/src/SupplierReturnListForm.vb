' Searches purchase-return records and shows them in a spread grid, prints them through a VBReport
' Excel template, and opens the purchase-entry or return-entry program for a double-clicked row.
' The constructor restores the window layout, filters and colours from the INI file and the
' operation settings, and FormClosing writes them back. A search runs FncErrCheck, then
' GetHenkItiranData, which fills m_Joken and m_ds, then ShowData, which renders m_ds. F10 runs
' SubF10Syori, PrintCommon and PrintData, which reuse m_ds and m_Joken from the last search.
' KaiPage and PrintKeisen share the row counter m_xlsOutRowCount. SubChangeMode switches between
' the InitErr, Init and Display states and enables F10 only in Display.
Option Explicit On

Imports System.Text
Imports AdvanceSoftware.VBReport

Public Class SupplierReturnListForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Named styles registered on spdMain by SetSpdDefine and applied per column by ShowData:
    ''' left-aligned text, right-aligned text, and the quantity style with a range of ±9999999.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>
    ''' Program IDs used for the permission lookup, the already-open check, the terminal lock and
    ''' the ReadPgHandle poll when a grid row is double-clicked; C_SIR_* is used for rows whose
    ''' state text is the not-returned label, and C_HEN_* for every other row.
    ''' </summary>
    Private Const C_SIR_PGID As String = "D31"
    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"
    Private Const C_HEN_PGID As String = "D33"
    Private Const C_HEN_EXENAME As String = "FkHb_D33.exe"
    ''' <summary>
    ''' Used as the caption of every message box, as the report name given to Report.Start, as the
    ''' design sheet name, and as the key for fetching the finished document for preview.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_HEN As String = "仕入返却一覧表"
    ''' <summary>
    ''' Layout of the Excel design sheet: record rows start at sheet row 6, each record takes 1 row
    ''' and 18 bordered columns, and a page ends at row 60. PrintCommon copies these into the
    ''' m_Design_* fields before PrintData runs.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 6
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 18
    Private Const C_DSN_PAGEROW As Integer = 60
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Current screen state. SubChangeMode stores it even when it rejects an unknown value.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Result of the last search. GetHenkItiranData disposes and replaces it on each search;
    ''' ShowData and PrintData both read its first table, so printing always shows the last search's
    ''' rows.
    ''' </summary>
    Private m_ds As DataSet
    Private m_sht As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' Permission levels for the two entry programs, read once in the constructor and checked with
    ''' FK01_Kengen_CanUse before a program is launched from the grid.
    ''' </summary>
    Private m_nKyokaKbn_Sir As Integer
    Private m_nKyokaKbn_Hen As Integer
    Private m_exePath_Sir As String
    Private m_exePath_Hen As String
    ''' <summary>
    ''' Two header condition lines for the printed report, rebuilt by PrintCommon and written into
    ''' the header on the first page by PrintData and on every later page by KaiPage.
    ''' </summary>
    Private m_prtJoken As New StringBuilder
    Private m_prtJoken2 As New StringBuilder
    ''' <summary>
    ''' Number of record rows written on the current report page. PrintData advances it by
    ''' m_Design_Rows after each record, KaiPage resets it to 0 on a page break, and PrintKeisen
    ''' derives the bordered row from it.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template file name built in the constructor and checked in gstrXlsDirNm by PrintCommon
    ''' before any report output starts.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Each INI value is used only when Com05_IniGet returns 0 and the text is not empty. A saved
    ''' Minimized state restores neither the size nor the position, so the form keeps its designer
    ''' size.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Dim strBuf As String = ""

        Try

            '初期処理（記述場所変更不可）-------------------------------
            Me.Text = Me.lblFrmTitle.Text

            ' The SendToBack calls below set the z-order that WinForms docking follows. Changing
            ' their order changes which docked panel receives the remaining space.
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            '前回画面サイズを復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then
                    '前回画面サイズを復元
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            ' Each checkbox is unchecked only when its INI value is exactly "0". A missing key, a
            ' read failure or any other value leaves it checked, so the first run starts with
            ' preview and all three return states on.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0 And strBuf = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "MiHen", strBuf) = 0 And strBuf = "0" Then
                NotReturnedCheck.Checked = False
            Else
                NotReturnedCheck.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "IchibuHen", strBuf) = 0 And strBuf = "0" Then
                chkIchibuHen.Checked = False
            Else
                chkIchibuHen.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "AllHen", strBuf) = 0 And strBuf = "0" Then
                chkAllHen.Checked = False
            Else
                chkAllHen.Checked = True
            End If

            ' Resulting name is "FkHb_ListFmt" + program ID + "_" + program name + ".xlsx". It
            ' must match a file in gstrXlsDirNm, or printing stops with the missing-design
            ' message.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            Call m_Joken.Initialize()
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            ' Any Exit Sub inside this Try still runs the Finally block. A message left in
            ' strErrMsg by the failing call is shown there and DialogResult is set to Abort, so
            ' the form stays only partly initialised.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            If FK01_GetKengen(C_SIR_PGID, gstrInpMan, m_nKyokaKbn_Sir, strErrMsg) <> 0 Then
                Exit Sub
            End If
            ' Full paths of the two entry executables. They are built once here and passed to
            ' Process.Start in spdMain_CellDoubleClick.
            Call Com05_PathBuild(gstrExeDirNm, C_SIR_EXENAME, m_exePath_Sir)

            If FK01_GetKengen(C_HEN_PGID, gstrInpMan, m_nKyokaKbn_Hen, strErrMsg) <> 0 Then
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_HEN_EXENAME, m_exePath_Hen)


            'ラベル名称
            Me.lblHinBnrCd1Title.Text = gstrHIN_BNR1

            '起動時項目初期化
            txtHenkYmdFr.Text = Now.ToString("yyyyMMdd")
            txtHenkYmdTo.Text = Now.ToString("yyyyMMdd")

            '伝票Noには前回入力欄に入っていたものが残る仕様
            txtSirDenNo.Text = ""

            If FK04_SetCombo_Jigyou(True, strErrMsg, BranchComboBox) < 0 Then
                Exit Sub
            End If
            With BranchComboBox
                ' The branch combo starts on the login office only when the global initial-office
                ' setting says so; otherwise it selects the entry for an empty code.
                If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                    Call FK04_GetComboSelectIndex(BranchComboBox, gstrInpJigyou, True)
                Else
                    Call FK04_GetComboSelectIndex(BranchComboBox, "", True)
                End If
            End With

            '営業担当
            With txtTanCd
                '前回入力欄に入っていたものが残る仕様
                .Text = ""
                ' Each lookup field is cleared and then re-checked so that the control processes
                ' the empty code at startup instead of keeping an earlier value.
                Call .CdCheck()
            End With

            txtSoukoCd.Text = ""
            lblSoukoRm.Text = ""

            '仕入先
            txtSirskCd.Text = ""
            Call txtSirskCd.CdCheck()

            '直送先名
            txtChokusoNm.Text = ""

            '商品分類１
            txtHinBnrCd1.Text = ""
            Call txtHinBnrCd1.CdCheck()

            '商品
            txtHinCd.Text = ""
            Call txtHinCd.CdCheck()

            'コントロールのAllowDropを初期化
            InitChildCtrlAllowDrop(Me.Panel1)

            '色設定取得
            FK01_GetUnyoInfoOne("LS05", "", "ColorMihen", strBuf, strErrMsg)
            If strBuf <> "" Then
                Try
                    m_colorMiHen = Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            FK01_GetUnyoInfoOne("LS05", "", "ColorIchibuhen", strBuf, strErrMsg)
            If strBuf <> "" Then
                Try
                    m_colorIchibuHen = Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            FK01_GetUnyoInfoOne("LS05", "", "ColorAllhen", strBuf, strErrMsg)
            If strBuf <> "" Then
                Try
                    m_colorAllHen = Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            FK01_GetUnyoInfoOne("LS05", "", "ColorKeikoku", strBuf, strErrMsg)
            If strBuf <> "" Then
                Try
                    m_colorKeikoku = Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            ' The four labels act as colour swatches. lblColorMihen_Click_1 edits their BackColor
            ' and copies it back into the colour fields.
            lblColorMihen.BackColor = m_colorMiHen
            lblColorIchibuhen.BackColor = m_colorIchibuHen
            lblColorAllhen.BackColor = m_colorAllHen
            lblColorKeikoku.BackColor = m_colorKeikoku
        Catch ex As Exception
            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            ' The message includes the exception text plus the class and method name from the
            ' stack frame. Finally shows it and aborts the dialog result.
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub FRM_LS05_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            ' Registers this program ID with this form's window handle. A negative return stops
            ' loading before the shortcut setup and Init mode, with any message shown in Finally.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            'ショートカットキー定義
            SetShortcuts(Me, Me.GcShortcut1)

            ' Init shows the condition panel, disables F5–F11 and focuses the start date. A load
            ' error switches to InitErr instead, which hides the panel.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    '**DBA****************************************************************
    '**名称: FRM_LS05_001_FormClosing
    '**機能: FormClosingイベント(初期処理)
    '**戻値: 無し
    '**備考: 終了処理の一部 
    '**引数: sender, e
    '**-----------------------------------------------------------------
    '**sender -  In,  System.Object
    '**e -  In,  System.Windows.Forms.FormClosingEventArgs
    '**********************************************************************
    Private Sub FRM_LS05_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '============================================================
        Dim strErrMsg As String = ""
        ' The closing process writes state back under the same INI keys that the constructor
        ' reads. The checkboxes are saved as "1" or "0" to match the constructor's exact "0" test,
        ' and the colours are saved as ToArgb text so that Color.FromArgb(CInt(...)) restores the
        ' same colour next time.
        Call FK01_WriteOpeLog("終了", "")
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Left))

        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        If NotReturnedCheck.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "MiHen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "MiHen", "0")
        End If
        If chkIchibuHen.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IchibuHen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IchibuHen", "0")
        End If
        If chkAllHen.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "AllHen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "AllHen", "0")
        End If
        Call FK01_WriteUnyoInfo("LS05", "", "ColorMihen", m_colorMiHen.ToArgb.ToString, strErrMsg)
        Call FK01_WriteUnyoInfo("LS05", "", "ColorIchibuhen", m_colorIchibuHen.ToArgb.ToString, strErrMsg)
        Call FK01_WriteUnyoInfo("LS05", "", "ColorAllhen", m_colorAllHen.ToArgb.ToString, strErrMsg)
        Call FK01_WriteUnyoInfo("LS05", "", "ColorKeikoku", m_colorKeikoku.ToArgb.ToString, strErrMsg)
    End Sub

    Private Sub FRM_LS05_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a dropdown editor is open, so the key stays with that editor. It is
        ' also ignored while the form is disabled during a search or print, which prevents
        ' starting a second run.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                ' Calls the search handler with Nothing arguments; btnSearch_Click does not use
                ' sender or e.
                Call btnSearch_Click(Nothing, Nothing)

            Case Else

        End Select
    End Sub

#Region "スプレッドの項目定義"
    ''' <summary>
    ''' Returns 0 on success and -255 on any failure. A failed style registration exits the Try with
    ''' its message in strErrMsg, which Finally shows. The constructor stops initialising when the
    ''' result is not 0.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try


            ' m_sht caches the active sheet. ShowData, spdMain_CellDoubleClick and the column
            ' setup below all use it.
            m_sht = Me.spdMain.ActiveSheet

            Me.spdMain.SetCursor(FarPoint.Win.Spread.CursorType.Default, Cursors.Default)

            '行の高さ
            m_sht.Rows.Default.Height = 18

            'シートタブの位置
            Me.spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'フォーカスインジケータの設定
            SpdComm.SetFocusIndicator(Me.spdMain)

            '拡張入力
            SpdComm.ChangeInputmap(Me.spdMain)

            '選択方法
            m_sht.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' Single-cell selection in Normal mode allows only one active cell. The double-click
            ' handler reads other columns of e.Row, not a selected range.
            With m_sht.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            '操作モード
            m_sht.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            m_sht.RowHeader.Visible = False

            'スタイル:テキストスタイル -----------------------------------
            '     左寄せ上下中央
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '     右寄せ上下中央
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            'スタイル:数量スタイル --------------------------------------
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                Exit Try
            End If

            ' The purchase data number and detail sequence stay in the grid as hidden columns
            ' because ShowData and the double-click handler need them as keys for each row.
            m_sht.Columns(enmCol_Henk.SirDataNo).Visible = False
            m_sht.Columns(enmCol_Henk.SirMeiSeq).Visible = False

            intRtn = 0


        Catch ex As Exception
            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
#End Region

#Region "画面共通処理"
    ''************************************************************************************************
    '　処理概要：詳細設定をクリック
    ''************************************************************************************************
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        ' A search runs again only when the detail dialog returns OK. The dialog is disposed in
        ' Finally on every path, including cancel and error.
        Dim strErrMsg As String = ""
        Dim frmDialog As SupplierReturnDetailForm = Nothing

        Try

            frmDialog = New SupplierReturnDetailForm

            If frmDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                objStack.GetFrame(0).GetMethod.Name
            ' Restores the form here because a failure may occur after a nested search has
            ' disabled it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            '**LogicError対応↑

        Finally

            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frmDialog IsNot Nothing Then
                frmDialog.Dispose()
                frmDialog = Nothing
            End If

        End Try
    End Sub
    ''************************************************************************************************
    '　処理概要：F1キー（集計）をクリック
    ''************************************************************************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The search runs in this order: validate, log, hide the grid, open a two-step progress
        ' window (fetch, then display), fetch, reject an empty result, render, then check for
        ' cancel. Each Exit Try leaves cleanup to Finally, which closes the progress window if it
        ' is still open and re-enables the form.
        Dim strErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If FncErrCheck() < 0 Then
                Exit Try
            End If

            FK01_WriteOpeLog("集計", "返却予定日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text)

            Me.spdMain.Visible = False

            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetHenkItiranData() < 0 Then
                Exit Try
            End If

            ' An empty result sets a message without rendering. The grid stays hidden and the mode
            ' is unchanged, so F10 is not re-enabled by this run.
            If m_ds.Tables(0).Rows.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            If m_ds.Tables(0).Rows.Count <> 0 Then
                m_frmSyori.SetBarValue(1, 0, 0)
                If ShowData() < 0 Then
                    Exit Try
                End If
                Me.spdMain.Visible = True
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' A cancel pressed during rendering is detected only after ShowData finishes. The
                ' grid is already filled and visible, but the mode switch at the end is skipped.
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
                ' Activating row 0 twice with different scroll targets puts the view at row 0, and
                ' leaves the active cell on the first hidden key column.
                spdMain.ActiveSheet.SetActiveCell(0, enmCol_Henk.SirMeiSeq)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                spdMain.ActiveSheet.SetActiveCell(0, enmCol_Henk.SirDataNo)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)
            End If

            ' On success the progress window is closed here and set to Nothing, so the Finally
            ' block skips its own close.
            Call FK01_FncToTopGamen(Me.Handle, strErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call SubChangeMode(MyMode.Display)

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 when the conditions pass and -255 otherwise. A validation failure shows its
    ''' message here, moves focus to the offending control and clears strErrMsg so that Finally does
    ''' not show the same message a second time.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Dates are compared as text, which matches date order only while both boxes use the
            ' same fixed-width format. An empty box skips the range check.
            If Trim(txtHenkYmdFr.Text) <> "" And Trim(txtHenkYmdTo.Text) <> "" AndAlso txtHenkYmdFr.Text > txtHenkYmdTo.Text Then
                Me.ActiveControl = txtHenkYmdTo
                strErrMsg = "返却日の範囲指定が不正です"
            ElseIf NotReturnedCheck.Checked = False And chkIchibuHen.Checked = False And chkAllHen.Checked = False Then
                Me.ActiveControl = NotReturnedCheck
                strErrMsg = "返却状況はどれか１つ以上チェックＯＮにしてください"
            Else
                intRtn = 0
                Exit Try
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrMsg = ""

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Copies the screen conditions into the shared m_Joken object and then rebuilds m_ds through
    ''' ReturnListDataAccess.GetData. PrintCommon later reads the same m_Joken fields to describe
    ''' the search on paper. Returns 0, or -255 on failure or cancel.
    ''' </summary>
    Private Function GetHenkItiranData() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Try

            ' Each checkbox is stored as 1 or 0. PrintCommon tests these for 0 to choose an empty
            ' or a filled box mark.
            If NotReturnedCheck.Checked = True Then
                m_Joken.ChkMiHen = 1
            Else
                m_Joken.ChkMiHen = 0
            End If
            If chkIchibuHen.Checked = True Then
                m_Joken.ChkIchibuHen = 1
            Else
                m_Joken.ChkIchibuHen = 0
            End If
            If chkAllHen.Checked = True Then
                m_Joken.ChkAllHen = 1
            Else
                m_Joken.ChkAllHen = 0
            End If
            ' The date boxes show yyyy/MM/dd; END_YMD is stored as yyyyMMdd.
            m_Joken.HenkYmdFr = Replace(Trim(txtHenkYmdFr.Text), "/", "")
            m_Joken.HenkYmdTo = Replace(Trim(txtHenkYmdTo.Text), "/", "")
            m_Joken.SirDenNo = txtSirDenNo.Text
            ' If BranchComboBox has no selected item, reading Tag throws; the exception is caught
            ' below and the search ends with the message.
            m_Joken.JigyouCd = Trim(BranchComboBox.SelectedItem.Tag)
            m_Joken.TanCd = txtTanCd.Text.Trim()
            m_Joken.SoukoCd = txtSoukoCd.Text.Trim()
            m_Joken.SirskCd = Trim(txtSirskCd.Text)
            m_Joken.ChokusoNm = Trim(txtChokusoNm.Text)
            m_Joken.HinCd = Trim(txtHinCd.Text)
            m_Joken.HinBnrCd1 = Trim(txtHinBnrCd1.Text)

            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result is disposed before the new query, so a failed fetch leaves m_ds
            ' as an empty new DataSet, not the old rows.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            If ReturnListDataAccess.GetData(m_ds, strErrMsg) < 0 Then
                Exit Try
            End If
            ' Marks the fetch step done and pumps messages so that the progress window can repaint
            ' and register a cancel click before rendering starts.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally

            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn
    End Function
    ''' <summary>
    ''' Rows with the same SIR_DATA_NO-SIR_MEI_SEQ key are grouped only when they are adjacent, so
    ''' grouping depends on the order GetData returns. Example with keys (A,1),(A,1),(A,2): rows 0
    ''' and 2 show full details, and row 1 shows only its own return date and quantity on the
    ''' detail-repeat background.
    ''' </summary>
    Private Function ShowData() As Integer


        Dim strErrMsg As String = ""
        Dim tbl As DataTable
        Dim intRtn As Integer = -255
        Dim i As Integer
        Dim sirDataNoSeq As String = ""

        Try


            m_sht.RowCount = 0
            m_sht.Visible = True


            tbl = m_ds.Tables(0)

            With m_sht
                .RowCount = 0
                .RowCount = tbl.Rows.Count

                ' Applies the text style to the whole grid and then overrides the three quantity
                ' columns with the quantity style, so their values render as right-aligned
                ' numbers.
                .Cells(0, enmCol_Henk.SirDataNo, (.RowCount - 1), (.ColumnCount - 1)).StyleName = C_STYLENAME_TEXT
                .Cells(0, enmCol_Henk.SirSur, (.RowCount - 1), enmCol_Henk.SirSur).StyleName = C_STYLENAME_SUR
                .Cells(0, enmCol_Henk.HenkZan, (.RowCount - 1), enmCol_Henk.HenkZan).StyleName = C_STYLENAME_SUR
                .Cells(0, enmCol_Henk.HenkSur, (.RowCount - 1), enmCol_Henk.HenkSur).StyleName = C_STYLENAME_SUR

                For i = 0 To tbl.Rows.Count - 1

                    ' The hidden key columns are filled on every row, including continuation rows,
                    ' so a double-click on any row still has a purchase data number.
                    .Cells(i, enmCol_Henk.SirDataNo).Text = tbl.Rows(i)("SIR_DATA_NO").ToString
                    .Cells(i, enmCol_Henk.SirMeiSeq).Text = tbl.Rows(i)("SIR_MEI_SEQ").ToString

                    If sirDataNoSeq = "" Or sirDataNoSeq <> tbl.Rows(i)("SIR_DATA_NO").ToString & "-" & tbl.Rows(i)("SIR_MEI_SEQ").ToString Then
                        'スプレッド表示
                        '返却状況
                        If CInt(tbl.Rows(i)("HEN_STATE_KBN")) = 0 Then
                            .Cells(i, enmCol_Henk.HenState).Text = "未返却"
                            .Cells(i, enmCol_Henk.HenState, i, enmCol_Henk.HenkZan).ForeColor = m_colorMiHen
                        ElseIf CInt(tbl.Rows(i)("HEN_STATE_KBN")) = 1 Then
                            .Cells(i, enmCol_Henk.HenState).Text = "一部返却済"
                            .Cells(i, enmCol_Henk.HenState, i, enmCol_Henk.HenkZan).ForeColor = m_colorIchibuHen
                        Else
                            .Cells(i, enmCol_Henk.HenState).Text = "全数返却済"
                            .Cells(i, enmCol_Henk.HenState, i, enmCol_Henk.HenkZan).ForeColor = m_colorAllHen
                        End If
                        '仕入伝票No
                        .Cells(i, enmCol_Henk.SirDenNo).Text = tbl.Rows(i)("DEN_NO").ToString
                        '行No
                        .Cells(i, enmCol_Henk.LineNo).Value = CInt(tbl.Rows(i)("LINE_NO"))
                        '仕入先ｺｰﾄﾞ
                        .Cells(i, enmCol_Henk.SirskCd).Text = tbl.Rows(i)("SIRSK_CD").ToString
                        '仕入先略名
                        .Cells(i, enmCol_Henk.SirskRm).Text = tbl.Rows(i)("SIRSK_RM").ToString
                        '直送先名１
                        .Cells(i, enmCol_Henk.ChokusoNm1).Text = tbl.Rows(i)("CHOKUSO_NM1").ToString
                        '事業所
                        .Cells(i, enmCol_Henk.JigyouRm).Text = tbl.Rows(i)("JIGYOU_RM").ToString
                        '納品日
                        .Cells(i, enmCol_Henk.HaitYmd).Text = Com06_DayFmt(tbl.Rows(i)("HAIT_YMD").ToString)
                        '配区
                        .Cells(i, enmCol_Henk.HaitKbnNm).Text = tbl.Rows(i)("HAIT_KBN_NM").ToString
                        '商品ｺｰﾄﾞ
                        .Cells(i, enmCol_Henk.HinCd).Text = tbl.Rows(i)("HIN_CD").ToString
                        '品名
                        .Cells(i, enmCol_Henk.HinNm1).Text = tbl.Rows(i)("HIN_NM1").ToString
                        '倉庫略名
                        .Cells(i, enmCol_Henk.SoukoRm).Text = tbl.Rows(i)("SOUKO_RM").ToString
                        '返区
                        .Cells(i, enmCol_Henk.HenkKbnNm).Text = tbl.Rows(i)("HENK_KBN_NM").ToString
                        '返却予定日
                        .Cells(i, enmCol_Henk.HenkYoteiYmd).Text = Com06_DayFmt(tbl.Rows(i)("HENK_YOTEI_YMD").ToString)
                        '入荷数
                        .Cells(i, enmCol_Henk.SirSur).Value = CDec(tbl.Rows(i)("SIR_SUR"))
                        '未返却数
                        .Cells(i, enmCol_Henk.HenkZan).Value = CDec(tbl.Rows(i)("HENK_ZAN"))

                        '警告色（条件貼付　未返却、一部返却の場合）
                        If (CInt(tbl.Rows(i)("HEN_STATE_KBN")) = 0 Or CInt(tbl.Rows(i)("HEN_STATE_KBN")) = 1) And tbl.Rows(i)("HENK_YOTEI_YMD").ToString < Now.ToString("yyyyMMdd") And CDec(tbl.Rows(i)("HENK_ZAN")) > 0 Then
                            .Cells(i, enmCol_Henk.HenState, i, enmCol_Henk.HenkZan).ForeColor = m_colorKeikoku

                        End If

                    Else
                        '最初の行と同じ仕入データ番号−仕入明細Seqの場合、２行目以降の返却情報は非表示に
                        .Cells(i, enmCol_Henk.HenState).Text = ""
                        .Cells(i, enmCol_Henk.SirDenNo).Text = ""
                        .Cells(i, enmCol_Henk.LineNo).Value = ""
                        .Cells(i, enmCol_Henk.SirskCd).Text = ""
                        .Cells(i, enmCol_Henk.SirskRm).Text = ""
                        .Cells(i, enmCol_Henk.ChokusoNm1).Text = ""
                        .Cells(i, enmCol_Henk.JigyouRm).Text = ""
                        .Cells(i, enmCol_Henk.HaitYmd).Text = ""
                        .Cells(i, enmCol_Henk.HaitKbnNm).Text = ""
                        .Cells(i, enmCol_Henk.HinCd).Text = ""
                        .Cells(i, enmCol_Henk.HinNm1).Text = ""
                        .Cells(i, enmCol_Henk.SoukoRm).Text = ""
                        .Cells(i, enmCol_Henk.HenkKbnNm).Text = ""
                        .Cells(i, enmCol_Henk.HenkYoteiYmd).Text = ""
                        .Cells(i, enmCol_Henk.SirSur).Text = ""
                        .Cells(i, enmCol_Henk.HenkZan).Text = ""

                        .Cells(i, enmCol_Henk.HenState, i, enmCol_Henk.HenkZan).BackColor = m_colorMeiKo
                    End If

                    '返却日
                    If CInt(tbl.Rows(i)("HEN_STATE_KBN")) = 0 Then
                        .Cells(i, enmCol_Henk.HenkYmd).Text = ""
                        .Cells(i, enmCol_Henk.HenkSur).Text = ""
                        .Cells(i, enmCol_Henk.HenkYmd, i, enmCol_Henk.HenkSur).BackColor = m_colorMeiHenNashi
                    Else
                        .Cells(i, enmCol_Henk.HenkYmd).Text = Com06_DayFmt(tbl.Rows(i)("HENK_YMD").ToString)
                        '返却数
                        .Cells(i, enmCol_Henk.HenkSur).Value = CDec(tbl.Rows(i)("HENK_SUR"))
                    End If

                    .Cells(i, enmCol_Henk.HenState).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.SirDenNo).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.LineNo).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Cells(i, enmCol_Henk.SirskCd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.SirskRm).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.ChokusoNm1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.JigyouRm).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

                    .Cells(i, enmCol_Henk.HaitYmd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Cells(i, enmCol_Henk.HaitKbnNm).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Cells(i, enmCol_Henk.HinCd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.HinNm1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.SoukoRm).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Cells(i, enmCol_Henk.HenkKbnNm).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Cells(i, enmCol_Henk.HenkYoteiYmd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Cells(i, enmCol_Henk.SirSur).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Cells(i, enmCol_Henk.HenkZan).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Cells(i, enmCol_Henk.HenkYmd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                    .Cells(i, enmCol_Henk.HenkSur).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right

                    ' Key of the row just written. The next row compares against it to decide
                    ' whether it continues the same purchase detail.
                    sirDataNoSeq = tbl.Rows(i)("SIR_DATA_NO").ToString & "-" & tbl.Rows(i)("SIR_MEI_SEQ").ToString

                Next
            End With

            ' Display mode enables F10 and makes the grid visible and focused.
            Call SubChangeMode(MyMode.Display)

            intRtn = 0

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Each case sets the F5–F11 buttons explicitly, and only Display enables F10 (print). An
    ''' unknown mode value builds a message but still falls through to store it in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode

                Case MyMode.InitErr

                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtHenkYmdFr

                Case MyMode.Display

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else

                    strErrMsg = "入力パラメータが不正です。" & vbCrLf &
                                  "PI_Mode = " & CStr(PI_Mode) &
                                  "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
           objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
           objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub txtHenkYmdFr_Validated(sender As Object, e As EventArgs) Handles txtHenkYmdFr.Validated
        With Me.txtHenkYmdFr
            With Me.txtHenkYmdTo
                ' Both With blocks resolve inner members to txtHenkYmdTo. If the end date is empty
                ' or earlier than the start date, it is set to the start date, so leaving the
                ' start box never leaves an inverted range.
                If Trim(.Text) < Trim(Me.txtHenkYmdFr.Text) Then
                    .Text = Me.txtHenkYmdFr.Text
                End If
            End With
        End With
    End Sub
    ''' <summary>
    ''' Starts the entry program for the clicked row and then waits for it to register. The chosen
    ''' program depends only on the state cell text, and the key is read from the hidden columns.
    ''' The form is disabled only after the permission and key checks pass, and Finally re-enables
    ''' it on every path.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        'SPREADのセルダブルクリック処理（仕入入力または返却入力を開く）

        Dim wkHandle As IntPtr
        Dim strErrMsg As String = ""

        Try

            Dim intRet As Integer
            Dim strExeKidou As String
            Dim strErrCode As String
            Dim strErrPgId As String
            Dim strKeyDateiNo As String
            Dim strKeyMeiSeq As String
            Dim strKeyPgId As String
            Dim strExeName As String
            Dim strYobidasiPgNm As String


            ' Not-returned rows open purchase entry with the data number only. Every other row,
            ' including blank continuation rows, opens return entry with both the data number and
            ' the detail sequence.
            If m_sht.Cells(e.Row, enmCol_Henk.HenState).Text = "未返却" Then
                If FK01_Kengen_CanUse(m_nKyokaKbn_Sir) = False Then
                    Exit Try
                End If
                strKeyPgId = C_SIR_PGID
                strExeName = m_exePath_Sir
                strYobidasiPgNm = "仕入入力"
                strKeyDateiNo = spdMain.ActiveSheet.Cells(e.Row, enmCol_Henk.SirDataNo).Text.Trim()
                If strKeyDateiNo = "" Then
                    Exit Try
                End If
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                ' Command line passed to the child program: company, user, terminal, terminal
                ' name, the flag "0", the mode word, then the key values, all separated by spaces.
                strExeKidou = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & _
                                 "0 即時修正 " & strKeyDateiNo

            Else
                If FK01_Kengen_CanUse(m_nKyokaKbn_Hen) = False Then
                    Exit Try
                End If
                strKeyPgId = C_HEN_PGID
                strExeName = m_exePath_Hen
                strYobidasiPgNm = "仕入返却入力"
                strKeyDateiNo = spdMain.ActiveSheet.Cells(e.Row, enmCol_Henk.SirDataNo).Text.Trim()
                If strKeyDateiNo = "" Then
                    Exit Try
                End If
                strKeyMeiSeq = spdMain.ActiveSheet.Cells(e.Row, enmCol_Henk.SirMeiSeq).Text.Trim()
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                strExeKidou = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & _
                                "0 即時修正 " & strKeyDateiNo & " " & strKeyMeiSeq
            End If

            intRet = FK01_FncCheckHyojiPG(strKeyPgId, wkHandle, strErrMsg)
            If intRet < 0 Then
                Exit Try
            End If


            ' Return value 15 is treated as "already on screen"; the user must close that window
            ' before a new one can be launched.
            If intRet = 15 Then
                '表示中
                Call MessageBox.Show(strYobidasiPgNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            Else
                '表示していない
            End If

            strErrCode = ""
            strErrPgId = ""
            ' A positive result means another terminal holds the program. The message names the
            ' program ID that is holding it. A negative result exits with the message already set
            ' by the call.
            intRet = FK01_FncEntry_PGID(strKeyPgId, strErrCode, strErrPgId, strErrMsg, False)
            If intRet <> 0 Then
                If intRet > 0 Then
                    strErrMsg = "他の端末で 『" & strErrPgId & "』 が起動されているため、" & vbCrLf &
                                "この端末で 『" & strYobidasiPgNm & "』 を起動することはできません。"
                End If
                Exit Try
            End If

            Dim objSyori As Process
            ' The Process object is disposed right away because only the started program's own
            ' registration, polled below, is used afterwards.
            objSyori = Process.Start(strExeName, strExeKidou)
            If objSyori Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Try
            End If
            objSyori.Dispose()

            '入力画面が起動するまで待つ
            Dim intLoop As Integer = 0

            ' Polls every 100 ms. Return 0 ends the wait. Each 15 counts as one retry, and the
            ' loop gives up silently after the 51st, roughly five seconds. Any other result exits
            ' through the error path.
            While (True)

                System.Threading.Thread.Sleep(100)
                intRet = Me.ReadPgHandle(strKeyPgId, strErrMsg)
                Select Case intRet
                    Case 0         '更新完了
                        Exit While
                    Case 15    'データなし
                        intLoop = intLoop + 1
                        If intLoop <= 50 Then
                            '引き続き待つ
                        Else
                            Exit While
                        End If
                    Case Else
                        Exit Try
                End Select
            End While

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default


            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub
    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a nonzero HWND for the program ID, terminal and company; 15
    ''' when ExecuteAdapter reports Com01Err.Inv; and -255 on a read error or exception. The poll
    ''' loop in spdMain_CellDoubleClick uses these codes to decide whether to keep waiting.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""      'エラーメッセージ
            PI_PgId = Trim(PI_PgId)

            Dim intRet As Com01Def.Com01Err
            PO_ErrMsg = ""

            'パラメータチェック
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If


            'データ存在チェック
            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Single quotes inside each value are doubled so that the quoted SQL literal stays
            ' closed.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            intRet = gcnnMain.ExecuteAdapter(strSql, ds)

            If intRet < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf intRet = Com01Def.Com01Err.Inv Then
                intRtn = 15    '該当データなし
                Exit Try
            End If
            intRtn = 0         '正常終了

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function


#End Region

#Region "終了処理"
    ''' <summary>
    ''' Left empty; SubChangeMode sets F5–F9 and F11 OutOfUse in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
        'F6が押された時の処理
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub
    ''' <summary>
    ''' Printing order: choose a printer, temporarily make it the Windows default, build the report
    ''' through PrintCommon, then preview it or print it directly. Finally always restores
    ''' gstrDefaultPrinterNm, closes any progress window left by a failed PrintCommon, and
    ''' re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        'F10が押された時の処理

        Dim strErrMsg As String = ""

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", "返却予定日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text)

            'プレビューあり=なし
            Dim strZenkaiPrinterName As String = ""     'INIファイルに書き込まれていたプリンター名
            Dim bIsWan As Boolean = False               'WAN版プリンタならTrue
            Dim strWanPrinterName As String = ""        'WAN版ならプレビューなしの場合に印刷で使われる名称
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterName)

            Dim strFinalUsePrinter As String = ""       'フォーム側で最後に使用するプリンター

            ' Printer selection tries the INI-saved printer through Com02_CheckWanPrinter first
            ' and then the WAN name it returns. Printing stops only when both are empty and
            ' preview is off; with preview on, an empty printer name is allowed.
            strFinalUsePrinter = Com02_CheckWanPrinter(strZenkaiPrinterName, strWanPrinterName, bIsWan)

            '有効なプリンタがない場合
            If strFinalUsePrinter = "" Then

                strFinalUsePrinter = strWanPrinterName

                If chkPreview.Checked = False And strFinalUsePrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                   "プリンタを設定してください", C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK)
                    ' Exit Sub inside the Try still runs Finally, so the default printer and the
                    ' form state are restored here as well.
                    Exit Sub
                End If
            End If

            FK01_SetDefaultPrinter(strFinalUsePrinter)

            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Try
            End If
            ' The preview form receives the document by the report name given to Report.Start in
            ' PrintData, so both places must use the same C_XLS_SHEET_NM_HEN name.
            Dim frmPrev As New FRM_COM01_Preview(C_XLS_SHEET_NM_HEN, gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM_HEN, strFinalUsePrinter, True)
            frmPrev.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_HEN))
            If chkPreview.Checked = True Then
                frmPrev.ShowDialog(Me)
            Else
                frmPrev.PrintDirect()
            End If

            frmPrev.Dispose()
            frmPrev = Nothing

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Protected Overrides Sub SubF11Syori()
    End Sub
    ''' <summary>
    ''' Builds the report without showing errors itself; it returns -255 with PO_ErrMsg set and
    ''' leaves the message to the caller. The progress window is closed here only on success;
    ''' otherwise the caller's Finally closes it.
    ''' </summary>
    Protected Function PrintCommon(PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            m_prtJoken.Length = 0
            If m_Joken.ChkMiHen = 0 Then
                m_prtJoken.Append("□未返却 ")
            Else
                m_prtJoken.Append("■未返却 ")
            End If
            If m_Joken.ChkIchibuHen = 0 Then
                m_prtJoken.Append("□一部返却済 ")
            Else
                m_prtJoken.Append("■一部返却済 ")
            End If
            If m_Joken.ChkAllHen = 0 Then
                m_prtJoken.Append("□全数返却済 ")
            Else
                m_prtJoken.Append("■全数返却済 ")
            End If

            m_prtJoken.Append(",返却予定日: " & Com06_DayFmt(m_Joken.HenkYmdFr) & "～" & Com06_DayFmt(m_Joken.HenkYmdTo) & " ")
            m_prtJoken.Append(",仕入伝票No: " & m_Joken.SirDenNo & " ")
            m_prtJoken.Append(",伝票事業所: " & BranchComboBox.Text & " ")
            m_prtJoken.Append(",営業担当者: " & lblTanRm.Text & " ")
            m_prtJoken.Append(",倉庫: " & lblSoukoRm.Text & " ")


            m_prtJoken2.Length = 0
            m_prtJoken2.Append("仕入先: " & txtSirskCd.Text & " " & lblSirskRm.Text & " ")
            m_prtJoken2.Append(",直送先名: " & txtChokusoNm.Text & " を含む ")
            m_prtJoken2.Append(",商品: " & txtHinCd.Text & " " & ProductNameLabel.Text & " ")
            m_prtJoken2.Append("," & gstrHIN_BNR1 & ": " & ProductClass1NameLabel.Text & " ")


            ' The design fields are set just before PrintData because PrintData, KaiPage and
            ' PrintKeisen read them, not the constants.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM_HEN
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            intRtn = 0

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑


        End Try

        Return intRtn
    End Function
    ''' <summary>
    ''' Writes one report row per data row, using the same adjacent-key grouping and colour rules as
    ''' ShowData. KaiPage runs before each row so that a page break happens before the row is
    ''' written. Returns 0, or -255 on failure or cancel.
    ''' </summary>
    Private Function PrintData(PI_ForExcel As Boolean) As Integer

        Dim strErrMsg As String = ""
        Dim tbl As DataTable
        Dim intRtn As Integer = -255
        Dim row As Integer
        Dim sirDataNoSeq As String = ""
        Dim kRowIdx As Integer
        Dim rowNo As String = ""

        Try


            tbl = m_ds.Tables(0)

            With XlsxReport1
                m_frmSyori.SetBarValue(tbl.Rows.Count, 0, 0)

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Report.Start and Report.File begin output from the template set in FileName.
                ' Page.Start opens the design sheet as page "1", and Repeat(1, 60) repeats rows 1
                ' to 60 of the design on each page.
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM_HEN)
                .Report.File()

                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)
                'タイトル名　据置名・・見出し名内容に指定するため
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk


                .Cell("**条件１").Value = m_prtJoken
                '2つ目の条件
                .Cell("**条件２").Value = m_prtJoken2
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**未返却").Value = "未返却文字色"
                .Cell("**未返却").Attr.FontColor = m_colorMiHen
                .Cell("**一部返却済").Value = "一部返却済文字色"
                .Cell("**一部返却済").Attr.FontColor = m_colorIchibuHen
                .Cell("**全数返却済").Value = "全数返却済文字色"
                .Cell("**全数返却済").Attr.FontColor = m_colorAllHen
                .Cell("**返却遅延").Value = "返却遅延文字色"
                .Cell("**返却遅延").Attr.FontColor = m_colorKeikoku

                m_xlsOutRowCount = 0

                For row = 0 To tbl.Rows.Count - 1

                    Call KaiPage(False)
                    kRowIdx = m_xlsOutRowCount

                    ' The quantity formats are set on every row, including continuation rows whose
                    ' quantity cells are left blank.
                    .Cell("**入荷数", 0, kRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**未返却数", 0, kRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**返却数", 0, kRowIdx).Attr.Format = gstrFmtSurSyosuDisp

                    If sirDataNoSeq = "" Or sirDataNoSeq <> tbl.Rows(row)("SIR_DATA_NO").ToString & "-" & tbl.Rows(row)("SIR_MEI_SEQ").ToString Then
                        'エクセル出力
                        rowNo = C_DSN_START_ROW + kRowIdx
                        '返却状況
                        If CInt(tbl.Rows(row)("HEN_STATE_KBN")) = 0 Then
                            .Cell("**返却状況", 0, kRowIdx).Value = "未返却"
                            .Cell("B" & rowNo & ":Q" & rowNo).Attr.FontColor = m_colorMiHen
                        ElseIf CInt(tbl.Rows(row)("HEN_STATE_KBN")) = 1 Then
                            .Cell("**返却状況", 0, kRowIdx).Value = "一部返却済"
                            .Cell("B" & rowNo & ":Q" & rowNo).Attr.FontColor = m_colorIchibuHen
                        Else
                            .Cell("**返却状況", 0, kRowIdx).Value = "全数返却済"
                            .Cell("B" & rowNo & ":Q" & rowNo).Attr.FontColor = m_colorAllHen
                        End If
                        '仕入伝票No
                        .Cell("**仕入伝票No", 0, kRowIdx).Value = tbl.Rows(row)("DEN_NO")
                        '行No
                        .Cell("**行No", 0, kRowIdx).Value = CInt(tbl.Rows(row)("LINE_NO"))
                        '仕入先ｺｰﾄﾞ
                        .Cell("**仕入先コード", 0, kRowIdx).Value = tbl.Rows(row)("SIRSK_CD")
                        '仕入先略名
                        .Cell("**仕入先略名", 0, kRowIdx).Value = tbl.Rows(row)("SIRSK_RM")
                        '直送先名１
                        .Cell("**直送先名１", 0, kRowIdx).Value = tbl.Rows(row)("CHOKUSO_NM1")
                        '事業所
                        If tbl.Rows(row)("JIGYOU_RM").ToString.Trim = "" Then
                            ' An empty branch or warehouse name is written as a single space on
                            ' first rows, while continuation rows receive an empty string.
                            .Cell("**事業所", 0, kRowIdx).Value = " "
                        Else
                            .Cell("**事業所", 0, kRowIdx).Value = tbl.Rows(row)("JIGYOU_RM").ToString
                        End If

                        '納品日
                        .Cell("**納品日", 0, kRowIdx).Value = Com06_DayFmt(tbl.Rows(row)("HAIT_YMD").ToString)
                        '配区
                        .Cell("**配区", 0, kRowIdx).Value = tbl.Rows(row)("HAIT_KBN_NM").ToString
                        '商品ｺｰﾄﾞ
                        .Cell("**商品コード", 0, kRowIdx).Value = tbl.Rows(row)("HIN_CD")
                        '品名
                        .Cell("**品名", 0, kRowIdx).Value = tbl.Rows(row)("HIN_NM1")

                        '倉庫略名
                        If tbl.Rows(row)("SOUKO_RM").ToString.Trim = "" Then
                            .Cell("**倉庫略名", 0, kRowIdx).Value = " "
                        Else
                            .Cell("**倉庫略名", 0, kRowIdx).Value = tbl.Rows(row)("SOUKO_RM").ToString
                        End If

                        '返区
                        .Cell("**返区", 0, kRowIdx).Value = tbl.Rows(row)("HENK_KBN_NM")
                        '返却予定日
                        .Cell("**返却予定日", 0, kRowIdx).Value = Com06_DayFmt(tbl.Rows(row)("HENK_YOTEI_YMD"))
                        '入荷数
                        .Cell("**入荷数", 0, kRowIdx).Value = tbl.Rows(row)("SIR_SUR")
                        '未返却数
                        .Cell("**未返却数", 0, kRowIdx).Value = CDec(tbl.Rows(row)("HENK_ZAN"))

                        '警告色（条件貼付　未返却、一部返却の場合）
                        If (CInt(tbl.Rows(row)("HEN_STATE_KBN")) = 0 Or CInt(tbl.Rows(row)("HEN_STATE_KBN")) = 1) And tbl.Rows(row)("HENK_YOTEI_YMD").ToString < Now.ToString("yyyyMMdd") And CDec(tbl.Rows(row)("HENK_ZAN")) > 0 Then
                            .Cell("B" & rowNo & ":Q" & rowNo).Attr.FontColor = m_colorKeikoku
                        End If
                    Else
                        .Cell("**返却状況", 0, kRowIdx).Value = ""
                        .Cell("**仕入伝票No", 0, kRowIdx).Value = ""
                        .Cell("**行No", 0, kRowIdx).Value = ""
                        .Cell("**仕入先コード", 0, kRowIdx).Value = ""
                        .Cell("**仕入先略名", 0, kRowIdx).Value = ""
                        .Cell("**直送先名１", 0, kRowIdx).Value = ""
                        .Cell("**事業所", 0, kRowIdx).Value = ""
                        .Cell("**納品日", 0, kRowIdx).Value = ""
                        .Cell("**配区", 0, kRowIdx).Value = ""
                        .Cell("**商品コード", 0, kRowIdx).Value = ""
                        .Cell("**品名", 0, kRowIdx).Value = ""
                        .Cell("**倉庫略名", 0, kRowIdx).Value = ""
                        .Cell("**返区", 0, kRowIdx).Value = ""
                        .Cell("**返却予定日", 0, kRowIdx).Value = ""
                        .Cell("**入荷数", 0, kRowIdx).Value = ""
                        .Cell("**未返却数", 0, kRowIdx).Value = ""

                        rowNo = C_DSN_START_ROW + kRowIdx
                        .Cell("B" & rowNo & ":Q" & rowNo).Attr.BackColor = m_colorMeiKo
                    End If

                    '返却日
                    If CInt(tbl.Rows(row)("HEN_STATE_KBN")) = 0 Then
                        .Cell("**返却日", 0, kRowIdx).Value = ""
                        .Cell("**返却数", 0, kRowIdx).Value = ""
                        rowNo = C_DSN_START_ROW + kRowIdx
                        .Cell("R" & rowNo & ":S" & rowNo).Attr.BackColor = m_colorMeiHenNashi
                    Else
                        .Cell("**返却日", 0, kRowIdx).Value = Com06_DayFmt(tbl.Rows(row)("HENK_YMD"))
                        '返却数
                        .Cell("**返却数", 0, kRowIdx).Value = tbl.Rows(row)("HENK_SUR")
                    End If

                    .Cell("**返却状況", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**仕入伝票No", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**行No", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Right_Top
                    .Cell("**仕入先コード", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**仕入先略名", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**直送先名１", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**事業所", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**納品日", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Center_Top
                    .Cell("**配区", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Center_Top
                    .Cell("**商品コード", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**品名", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**倉庫略名", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_General_Left_Top
                    .Cell("**返区", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Center_Top
                    .Cell("**返却予定日", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Center_Top
                    .Cell("**入荷数", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Right_Top
                    .Cell("**未返却数", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Right_Top
                    .Cell("**返却日", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Center_Top
                    .Cell("**返却数", 0, kRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.HAlign_Right_Top

                    ' Borders are drawn before the counter advances, so PrintKeisen frames the row
                    ' that was just written.
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If
                    m_xlsOutRowCount += m_Design_Rows

                    sirDataNoSeq = tbl.Rows(row)("SIR_DATA_NO").ToString & "-" & tbl.Rows(row)("SIR_MEI_SEQ").ToString


                    ' The progress bar maximum was set to the row count, and each row adds one
                    ' step. A cancel ends the loop through the error path, and Finally then closes
                    ' the report.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                .Page.End()
                .Report.End()
            End With

            intRtn = 0

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                               objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                               objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally

            Try
                ' Ends the page and report again so that output is closed after an error; on
                ' success these second calls run after the normal End, and any exception they
                ' raise is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn
    End Function
    ''' <summary>
    ''' Starts a new page when forced or when the next record would reach or pass row 60. With a
    ''' start row of 6 and 1 row per record, the break comes when the counter reaches 54, so each
    ''' page holds 54 records on sheet rows 6 to 59. Returns True only when a break occurred;
    ''' PrintData ignores the result.
    ''' </summary>
    Private Function KaiPage(PI_MustKaiPage As Boolean) As Boolean
        Dim bRtn As Boolean = False
        Dim nextKnsoRow As Integer

        'デザインを元にプリントの空白行を入れるか判定
        nextKnsoRow = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1
            If PI_MustKaiPage = True Or _
               nextKnsoRow >= m_Design_PageRow Or _
               (nextKnsoRow + (m_Design_Rows - 1)) > m_Design_PageRow Then

                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                ' タイトル名
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk

                .Cell("**条件１").Value = m_prtJoken
                '2つ目の条件
                .Cell("**条件２").Value = m_prtJoken2
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**未返却").Value = "未返却文字色"
                .Cell("**未返却").Attr.FontColor = m_colorMiHen
                .Cell("**一部返却済").Value = "一部返却済文字色"
                .Cell("**一部返却済").Attr.FontColor = m_colorIchibuHen
                .Cell("**全数返却済").Value = "全数返却済文字色"
                .Cell("**全数返却済").Attr.FontColor = m_colorAllHen
                .Cell("**返却遅延").Value = "返却遅延文字色"
                .Cell("**返却遅延").Attr.FontColor = m_colorKeikoku

                ' The counter is reset so that the next record is written at the design start row
                ' of the new page.
                m_xlsOutRowCount = 0

                bRtn = True
            End If
        End With

        Return bRtn

    End Function
    ''' <summary>
    ''' Draws thin black borders around the current record row, across design columns 1 to 18. With
    ''' the counter at 0, startRow and endRow are both 6 + 0 - 1 = 5. Returns 0, or -255 after
    ''' showing an error.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Dim startRow As Integer
        Dim endRow As Integer

        Try

            With XlsxReport1
                startRow = m_Design_StartRow + m_xlsOutRowCount - 1
                endRow = startRow + (m_Design_Rows - 1)
                .Pos(1, startRow, m_Design_Cols, endRow).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, startRow, m_Design_Cols, startRow).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, endRow, m_Design_Cols, endRow).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, startRow, 1, endRow).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)

                .Pos(m_Design_Cols, startRow, m_Design_Cols, endRow).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)

            End With
            intRtn = 0

        Catch ex As Exception
            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
           objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
           objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report engine errors are passed to the shared handler together with the report object.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

#Region "起動処理"

    Private Sub txtDenNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtSirDenNo.DropDownOpening
        ' The built-in dropdown is cancelled, and the side button is routed to the F4 lookup
        ' below.
        e.Cancel = True
        Call txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

    ''' <summary>
    ''' Space or F4 opens the purchase-slip lookup unless the box is read-only. On a 0 result, the
    ''' first selected entry's slip number is copied into the box.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSirDenNo.KeyDown
        Dim strErrMsg As String = ""

        Try

            Dim txtDenNo As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If txtDenNo.ReadOnly Then Exit Sub

            Dim lstData As New List(Of FK03Sir.gtypFK03Sir)
            Dim intRtn As Integer

            Select Case e.KeyCode

                Case Keys.Space, Keys.F4
                    e.Handled = True
                    intRtn = FK03Sir.ShowSansyo(Me, lstData, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)
                    If intRtn = 0 Then
                        txtDenNo.Text = lstData(0).DEN_NO
                    End If
            End Select

        Catch ex As Exception

            '**LogicError対応↓
            Dim objStack As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                objStack.GetFrame(0).GetMethod.Name
            '**LogicError対応↑

        Finally
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Walks the given containers recursively through nested Panels and GroupBoxes. It enables
    ''' AllowDrop on the dropdown of every Ctl_GcColorText whose first side button is shown.
    ''' Controls inside other container types are not visited.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        Dim ctl As Control
        Dim i As Integer


        For i = 0 To PI_Container.Length - 1
            For Each ctl In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then

                            If CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren = True Then
                            Call InitChildCtrlAllowDrop(ctl)
                        End If
                End Select
            Next
        Next

    End Sub

    ''' <summary>
    ''' Shared by the four colour swatches. After the dialog, all four colour fields are re-read
    ''' from the labels, so the fields always match the swatches. New colours apply to the next
    ''' search or print and are saved on close.
    ''' </summary>
    Private Sub lblColorMihen_Click_1(sender As Object, e As EventArgs) Handles lblColorMihen.Click, lblColorIchibuhen.Click, lblColorAllhen.Click, lblColorKeikoku.Click
        Dim label As Label = CType(sender, Label)
        Dim dialog As New ColorDialog()
        dialog.Color = CType(sender, Label).BackColor
        If (dialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            label.BackColor = dialog.Color
        End If
        m_colorMiHen = lblColorMihen.BackColor
        m_colorIchibuHen = lblColorIchibuhen.BackColor
        m_colorAllHen = lblColorAllhen.BackColor
        m_colorKeikoku = lblColorKeikoku.BackColor
    End Sub

#End Region

    ''' <summary>
    ''' Screen states handled by SubChangeMode.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Display = 2
    End Enum

    ''' <summary>
    ''' Zero-based spread column indexes, in display order. The two hidden key columns come first,
    ''' ListEnd equals the 20 data columns, and the order must match the spread's column layout.
    ''' </summary>
    Private Enum enmCol_Henk As Integer
        SirDataNo = 0
        SirMeiSeq = 1
        HenState = 2
        SirDenNo = 3
        LineNo = 4
        SirskCd = 5
        SirskRm = 6
        ChokusoNm1 = 7
        JigyouRm = 8
        HaitYmd = 9
        HaitKbnNm = 10
        HinCd = 11
        HinNm1 = 12
        SoukoRm = 13
        HenkKbnNm = 14
        HenkYoteiYmd = 15
        SirSur = 16
        HenkZan = 17
        HenkYmd = 18
        HenkSur = 19
        ListEnd = 20
    End Enum

    Private Enum SheetKind As Integer
        Henk = 0
        Sirsk = 1
        Product = 2
    End Enum

    ''' <summary>
    ''' Has one integer field for each enmCol_Henk member, with the same names.
    ''' </summary>
    Private Structure typColIdx
        Public SirDataNo As Integer
        Public SirMeiSeq As Integer
        Public HenState As Integer
        Public SirDenNo As Integer
        Public LineNo As Integer
        Public SirskCd As Integer
        Public SirskRm As Integer
        Public ChokusoNm1 As Integer
        Public JigyouRm As Integer
        Public HaitYmd As Integer
        Public HaitKbnNm As Integer
        Public HinCd As Integer
        Public HinNm1 As Integer
        Public SoukoRm As Integer
        Public HenkKbnNm As Integer
        Public HenkYoteiYmd As Integer
        Public SirSur As Integer
        Public HenkZan As Integer
        Public HenkYmd As Integer
        Public HenkSur As Integer
        Public ListEnd As Integer
    End Structure

End Class
