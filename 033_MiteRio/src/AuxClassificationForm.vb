
' Maintains a group of small code-and-name master tables from one editable grid: customer and
' supplier classifications, three item classification levels, delivery and return kinds for sales
' and purchases, warehouse classifications, districts, units, honorifics, payment methods and
' purposes. A radio button picks the target, FncShowItiran loads it on bgWorkerHyoji into
' m_bnrData, and the completion handler lays out columns, fills rows and sets cell locks. One
' floating editor control sits over the current cell, and committing it marks the row changed and
' enables F5. F5 validates with an FncErrCheck function, then bgWorkerKousin turns rows into add,
' update and delete records, writes them in one transaction per target and reloads. F10 exports
' the current master to an Excel workbook.
Imports GrapeCity.Win.Editors
Imports MiteRio.MstDef
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Drawing
Imports System.Windows.Forms
Imports FarPoint.Win
Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FK01
Imports System.IO
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Events
Imports GrapeCity.Win.Editors.Events
Imports OfficeOpenXml


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    '--- 定数定義 ---
    Const C_WIDTH_NM_BNR As Integer = 95    '区分名称カラム幅
    ''' <summary>
    ''' Name-column width for the three item classification levels. Other targets use C_WIDTH_NM_BNR
    ''' (95), except honorifics and payment methods, which bgWorkerHyoji_RunWorkerCompleted sets to
    ''' a literal 55.
    ''' </summary>
    Const C_WIDTH_NM_HIN_BNR As Integer = 150   '品目分類名称カラム幅
    ''' <summary>
    ''' Panel2 height while the parent-code panels for the second and third item levels are visible.
    ''' C_HEIGHT_PNL_HIHYOJI (95) is the height with them hidden; FncShowItiran_State writes that 95
    ''' as a literal instead of using the constant.
    ''' </summary>
    Private Const C_HEIGHT_PNL_HYOJI As Integer = 130
    Private Const C_HEIGHT_PNL_HIHYOJI As Integer = 95
    ''' <summary>
    ''' Named grid styles. SetSpdDefine registers them once and cell ranges then pick them up by
    ''' StyleName, so these strings are the only link between registration and use and must not
    ''' differ between the two.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>
    ''' Template workbook that SubF10Syori looks for under FK01.gstrXlsDirNm; if the file is not
    ''' there the export stops with a message before any dialog opens.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_補助分類登録.txt"                       '使用しない
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_補助分類登録Exp.txt"             '使用しない
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    '--- メンバー変数 ---
    Private m_bnrData As List(Of MstDef.gtypBnr)   '区分データ
    ''' <summary>
    ''' Data managers, one per master, all created in the constructor on the shared FK01.gcnnMain
    ''' connection. They supply the list fetch used by bgWorkerHyoji, the single-code lookups used
    ''' by the duplicate checks, the Excel fetches, and the m_Com01 transaction plus the insert,
    ''' update and delete calls used by the WriteList functions.
    ''' </summary>
    Private _deliveryReturnManager As CLS_M31_TokskBnr
    Private _supplierCategory As CLS_M41_SirskBnr
    Private _itemClassManager As CLS_M51_HinBnr
    Private _distribution As CLS_M37_Haihen
    Private _warehouseCategory As CLS_M49_SoukoBnr
    Private _region As CLS_M27_Tiku
    Private m_clsTani As CLS_M21_Tani
    Private m_clsKeisyo As CLS_M22_Keisyo
    Private m_clsSiharai As CLS_M70_Siharai       '20250115
    Private m_clsMokuteki As CLS_M71_Mokuteki     '20250314
    ''' <summary>
    ''' Currently shown target. Its numeric value indexes m_bnrRad and picks the branch in the load
    ''' worker, completion handler, checks, save worker and export. It changes only in
    ''' FncShowItiran_State and the constructor's default flow in Load.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo
    ''' <summary>
    ''' Which sheet FncShowItiran activates: SheetKind.Region for districts, SheetKind.Bnr for all
    ''' other targets. It keeps its default of Bnr until FncShowItiran_State first runs, which is
    ''' the right sheet for the customer classification loaded in Load.
    ''' </summary>
    Private m_curSht As SheetKind
    ''' <summary>
    ''' Row and column the editor belongs to, updated by ShowEditor and read by ResizeEditor,
    ''' CellUpdateFromEditor, SetEditor and the key handler. FormClosing and SubF6Syori fall back to
    ''' row 0 and the code column when m_curRow is negative.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Control currently floating over the grid as the cell editor, or Nothing when the current
    ''' cell is not editable for this user. HideEditor writes its value back and sets it to Nothing
    ''' again.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set on MouseDown and cleared on cell entry, cell exit and grid entry, so spdMaster_Enter
    ''' hands focus to the editor only when the grid was reached by keyboard.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Column indexes of the change flag, delete checkbox, code, name, registration date and update
    ''' counter for the current target, set per target in bgWorkerHyoji_RunWorkerCompleted. A blank
    ''' registration-date cell is what marks a row as not yet saved, and the lock, editor, check and
    ''' save routines all test it.
    ''' </summary>
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer     '20240918
    Private m_cntCol As Integer     '20240918
    Private m_mode As MyMode
    ''' <summary>
    ''' Back colour of the chosen target's radio button; every other radio is set back to
    ''' FK01.gcolorButtonBack.
    ''' </summary>
    Private m_colorSelected As System.Drawing.Color = Color.DarkSlateBlue
    ''' <summary>
    ''' Target radios indexed by enmTaisyo value, filled in the constructor, so
    ''' m_bnrRad(m_curTaisyo) is always the radio of the current target as long as the enum values
    ''' and array slots stay aligned.
    ''' </summary>
    Private m_bnrRad(14) As RadioButton
    ''' <summary>
    ''' Active grid sheet. FncShowItiran refetches it after switching ActiveSheetIndex, so code must
    ''' not cache a sheet reference across target changes.
    ''' </summary>
    Private _sheet As SheetView
    ''' <summary>
    ''' Export column list, rebuilt by CreateKoumokuList before each F10 export and handed to the
    ''' Excel writers, which take headers and dataset column names from it.
    ''' </summary>
    Private m_List As List(Of gtypMstListKoumoku) = New List(Of gtypMstListKoumoku)

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Builds the form: copies the three item-level captions from FK01 into the radios and labels,
    ''' clears the parent-code boxes, hides their panels, registers grid styles, creates the data
    ''' managers and fills m_bnrRad. An exception is shown and sets DialogResult to Abort; a failing
    ''' SetSpdDefine returns early with no managers created, and its own message has already been
    ''' shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim errMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False
            ' Permission flags for view, add, edit and delete. Add gates new rows and editing
            ' unsaved rows, edit gates editing saved rows, delete opens the delete column, and
            ' view is only tested with edit and delete when deciding whether loaded rows are
            ' shown.
            MDL_M21_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            MDL_M21_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M21_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M21_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)
            ' Z-order also sets the order in which WinForms docks controls, so these calls decide
            ' how the fixed panels and the Fill-docked grid share the client area.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ItemBannerRadio1.Text = FK01.gstrHIN_BNR1
            ItemBannerRadio2.Text = FK01.gstrHIN_BNR2
            ItemBannerRadio3.Text = FK01.gstrHIN_BNR3
            lblHinBnr1Title.Text = FK01.gstrHIN_BNR1
            txtHinBnrCd1.Text = ""
            ItemBanner1NameLabel.Text = ""
            lblHinBnr2Title.Text = FK01.gstrHIN_BNR2
            txtHinBnrCd2.Text = ""
            ItemBanner2NameLabel.Text = ""
            txtHinBnrCd1.ReadOnly = False
            txtHinBnrCd2.ReadOnly = False
            ItemBanner1Panel.Visible = False
            ItemBanner1Panel.Enabled = False
            ItemBanner2Panel.Visible = False
            ItemBanner2Panel.Enabled = False
            ' The parent-code panels start hidden at the short panel height; FncShowItiran_State
            ' shows one or both of them for the second and third item levels.
            Panel2.Height = C_HEIGHT_PNL_HIHYOJI
            spdMaster.Dock = DockStyle.Fill
            ' Styles must be registered before any row is styled. On failure the constructor
            ' leaves here without creating managers or filling m_bnrRad.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            ' Every manager gets the same main connection, so each one's m_Com01 transaction is
            ' opened on that shared connection.
            _deliveryReturnManager = New CLS_M31_TokskBnr(FK01.gcnnMain)
            _supplierCategory = New CLS_M41_SirskBnr(FK01.gcnnMain)
            _itemClassManager = New CLS_M51_HinBnr(FK01.gcnnMain)
            _distribution = New CLS_M37_Haihen(FK01.gcnnMain)
            _warehouseCategory = New CLS_M49_SoukoBnr(FK01.gcnnMain)
            _region = New CLS_M27_Tiku(FK01.gcnnMain)
            m_clsTani = New CLS_M21_Tani(FK01.gcnnMain)
            m_clsKeisyo = New CLS_M22_Keisyo(FK01.gcnnMain)
            m_clsSiharai = New CLS_M70_Siharai(FK01.gcnnMain)
            m_clsMokuteki = New CLS_M71_Mokuteki(FK01.gcnnMain)
            m_bnrData = New List(Of MstDef.gtypBnr)
            ' Slot number must equal the enmTaisyo value of each target, for example radSiharai at
            ' 9 and BannerRadioSo at 10 match Siharai = 9 and SoBnr = 10, so m_bnrRad(m_curTaisyo)
            ' and the recolouring loop in radTaisyo1_CheckedChanged reach the right radio.
            m_bnrRad(0) = BannerRadioTk
            m_bnrRad(1) = BannerRadioSk
            m_bnrRad(2) = ItemBannerRadio1
            m_bnrRad(3) = ItemBannerRadio2
            m_bnrRad(4) = ItemBannerRadio3
            m_bnrRad(5) = radHaitatu
            m_bnrRad(6) = ReturnRadio
            m_bnrRad(7) = radHaitatuSir
            m_bnrRad(8) = ReturnSirRadio
            m_bnrRad(9) = radSiharai
            m_bnrRad(10) = BannerRadioSo
            m_bnrRad(11) = DeliveryRadio
            m_bnrRad(12) = radTani
            m_bnrRad(13) = radKeisyo
            m_bnrRad(14) = radMokuteki
        Catch ex As Exception
            ' Error text is the exception message plus the reflected type and method name of this
            ' frame; Finally shows it and aborts the dialog.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this program as the active one, binds keyboard shortcuts, restores the saved
    ''' window state and size from the program's ini file, then loads the customer classification
    ''' list. A negative result from FK01_UpdateActivePG skips everything, and Finally shows
    ''' whatever message that call put in errMsg.
    ''' </summary>
    Private Sub FRM_M21_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim errMsg As String = ""
        Dim iniValue As String = ""
        Try
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, errMsg) < 0 Then
                Exit Sub
            End If
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranCd", "txtItiranTanCd", "txtItiranNm", "txtHinBnrCd1", "txtHinBnrCd2"}, True)
            ' Stored values are FormWindowState numbers (Normal 0, Minimized 1, Maximized 2). A
            ' stored "2" maximizes, "0" restores the saved width and height, and "1" leaves both
            ' size and state at their designer values. The size keys are read only on the
            ' non-maximized path.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", iniValue) = 0 And iniValue <> "" Then
                If CInt(iniValue) = FormWindowState.Maximized Then
                    WindowState = FormWindowState.Maximized
                ElseIf iniValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniValue) = 0 And iniValue <> "" Then
                        Me.Width = CInt(iniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniValue) = 0 And iniValue <> "" Then
                        Me.Height = CInt(iniValue)
                    End If
                End If
            End If
            ' FncShowItiran_State is not called here, so panels stay as the constructor left them
            ' and m_curSht is still its default Bnr, the sheet this target uses.
            m_curTaisyo = enmTaisyo.TkBnr
            FncShowItiran(enmTaisyo.TkBnr)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An enabled F5 button doubles as the unsaved-changes flag, since SubChangeMode enables it on
    ''' the first edit and Init mode disables it. Declining the prompt cancels the close and reopens
    ''' the editor on the current cell, or on row 0's code column when no cell was recorded.
    ''' Otherwise the close is logged and the window state and size are stored for the next Load.
    ''' </summary>
    Private Sub FRM_M21_001_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If btnF5.Enabled AndAlso MessageBox.Show("終了してよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            e.Cancel = True
            If m_curRow < 0 Then
                ShowEditor(0, m_cdCol)
                Exit Sub
            End If
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If
        FK01.FK01_WriteOpeLog("終了", "")
        ' Width and height are stored even when the window is maximized; Load reads them back only
        ' for a stored normal state, so a maximized window reopens maximized and a normal one at
        ' its last size.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(WindowState)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
    End Sub

    ''' <summary>
    ''' Prepares spdMaster once: caches the active sheet, applies the shared focus and input-map
    ''' settings, forces single-cell selection with R1C1 references on every sheet, registers the
    ''' four named styles and hides column 0 on both sheets. Returns 0 on success or -255 when a
    ''' style registration fails or an exception occurs; any message is shown here rather than
    ''' passed up.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim errMsg As String = ""
        Dim ret As Integer = -255
        Try
            _sheet = spdMaster.ActiveSheet
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)
            SpdComm.ChangeInputmap(spdMaster)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' Sheets 0 and 1 are the two SheetKind selects between: the classification layout and
            ' the district layout.
            spdMaster.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMaster.Sheets(1).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            For k As Integer = 0 To spdMaster.Sheets.Count - 1
                With spdMaster.Sheets(k).Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With
                spdMaster.Sheets(k).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            Next
            ' Each registration returns non-zero on failure; Exit Try then skips the remaining
            ' setup and leaves ret at -255.
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, errMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, errMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, errMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, errMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ' Column 0 holds the change flag, set to "1" by CellUpdateFromEditor and read by every
            ' check and save routine; it is hidden on both sheets.
            spdMaster.Sheets(0).Columns(0).Visible = False
            spdMaster.Sheets(1).Columns(0).Visible = False
            ret = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Sets editability of rows PI_FirstRow to PI_LastRow from the current target, the permission
    ''' flags and whether PI_FirstRow's registration-date cell is blank; that single row decides the
    ''' state for the whole range. Returns 0, or -255 with PO_ErrMsg filled when an exception
    ''' occurs.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim lockStartCol As Integer
        Dim lockEndCol As Integer
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            ' Delivery and return kinds cannot be deleted, so their delete column is locked and
            ' skipped whatever the user's permissions, matching the hint ShowSetumei shows for
            ' them.
            If m_curTaisyo = enmTaisyo.Haitatu Or m_curTaisyo = enmTaisyo.HaitatuSir Or m_curTaisyo = enmTaisyo.Henkyaku Or m_curTaisyo = enmTaisyo.HenkyakuSir Then
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            ElseIf MDL_M21_Main.m_kengenDel Or _sheet.Cells(PI_FirstRow, m_trkCol).Text = "" Then
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.Editable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = False
            Else
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            End If
            ' And binds tighter than Or, so the test reads (add permission And unsaved row) Or
            ' (edit permission And saved row). Rows outside both cases have every column from the
            ' delete box onward locked in the Else branch.
            If MDL_M21_Main.m_kengenAdd And _sheet.Cells(PI_FirstRow, m_trkCol).Text = "" Or MDL_M21_Main.m_kengenEdt And _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "" Then
                ' All columns right of the delete box are opened first, then the code of a saved
                ' row and the system columns from lockStartCol to the end are closed again; the
                ' later calls override the earlier one, so the order must stay.
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol + 1, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                If _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "" Then
                    SpdComm.SetCellState(_sheet, PI_FirstRow, m_cdCol, PI_LastRow, m_cdCol, SpdComm.genmCellState.UnEditable_Skip)
                End If
                ' District rows lock from column 5, the staff short name, so the staff code in
                ' column 4 stays editable; other targets lock from the registration date. Example
                ' for a saved district row with edit permission: columns 2 and 5 to 9 end up
                ' locked, leaving name and staff code open.
                If m_curTaisyo = enmTaisyo.Tiku Then
                    lockStartCol = 5
                Else
                    lockStartCol = m_trkCol
                End If
                lockEndCol = _sheet.ColumnCount - 1
                SpdComm.SetCellState(_sheet, PI_FirstRow, lockStartCol, PI_LastRow, lockEndCol, SpdComm.genmCellState.UnEditable_Skip)
            Else
                ' No matching permission for this kind of row: the delete checkbox and every data
                ' column are made uneditable and skipped.
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If
            ret = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret
    End Function



#Region "SubChangeModeプロシージャ"
    ''' <summary>
    ''' モードを変更します
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Try
            ' Sets the F-key buttons for the screen state and stores it in m_mode. InitErr puts F5
            ' to F11 out of use and hides pnl1; Init shows the panel, enables F6, F8 and F10 and
            ' disables F5, clearing the unsaved signal; Changed enables F5 when the user holds any
            ' of add, edit or delete permission. An unknown value shows a message but is still
            ' stored.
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
                    ' For the second and third item levels the grid stays hidden while no
                    ' first-level code has been entered, since btnHyoji_Click requires that code
                    ' before it loads anything.
                    If m_curTaisyo = enmTaisyo.HnBnr2 Or m_curTaisyo = enmTaisyo.HnBnr3 Then
                        If Trim(txtHinBnrCd1.Text) = "" Then
                            spdMaster.Visible = False
                        Else
                            spdMaster.Visible = True
                        End If
                    Else
                        spdMaster.Visible = True
                    End If
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Changed
                    ' F5 is the save button, and its Enabled state is the unsaved-changes signal
                    ' that FormClosing, radTaisyo1_CheckedChanged, SubF6Syori and SubF8Syori read
                    ' before discarding edits. Without any write permission it stays off, so such
                    ' users are never asked to confirm.
                    If (m_kengenAdd = True) Or (m_kengenEdt = True) Or (m_kengenDel = True) Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "radタイトル_CheckedChanged"
    ''' <summary>
    ''' 対象１のチェック状態が変わったら実行
    ''' </summary>
    Private Sub radTaisyo1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            BannerRadioTk.CheckedChanged, BannerRadioSk.CheckedChanged, ItemBannerRadio1.CheckedChanged, _
            ItemBannerRadio2.CheckedChanged, ItemBannerRadio3.CheckedChanged, radHaitatu.CheckedChanged, _
            ReturnRadio.CheckedChanged, radHaitatuSir.CheckedChanged, ReturnSirRadio.CheckedChanged, _
            BannerRadioSo.CheckedChanged, DeliveryRadio.CheckedChanged, radTani.CheckedChanged, _
            radKeisyo.CheckedChanged, radSiharai.CheckedChanged, radMokuteki.CheckedChanged

        ' One handler for all fifteen target radios. It commits any open edit, asks before
        ' discarding unsaved changes, highlights the chosen radio, then resets the screen for the
        ' new target and, except for the second and third item levels, starts loading it.
        ' CheckedChanged fires for the radio losing its check as well, which the first test
        ' ignores.
        Dim strErrMsg As String = ""
        Dim blnHenkou As Boolean = False
        Try
            Dim objRad As RadioButton

            'ラジオボタンのチェックが外れた時は無視
            If DirectCast(sender, RadioButton).Checked = False Then Exit Sub

            'エディタ非表示
            HideEditor(True)

            ' HideEditor above has already committed the editor's value, so a pending edit in the
            ' last cell has enabled F5 by the time it is tested here.
            objRad = DirectCast(sender, RadioButton)
            If btnF5.Enabled = True Then
                ' Reached when the previous radio is re-checked after the user says No: that
                ' nested event finds the current target's own radio and leaves without asking a
                ' second time.
                If m_bnrRad(m_curTaisyo) Is objRad Then Exit Sub

                blnHenkou = True

                If blnHenkou Then
                    If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "補助分類登録", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then

                        'ラジオボタンのチェックを戻す
                        m_bnrRad(m_curTaisyo).Checked = True

                        'エディタを再表示
                        ShowEditor(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex)
                        Exit Sub
                    End If
                End If
            End If

            ' Loop bound enmTaisyo.Mokuteki is 14, the last slot of m_bnrRad, so all fifteen
            ' radios are recoloured and only the clicked one keeps the highlight.
            For ii As Integer = 0 To enmTaisyo.Mokuteki
                If m_bnrRad(ii) Is objRad Then
                    m_bnrRad(ii).BackColor = Me.m_colorSelected
                Else
                    m_bnrRad(ii).BackColor = FK01.gcolorButtonBack
                End If
            Next

            ' Dispatch goes by caption text, so the three item-level radios match the
            ' FK01.gstrHIN_BNR captions set in the constructor. The second and third levels only
            ' reset the screen; loading waits for DisplayButton once their parent codes are
            ' entered.
            Select Case objRad.Text
                Case "得意先分類"
                    FncShowItiran_State(enmTaisyo.TkBnr)
                    FncShowItiran(enmTaisyo.TkBnr)
                Case "仕入先分類"
                    FncShowItiran_State(enmTaisyo.SkBnr)
                    FncShowItiran(enmTaisyo.SkBnr)
                Case FK01.gstrHIN_BNR1
                    FncShowItiran_State(enmTaisyo.HnBnr1)
                    FncShowItiran(enmTaisyo.HnBnr1)
                Case FK01.gstrHIN_BNR2
                    FncShowItiran_State(enmTaisyo.HnBnr2)
                Case FK01.gstrHIN_BNR3
                    FncShowItiran_State(enmTaisyo.HnBnr3)
                Case "配達区分"
                    FncShowItiran_State(enmTaisyo.Haitatu)
                    FncShowItiran(enmTaisyo.Haitatu)
                Case "返却区分"
                    FncShowItiran_State(enmTaisyo.Henkyaku)
                    FncShowItiran(enmTaisyo.Henkyaku)
                Case "仕入配達区分"
                    FncShowItiran_State(enmTaisyo.HaitatuSir)
                    FncShowItiran(enmTaisyo.HaitatuSir)
                Case "仕入返却区分"
                    FncShowItiran_State(enmTaisyo.HenkyakuSir)
                    FncShowItiran(enmTaisyo.HenkyakuSir)
                Case "倉庫分類"
                    FncShowItiran_State(enmTaisyo.SoBnr)
                    FncShowItiran(enmTaisyo.SoBnr)
                Case "地区"
                    FncShowItiran_State(enmTaisyo.Tiku)
                    FncShowItiran(enmTaisyo.Tiku)
                Case "単位"
                    FncShowItiran_State(enmTaisyo.Tani)
                    FncShowItiran(enmTaisyo.Tani)
                Case "敬称"
                    FncShowItiran_State(enmTaisyo.Keisyo)
                    FncShowItiran(enmTaisyo.Keisyo)
                Case "支払方法"
                    FncShowItiran_State(enmTaisyo.Siharai)
                    FncShowItiran(enmTaisyo.Siharai)
                Case "使用目的"
                    FncShowItiran_State(enmTaisyo.Mokuteki)
                    FncShowItiran(enmTaisyo.Mokuteki)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Return
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "一覧状態制御処理"
    ''' <summary>
    ''' 一覧表示前処理を行います。
    ''' </summary>
    Private Function FncShowItiran_State(ByVal PI_Taisyo As enmTaisyo) As Integer

        ' Prepares the screen for a target without loading it. For the second item level it shows
        ' the first parent-code panel, for the third both panels, plus the display button, and
        ' empties and hides the grid; for other targets it hides them all. It always clears the
        ' parent codes and names, unlocks the code boxes, and sets m_curTaisyo and m_curSht.
        ' Returns 0, or -255 after showing an exception.
        Dim strErrMsg As String = ""
        FncShowItiran_State = -255

        Try
            If PI_Taisyo = enmTaisyo.HnBnr2 Or PI_Taisyo = enmTaisyo.HnBnr3 Then
                Panel2.Height = C_HEIGHT_PNL_HYOJI
                If PI_Taisyo = enmTaisyo.HnBnr2 Then
                    ItemBanner1Panel.Visible = True
                    ItemBanner1Panel.Enabled = True
                    ItemBanner2Panel.Visible = False
                    ItemBanner2Panel.Enabled = False
                Else
                    ItemBanner1Panel.Visible = True
                    ItemBanner1Panel.Enabled = True
                    ItemBanner2Panel.Visible = True
                    ItemBanner2Panel.Enabled = True
                End If
                txtHinBnrCd1.ReadOnly = False
                txtHinBnrCd2.ReadOnly = False
                ButtonPanel.Visible = True
                ButtonPanel.Enabled = True

                ' Emptying the sheet here keeps a deeper item level from showing rows that were
                ' loaded for other parent codes.
                _sheet.RowCount = 0
                spdMaster.Visible = False
                Me.ActiveControl = txtHinBnrCd1
            Else
                Panel2.Height = 95

                ItemBanner1Panel.Visible = False
                ItemBanner1Panel.Enabled = False
                ItemBanner2Panel.Visible = False
                ItemBanner2Panel.Enabled = False
                ButtonPanel.Visible = False
                ButtonPanel.Enabled = False
            End If

            txtHinBnrCd1.Text = ""
            ItemBanner1NameLabel.Text = ""
            txtHinBnrCd2.Text = ""
            ItemBanner2NameLabel.Text = ""

            ' m_curTaisyo changes here, before any load starts, so the load worker, the completion
            ' handler and later saves all act on the new target.
            m_curTaisyo = PI_Taisyo
            ' Districts use their own sheet with two extra staff columns; every other target
            ' shares the classification sheet.
            If m_curTaisyo = enmTaisyo.Tiku Then
                m_curSht = SheetKind.Region
            Else
                m_curSht = SheetKind.Bnr
            End If

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 一覧表示を行います。
    ''' </summary>
    Private Function FncShowItiran(ByVal PI_Taisyo As enmTaisyo) As Integer

        ' Starts an asynchronous reload of the current target: clears the hint, disables the form,
        ' shows the progress animation, activates the sheet chosen by m_curSht, empties it and
        ' runs bgWorkerHyoji. It works from m_curTaisyo and m_curSht; the form is re-enabled by
        ' the worker's completion handler, or in the Catch when starting fails.
        Dim strErrMsg As String = ""
        FncShowItiran = -255

        Try

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            spdMaster.ActiveSheetIndex = m_curSht
            _sheet = spdMaster.ActiveSheet
            _sheet.RowCount = 0
            ' RunWorkerAsync throws when the worker is still busy with a previous load; the Catch
            ' then restores the cursor, the animation and the enabled state.
            bgWorkerHyoji.RunWorkerAsync()

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Runs on a worker thread and fills m_bnrData through the manager of m_curTaisyo. The first
    ''' item level passes no parent codes, the second passes the trimmed first-level code and the
    ''' third both trimmed parent codes. e.Result stays -255 if any fetch returns a negative code or
    ''' an exception occurs, and becomes 0 only after a successful fetch.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try
            ' -255 is what bgWorkerHyoji_RunWorkerCompleted tests for, and every early Exit Sub
            ' leaves it in place.
            e.Result = -255

            Dim iRtn As Integer

            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    iRtn = _deliveryReturnManager.GetTokskBnr(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.SkBnr
                    iRtn = _supplierCategory.GetSirskBnr(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HnBnr1
                    iRtn = _itemClassManager.GetHinBnr("1", m_bnrData, "", "", strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HnBnr2
                    iRtn = _itemClassManager.GetHinBnr("2", m_bnrData, Trim(txtHinBnrCd1.Text), "", strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HnBnr3
                    iRtn = _itemClassManager.GetHinBnr("3", m_bnrData, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Haitatu
                    ' The four delivery and return kinds share the _distribution manager and
                    ' differ only in the FKDef.genmHaihenFl value passed, which KousinHaihenKbn
                    ' later writes back as HAIHEN_FL.
                    iRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.UriHaitatu, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Henkyaku
                    iRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.UriHenkyaku, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HaitatuSir
                    iRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.SirHaitatu, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HenkyakuSir
                    iRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.SirHenkyaku, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.SoBnr
                    iRtn = _warehouseCategory.GetSoukoBnr(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Tiku
                    iRtn = _region.GetTiku(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Tani
                    iRtn = m_clsTani.GetTani(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Keisyo
                    iRtn = m_clsKeisyo.GetKeisyo(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Siharai
                    iRtn = m_clsSiharai.GetSiharai(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Mokuteki
                    iRtn = m_clsMokuteki.GetMokuteki(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
            End Select

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. On failure it switches to InitErr and calls
    ''' FK01_FncToTopGamenEx. On success it lays out the columns for the target, fills one row per
    ''' m_bnrData record, applies styles and locks, appends the blank entry row, places the editor
    ''' on the first delete checkbox and switches to Init mode. Finally always re-enables the form
    ''' and stops the animation.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            If CInt(e.Result) < 0 Then
                'エラー時制御
                SubChangeMode(MyMode.InitErr)
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)

            Else

                pnl1.Visible = True
                ' Without view, edit and delete permission the loaded rows are not shown, but
                ' SpdAddRow below still runs. Example: a user with only add permission gets an
                ' empty sheet plus one blank row, RowCount 1, and the editor lands in that row's
                ' delete column.
                If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                    MessageBox.Show("権限がないのでデータを表示できません", "補助分類登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else

                    ' Every target uses change 0, delete 1, code 2 and name 3. The classification
                    ' layout then has registration date 4, update date 5, input person 6 and
                    ' counter 7 in 8 columns; districts insert staff code 4 and staff short name
                    ' 5, shifting the rest to 6 to 9 in 10 columns. The MaxLength values set here
                    ' also feed the limits quoted by ShowSetumei.
                    Select Case m_curTaisyo
                        Case enmTaisyo.TkBnr
                            txtItiranCd.MaxLength = 4
                            txtItiranNm.MaxLength = 10

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.SkBnr
                            txtItiranCd.MaxLength = 4
                            txtItiranNm.MaxLength = 10

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                            txtItiranCd.MaxLength = 4
                            txtItiranNm.MaxLength = 20

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.Haitatu, enmTaisyo.Henkyaku, enmTaisyo.HaitatuSir, enmTaisyo.HenkyakuSir
                            txtItiranCd.MaxLength = 4
                            txtItiranNm.MaxLength = 4

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.SoBnr
                            txtItiranCd.MaxLength = 4
                            txtItiranNm.MaxLength = 10

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.Tiku
                            txtItiranCd.MaxLength = 4
                            txtItiranNm.MaxLength = 10
                            txtItiranTanCd.MaxLength = 4

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 6
                            m_cntCol = 9
                            _sheet.ColumnCount = 10
                        Case enmTaisyo.Tani
                            txtItiranCd.MaxLength = 3
                            txtItiranNm.MaxLength = 4

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.Keisyo
                            txtItiranCd.MaxLength = 3
                            txtItiranNm.MaxLength = 4

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.Siharai
                            txtItiranCd.MaxLength = 2
                            txtItiranNm.MaxLength = 10

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8
                        Case enmTaisyo.Mokuteki
                            txtItiranCd.MaxLength = 2
                            txtItiranNm.MaxLength = 10

                            m_chgCol = 0
                            m_delCol = 1
                            m_cdCol = 2
                            m_nmCol = 3
                            m_trkCol = 4
                            m_cntCol = 7
                            _sheet.ColumnCount = 8

                    End Select

                    ' Row count matches the fetched list exactly; the blank entry row is added
                    ' afterwards by SpdAddRow.
                    _sheet.RowCount = m_bnrData.Count

                    Select Case m_curTaisyo
                        Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                            _sheet.Columns(m_nmCol).Width = C_WIDTH_NM_HIN_BNR
                        Case enmTaisyo.Keisyo, enmTaisyo.Siharai
                            _sheet.Columns(m_nmCol).Width = 55
                        Case Else
                            _sheet.Columns(m_nmCol).Width = C_WIDTH_NM_BNR
                    End Select

                    ' Styles go on in this order: checkbox on the delete column, text on every
                    ' data column, then the integer style on the counter column, which overrides
                    ' the text style there.
                    If _sheet.RowCount <> 0 Then
                        _sheet.Cells(0, m_delCol, _sheet.RowCount - 1, m_delCol).StyleName = C_STYLENAME_DELCHK
                        _sheet.Cells(0, m_delCol + 1, _sheet.RowCount - 1, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        _sheet.Cells(0, m_cntCol, _sheet.RowCount - 1, m_cntCol).StyleName = C_STYLENAME_INTEGER

                        ' Values go into literal column numbers that match the layout set above;
                        ' the hidden change flag and the delete checkbox of loaded rows are left
                        ' empty.
                        For ii As Integer = 0 To m_bnrData.Count - 1
                            If m_curTaisyo = enmTaisyo.Tiku Then
                                _sheet.SetValue(ii, 2, m_bnrData(ii).CD)
                                _sheet.SetValue(ii, 3, m_bnrData(ii).NM)
                                _sheet.SetValue(ii, 4, m_bnrData(ii).TAN_CD)
                                _sheet.SetValue(ii, 5, m_bnrData(ii).TAN_RM)
                                _sheet.SetValue(ii, 6, m_bnrData(ii).TRK_YMD)
                                _sheet.SetValue(ii, 7, m_bnrData(ii).MNT_YMD)
                                _sheet.SetValue(ii, 8, m_bnrData(ii).INPMAN_RM)
                                _sheet.SetValue(ii, 9, m_bnrData(ii).CNTER)
                            Else
                                _sheet.SetValue(ii, 2, m_bnrData(ii).CD)
                                _sheet.SetValue(ii, 3, m_bnrData(ii).NM)
                                _sheet.SetValue(ii, 4, m_bnrData(ii).TRK_YMD)
                                _sheet.SetValue(ii, 5, m_bnrData(ii).MNT_YMD)
                                _sheet.SetValue(ii, 6, m_bnrData(ii).INPMAN_RM)
                                _sheet.SetValue(ii, 7, m_bnrData(ii).CNTER)
                            End If
                        Next

                        ' All loaded rows take their lock state from row 0's registration date in
                        ' one call. On failure Exit Sub still runs Finally, which shows the
                        ' message and re-enables the form.
                        If SetSpdCellLock(0, _sheet.RowCount - 1, strErrMsg) < 0 Then Exit Sub

                    End If
                End If

                ' SpdAddRow appends the blank entry row only with add permission and never for
                ' delivery or return kinds; a failure leaves the mode unchanged.
                If SpdAddRow() < 0 Then Exit Sub

                If _sheet.RowCount > 0 Then
                    ' Scrolls the sheet to its top-left first, then moves to row 0's delete column
                    ' with minimal scrolling, so a reload always opens at the grid origin rather
                    ' than where the last view was.
                    _sheet.SetActiveCell(0, m_nmCol)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    _sheet.SetActiveCell(0, m_delCol)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    ShowEditor(0, m_delCol)
                    ShowSetumei(0, m_delCol)

                End If
                ' Init mode disables F5, so every fresh load, including the one after a save,
                ' starts with no unsaved changes recorded.
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fires for the delete checkbox, the only button-style cell type registered. It re-locks and
    ''' colours that row for its new delete state and switches to Changed; the change-flag column is
    ''' left alone, since the save routines read deletion from the checkbox.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        SetLineBackColor()
        SubChangeMode(MyMode.Changed)

    End Sub
    ''' <summary>
    ''' Resizing a row or column moves the current cell on screen, so the floating editor is moved
    ''' and resized to follow it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' Entering the grid by keyboard passes focus straight to a visible, enabled editor; a mouse
    ''' entry leaves focus on the grid so the click can select a cell. Either way the mouse flag is
    ''' reset and the hint for the current cell is refreshed.
    ''' </summary>
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        If m_SpdMouseDownFlg = False AndAlso m_curEditor IsNot Nothing AndAlso _
                    m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub
    ''' <summary>
    ''' Each cell entry opens the editor on that cell; LeaveCell has already committed and hidden
    ''' the previous one.
    ''' </summary>
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    ''' <summary>
    ''' Leaving a cell commits the editor value into it before the next cell's editor opens.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub



    ''' <summary>
    ''' Horizontal scrolling moves only non-frozen columns, so the editor is repositioned only when
    ''' its column is at or beyond FrozenColumnCount; TopChange applies the same rule to rows and
    ''' FrozenRowCount.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing Then
            If m_curCol >= _sheet.FrozenColumnCount Then ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing Then
            If m_curRow >= _sheet.FrozenRowCount Then ResizeEditor()
        End If
    End Sub
    ''' <summary>
    ''' Makes (PI_Row, PI_Col) current and floats the right editor over it. Out-of-range positions
    ''' are ignored. An unsaved row needs add permission and a saved row needs edit permission and
    ''' never opens its code column. SetEditor picks the control, which is filled from the cell and
    ''' sized to it. Finally gives focus to the editor, or to the grid when there is none.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim lMsg As String = ""
        Try
            '行列チェック
            If PI_Row < 0 Or _sheet.RowCount <= PI_Row Or PI_Col < 0 Or _sheet.ColumnCount <= PI_Col Then Exit Sub
            ' The hint text is rewritten only when the cell actually changes, not when the same
            ' cell is reopened after a commit.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If
            m_curEditor = Nothing
            _sheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            '各オブジェクトを設定
            If _sheet.Cells.Item(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then Exit Sub
            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If
            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub
            '対象軸選択BOXの場合、以下の処理をするとエラーになる
            If TypeOf m_curEditor IsNot GcComboBox Then
                m_curEditor.Text = _sheet.Cells.Item(PI_Row, PI_Col).Text()
            End If
            ' The editor sits 2 pixels inside the cell on every side. Example: a cell at left 100,
            ' top 40, 95 wide and 20 high gives an editor at 102, 42 sized 91 by 16.
            Dim lrectCurCell As Rectangle = SpdComm.GetCellRectangle(spdMaster, _sheet, PI_Row, PI_Col)
            m_curEditor.Top = lrectCurCell.Top + 2
            m_curEditor.Left = lrectCurCell.Left + 2
            m_curEditor.Width = lrectCurCell.Width - 4
            m_curEditor.Height = lrectCurCell.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the editor over m_curRow, m_curCol after scrolling or resizing. A cell rectangle whose
    ''' left or top is 0 or less hides the editor, committing its value; with no editor open it
    ''' tries ShowEditor again, otherwise it moves and resizes the editor with the same 2-pixel
    ''' inset.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim lrectCurCell As Rectangle = SpdComm.GetCellRectangle(spdMaster, _sheet, m_curRow, m_curCol)
        If lrectCurCell.Left <= 0 Or lrectCurCell.Top <= 0 Then
            HideEditor()
        ElseIf m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = lrectCurCell.Top + 2
            m_curEditor.Left = lrectCurCell.Left + 2
            m_curEditor.Width = lrectCurCell.Width - 4
            m_curEditor.Height = lrectCurCell.Height - 4
        End If
    End Sub
    ''' <summary>
    ''' Chooses m_curEditor for the current cell, or Nothing. A cell that SpdComm reports as not
    ''' editable never gets an editor. Column numbers are literal here: 2 code, 3 name, and for
    ''' districts also 4 staff code. The code editor is offered only while the row's registration
    ''' date is blank, and the name editor is switched to Hiragana input each time.
    ''' </summary>
    Private Sub SetEditor()
        If SpdComm.GetCellState_Editable(_sheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If
        Select Case m_curTaisyo
            Case enmTaisyo.Tiku
                Select Case m_curCol
                    Case 2  'コード
                        If _sheet.Cells.Item(m_curRow, m_trkCol).Text() = "" Then
                            m_curEditor = txtItiranCd
                        Else
                            m_curEditor = Nothing
                        End If
                    Case 3  '名称
                        txtItiranNm.ImeMode = ImeMode.Hiragana
                        m_curEditor = txtItiranNm
                    Case 4  '担当者コード
                        m_curEditor = txtItiranTanCd
                    Case Else
                        m_curEditor = Nothing
                End Select
            Case Else
                Select Case m_curCol
                    Case 2  'コード
                        If _sheet.Cells.Item(m_curRow, m_trkCol).Text() = "" Then
                            m_curEditor = txtItiranCd
                        Else
                            m_curEditor = Nothing
                        End If
                    Case 3  '名称
                        txtItiranNm.ImeMode = ImeMode.Hiragana
                        m_curEditor = txtItiranNm
                    Case Else
                        m_curEditor = Nothing
                End Select
        End Select
    End Sub
    ''' <summary>編集セルの値をスプレッドに反映させ、スプレッドにフォーカスを移した後に、エディタを非表示にする</summary>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim lMsg As String = ""
        Try
            ' With no editor open there is nothing to write back, which is the case whenever the
            ' current cell was not editable.
            If m_curEditor Is Nothing Then Exit Sub
            CellUpdateFromEditor()
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus Then Me.ActiveControl = spdMaster
            m_curEditor = Nothing
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the editor's value back into its cell when it differs after trimming. A change sets
    ''' the row's change flag to "1", colours the row header, appends a new blank row when the last
    ''' row was edited, and switches to Changed so F5 is enabled.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim lMsg As String = ""
        Dim WLB_Chk As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub
            Me.ActiveControl = txtDummy             ' ダミーにいれてから元に戻さないとエディタの値が取得できない
            Me.ActiveControl = m_curEditor
            ' Combo editors keep display text in the current column and the selected item's Tag in
            ' the column to its left; the change test compares the Tag, and both cells are written
            ' together.
            If TypeOf m_curEditor Is GcComboBox Then
                Dim lcomTool As GcComboBox = CType(m_curEditor, GcComboBox)
                If _sheet.Cells.Item(m_curRow, m_curCol - 1).Text <> CType(lcomTool.SelectedItem.Tag, String) Then
                    WLB_Chk = True
                    _sheet.Cells.Item(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    _sheet.Cells.Item(m_curRow, m_curCol - 1).Text = CType(lcomTool.SelectedItem.Tag, String)
                End If
            Else
                ' For the staff-code editor CdCheck runs before the comparison, and on a change
                ' its m_Rm is written into the next column, the staff short-name column 5.
                If m_curEditor.Name = txtItiranTanCd.Name Then txtItiranTanCd.CdCheck()
                ' Comparison is on trimmed text, so adding or removing only spaces around a value
                ' does not count as a change.
                If Trim(_sheet.Cells.Item(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    WLB_Chk = True
                    _sheet.Cells.Item(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    If m_curEditor.Name = txtItiranTanCd.Name Then _sheet.Cells.Item(m_curRow, m_curCol + 1).Value = txtItiranTanCd.m_Rm
                End If
            End If

            If WLB_Chk Then
                _sheet.Cells.Item(m_curRow, m_chgCol).Value = "1"
                _sheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                ' Editing the last row grows the grid. Example: with rows 0 to 4, a change on row
                ' 4 adds row 5 as the new blank entry row, which the checks and saves then leave
                ' out as the final row.
                If m_curRow = _sheet.RowCount - 1 Then
                    If SpdAddRow() < 0 Then
                        Exit Sub
                    End If
                End If
                SubChangeMode(MyMode.Changed)
            End If
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Re-applies locking for the active row after its delete checkbox toggles. Ticked: every data
    ''' column is locked and painted in the deleted-row colour. Unticked unsaved row: data columns
    ''' open, then the system columns up to column 7 close again, from 5 for districts, else from
    ''' the registration date. Unticked saved row: with edit permission everything but the code and
    ''' system columns opens; without it everything stays locked.
    ''' </summary>
    Private Sub SetLineBackColor()
        Dim lintLineNo As Integer
        Dim lMsg As String = ""
        Try
            lintLineNo = _sheet.ActiveRowIndex()
            If CBool(_sheet.Cells.Item(lintLineNo, m_delCol).Value) Then
                SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                _sheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
            ElseIf _sheet.Cells(lintLineNo, m_trkCol).Text = "" Then
                SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                If m_curTaisyo = enmTaisyo.Tiku Then
                    SpdComm.SetCellState(_sheet, lintLineNo, 5, lintLineNo, 7, SpdComm.genmCellState.UnEditable_Skip)
                Else
                    SpdComm.SetCellState(_sheet, lintLineNo, m_trkCol, lintLineNo, 7, SpdComm.genmCellState.UnEditable_Skip)
                End If
            Else
                If m_kengenEdt Then
                    SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    SpdComm.SetCellState(_sheet, lintLineNo, m_cdCol, lintLineNo, m_cdCol, SpdComm.genmCellState.UnEditable_Skip)
                    If m_curTaisyo = enmTaisyo.Tiku Then
                        SpdComm.SetCellState(_sheet, lintLineNo, 5, lintLineNo, m_cntCol, SpdComm.genmCellState.UnEditable_Skip)
                    Else
                        SpdComm.SetCellState(_sheet, lintLineNo, m_trkCol, lintLineNo, m_cntCol, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                Else
                    SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one blank entry row with the checkbox, text and integer styles, a counter of "0" and
    ''' the locks of an unsaved row. Returns 0 without adding anything when the user lacks add
    ''' permission or the target is a delivery or return kind, which never get new codes; returns
    ''' -255 when SetSpdCellLock fails or an exception occurs.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        Dim WLS_Errmsg As String = ""
        SpdAddRow = -255
        Dim WLI_Row As Integer
        Try
            If Not m_kengenAdd Then
                Return 0
            End If
            If m_curTaisyo = enmTaisyo.Haitatu Or
                m_curTaisyo = enmTaisyo.HaitatuSir Or
                m_curTaisyo = enmTaisyo.Henkyaku Or
                m_curTaisyo = enmTaisyo.HenkyakuSir Then 'ここに来ることはないと思うが
                Return 0
            End If
            _sheet.AddRows(_sheet.RowCount, 1)
            WLI_Row = _sheet.RowCount - 1
            _sheet.Cells(WLI_Row, m_delCol).StyleName = C_STYLENAME_DELCHK
            _sheet.Cells(WLI_Row, m_delCol + 1, WLI_Row, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            _sheet.Cells(WLI_Row, m_cntCol).StyleName = C_STYLENAME_INTEGER
            ' Counter "0" lets the save routines convert the counter cell of a new row to an
            ' integer.
            _sheet.Cells.Item(WLI_Row, m_cntCol).Text = "0"

            If SetSpdCellLock(WLI_Row, WLI_Row, WLS_Errmsg) < 0 Then Exit Function
            Return 0
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            WLS_Errmsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If WLS_Errmsg <> "" Then MessageBox.Show(WLS_Errmsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Shows the hint for a column in lblSetumei; district columns 1 to 9 and classification
    ''' columns 1 to 7 each have their own text, and any other column clears it. Length limits come
    ''' from the editors' MaxLength, with the full-width limit printed as half the half-width one.
    ''' Example: a name MaxLength of 20 reads as 10 full-width or 20 half-width characters.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        If m_curTaisyo = enmTaisyo.Tiku Then
            Select Case PI_Col
                Case 1
                    lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                Case 2
                    lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
                Case 3
                    lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
                Case 4
                    lblSetumei.Text = "【担当者コード】地区の担当者を指定してください。設定すると伝票入力時に配送担当者（引取担当者）に設定されます。"
                Case 5
                    lblSetumei.Text = "【担当者略名】地区の担当者の略名です"
                Case 6
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 7
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 8
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 9
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        Else
            Select Case PI_Col
                Case 1
                    ' Delivery and return kinds get hints saying deletion and new codes are not
                    ' possible, which matches the locks in SetSpdCellLock and the early return in
                    ' SpdAddRow.
                    If m_curTaisyo = enmTaisyo.Haitatu Or
                        m_curTaisyo = enmTaisyo.HaitatuSir Or
                        m_curTaisyo = enmTaisyo.Henkyaku Or
                        m_curTaisyo = enmTaisyo.HenkyakuSir Then
                        lblSetumei.Text = "【削除】削除はできません。名称変更のみ可能です"
                    Else
                        lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                    End If
                Case 2
                    If m_curTaisyo = enmTaisyo.Haitatu Or
                        m_curTaisyo = enmTaisyo.HaitatuSir Or
                        m_curTaisyo = enmTaisyo.Henkyaku Or
                        m_curTaisyo = enmTaisyo.HenkyakuSir Then
                        lblSetumei.Text = "【ｺｰﾄﾞ】新規登録はできません。名称変更のみ可能です"
                    Else
                        lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
                    End If
                Case 3
                    lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
                Case 4
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 5
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 6
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 7
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Entering any in-grid editor refreshes the hint for the cell it covers.
    ''' </summary>
    Private Sub txtItiranCd_Enter(sender As Object, e As EventArgs) Handles txtItiranNm.Enter, txtItiranCd.Enter, txtItiranTanCd.Enter
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    ''' <summary>
    ''' Shows hints when F-key buttons and target radios get focus. The four delivery and return
    ''' radios are wired to this handler but are not in the radio case, so they fall to the last
    ''' branch and clear the hint.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles ItemBannerRadio1.Enter, BannerRadioSk.Enter, BannerRadioTk.Enter,
        radTani.Enter, DeliveryRadio.Enter, BannerRadioSo.Enter, radKeisyo.Enter, ItemBannerRadio3.Enter, ItemBannerRadio2.Enter,
        ReturnSirRadio.Enter, radHaitatuSir.Enter, ReturnRadio.Enter, radHaitatu.Enter, radMokuteki.Enter, radSiharai.Enter,
        btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case DirectCast(sender, Control).Name
            Case btnF5.Name
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case btnF7.Name
                lblSetumei.Text = ""
            Case btnF8.Name
                lblSetumei.Text = "【対象変更】表示対象を変更します"
            Case btnF9.Name
                lblSetumei.Text = ""
            Case btnF10.Name
                lblSetumei.Text = ""
            Case btnF11.Name
                lblSetumei.Text = ""
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case BannerRadioTk.Name, BannerRadioSk.Name, ItemBannerRadio1.Name, ItemBannerRadio2.Name, ItemBannerRadio3.Name, BannerRadioSo.Name, DeliveryRadio.Name, radTani.Name, radKeisyo.Name, radSiharai.Name, radMokuteki.Name
                Dim rad As RadioButton = DirectCast(sender, RadioButton)
                ' Radio hints reuse the caption, so the item-level radios show their configured
                ' names.
                lblSetumei.Text = "【" & rad.Text & "】" & rad.Text & "を編集します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Tab from an in-grid editor, one whose name begins with the nine characters txtItiran or
    ''' cboItiran, jumps to the next control after spdMaster in tab order instead of cycling
    ''' normally. Example: in txtItiranNm, Mid of the name from 1 for 9 is "txtItiran", so Tab
    ''' leaves the grid; other keys and other controls go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
            Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function


#Region "キー制御等"
    ''' <summary>
    ''' 一覧表のキー処理（デフォルト）
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Keyboard navigation shared by the grid and its editors. Enter, the arrows, Home and End
        ' without modifier keys commit the editor, pick a target cell and open the editor there,
        ' setting e.Handled so the default action is skipped. Nothing is done while a dropdown is
        ' open. Returns e.Handled.
        Dim strErrMsg As String = ""
        Dim curRow As Integer '現在のフォーカス行
        Dim curCol As Integer '現在のフォーカス列
        Try
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                GoTo PROC_EXIT
            End If
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        Me.HideEditor(True)
                        ' SpdComm.SubSearchNextCell works out the cell after the current one and
                        ' returns it in curRow and curCol.
                        SpdComm.SubSearchNextCell(_sheet, m_curRow, m_curCol, curRow, curCol)
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Up stops at row 0 and Down at the last row, leaving the key unhandled so
                        ' the default behaviour applies.
                        If m_curRow = 0 Then
                            GoTo PROC_EXIT
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow - 1
                        curCol = m_curCol
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = _sheet.RowCount - 1 Then
                            GoTo PROC_EXIT
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow + 1
                        curCol = m_curCol
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            GoTo PROC_EXIT
                        End If
                        ' Left leaves a text box only when the caret is at position 0 with nothing
                        ' selected, so inside text it still moves the caret normally.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> 0 _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_curCol
                        ' Walks left to the nearest visible column. Example: from column 1 the
                        ' only candidate is the hidden column 0, so curCol stays 1 and the editor
                        ' reopens in place.
                        For intIdx As Integer = m_curCol - 1 To 0 Step -1
                            If _sheet.Columns(intIdx).Visible = True Then
                                curCol = intIdx
                                Exit For
                            End If
                        Next
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = _sheet.ColumnCount - 1 Then
                            GoTo PROC_EXIT
                        End If
                        ' Right leaves a text box only when the caret is after the last character
                        ' with no selection.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_curCol
                        '次を表示するカラムを計算する
                        For intIdx As Integer = m_curCol + 1 To _sheet.Columns.Count - 1
                            If _sheet.Columns(intIdx).Visible = True Then
                                curCol = intIdx
                                Exit For
                            End If
                        Next
                        ShowEditor(curRow, curCol)
                    End If
                ' Home jumps to the delete column and End to the update-counter column of the same
                ' row, under the same caret rules, which here also cover number editors.
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            GoTo PROC_EXIT
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> 0 _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> 0 _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_delCol
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = _sheet.ColumnCount - 1 Then
                            GoTo PROC_EXIT
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Text.Length _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_cntCol
                        ShowEditor(curRow, curCol)
                    End If
            End Select
' Early exits jump here so Finally still shows any error before e.Handled is returned.
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function

#End Region
#Region "F5処理"
    ''' <summary>
    ''' F5処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ' Saves the current target. It commits the open edit, disables the form, runs the target's
        ' check and, if that passes, starts bgWorkerKousin. A failing check shows its own message
        ' and returns; blnRunWorker still False then makes Finally re-enable the form. Once the
        ' worker starts, its completion handler does that instead.
        Dim strErrMsg As String = ""
        Dim blnRunWorker As Boolean = False
        Try
            ' HideEditor commits the value still in the editor, so the checks and the save see it.
            Me.HideEditor(True)
            '表示項目クリア
            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    '更新エラーチェック
                    If FncErrCheckTokskBnr() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.SkBnr
                    '更新エラーチェック
                    If FncErrCheckSirskBnr() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HnBnr1
                    '更新エラーチェック
                    If FncErrCheckHinBnr("1") < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HnBnr2
                    '更新エラーチェック
                    If FncErrCheckHinBnr("2") < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HnBnr3
                    '更新エラーチェック
                    If FncErrCheckHinBnr("3") < 0 Then
                        Exit Sub
                    End If
                ' All four delivery and return kinds share FncErrCheckHaihen.
                Case enmTaisyo.Haitatu
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Henkyaku
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HaitatuSir
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HenkyakuSir
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.SoBnr
                    '更新エラーチェック
                    If FncErrCheckSoukoBnr() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Tiku
                    '更新エラーチェック
                    If FncErrCheckTiku() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Tani
                    '更新エラーチェック
                    If FncErrCheckTani() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Keisyo
                    '更新エラーチェック
                    If FncErrCheckKeisyo() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Siharai
                    '更新エラーチェック
                    If FncErrCheckSiharai() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Mokuteki
                    '更新エラーチェック
                    If FncErrCheckMokuteki() < 0 Then
                        Exit Sub
                    End If
            End Select
            blnRunWorker = True
            bgWorkerKousin.RunWorkerAsync()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnRunWorker = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
#End Region
#Region "F6処理"
    ''' <summary>
    ''' F6処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' Discards edits after confirmation, where Yes is the default button, and resets to the
        ' saved data. For the second and third item levels only the state is reset, which clears
        ' the parent codes and hides the grid until DisplayButton is pressed again; other targets
        ' reload at once. Answering No reopens the editor where it was.
        Dim strErrMsg As String = ""
        Try
            Me.HideEditor(True)
            If btnF5.Enabled = True Then
                Dim intMb As Integer
                intMb = MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If intMb = Windows.Forms.DialogResult.No Then
                    If m_curRow < 0 Then
                        Me.ShowEditor(0, m_cdCol)
                    Else
                        Me.ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If
            If m_curTaisyo = enmTaisyo.HnBnr2 Or m_curTaisyo = enmTaisyo.HnBnr3 Then
                FncShowItiran_State(m_curTaisyo)
            Else
                FncShowItiran_State(m_curTaisyo)
                FncShowItiran(m_curTaisyo)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F7処理"
    ''' <summary>
    ''' F7処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub
#End Region
#Region "F8処理"
    ''' <summary>
    ''' F8処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        ' Changes target through FRM_M21_002. After any discard is confirmed, F5 is turned off,
        ' the dialog opens with the current target, and OK with a different choice ticks that
        ' target's radio, whose CheckedChanged handler resets and loads the screen.
        Dim strErrMsg As String = ""
        Dim mb As Integer 'メッセージボックス
        Dim frmM21_002 As FRM_M21_002 = Nothing 'フォーム
        Try
            Me.HideEditor(True)
            If btnF5.Enabled = True Then
                mb = MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If mb = DialogResult.No Then
                    Me.ShowEditor(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex)
                    Exit Sub
                End If
            End If
            ' With F5 off, radTaisyo1_CheckedChanged sees no unsaved changes and does not ask
            ' again when the radio is ticked below.
            btnF5.Enabled = False
            frmM21_002 = New FRM_M21_002
            frmM21_002.Visible = False
            frmM21_002.m_Taisyo = m_curTaisyo
            If frmM21_002.ShowDialog = DialogResult.OK And Not frmM21_002.m_Taisyo = m_curTaisyo Then
                Select Case frmM21_002.m_Taisyo
                    Case enmTaisyo.TkBnr
                        Me.BannerRadioTk.Checked = True
                    Case enmTaisyo.SkBnr
                        Me.BannerRadioSk.Checked = True
                    Case enmTaisyo.HnBnr1
                        Me.ItemBannerRadio1.Checked = True
                    Case enmTaisyo.HnBnr2
                        Me.ItemBannerRadio2.Checked = True
                    Case enmTaisyo.HnBnr3
                        Me.ItemBannerRadio3.Checked = True
                    Case enmTaisyo.Haitatu
                        Me.radHaitatu.Checked = True
                    Case enmTaisyo.Henkyaku
                        Me.ReturnRadio.Checked = True
                    Case enmTaisyo.HaitatuSir
                        Me.radHaitatuSir.Checked = True
                    Case enmTaisyo.HenkyakuSir
                        Me.ReturnSirRadio.Checked = True
                    Case enmTaisyo.SoBnr
                        Me.BannerRadioSo.Checked = True
                    Case enmTaisyo.Tiku
                        Me.DeliveryRadio.Checked = True
                    Case enmTaisyo.Tani
                        Me.radTani.Checked = True
                    Case enmTaisyo.Keisyo
                        Me.radKeisyo.Checked = True
                    Case enmTaisyo.Siharai
                        Me.radSiharai.Checked = True
                    Case enmTaisyo.Mokuteki
                        Me.radMokuteki.Checked = True
                End Select
            End If
            frmM21_002.Dispose()
            frmM21_002 = Nothing
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F9処理"
    ''' <summary>
    ''' F9処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region
#Region "F10処理"
    ''' <summary>
    ''' F10処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        ' Exports the current target to Excel. It requires the template workbook, builds the
        ' column list, logs the export, asks for a file name starting in the folder of the last
        ' saved path or the program temp folder, stores the chosen path, deletes any existing file
        ' and writes the workbook. All item levels export together through
        ' MakeExcel_Direct_HinBnr; errors come back in strErrMsg and are shown by Finally.
        Dim strErrMsg As String = ""
        Try
            'テンプレートファイルの存在をチェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If
            Dim objSfd As New SaveFileDialog
            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    objSfd.FileName = "得意先分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.TkBnr, m_List)
                Case enmTaisyo.SkBnr
                    objSfd.FileName = "仕入先分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.SkBnr, m_List)
                Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                    objSfd.FileName = "商品分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.HnBnr1, m_List)
                Case enmTaisyo.Haitatu
                    objSfd.FileName = "配達区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Haitatu, m_List)
                Case enmTaisyo.Henkyaku
                    objSfd.FileName = "返却区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Henkyaku, m_List)
                Case enmTaisyo.HaitatuSir
                    objSfd.FileName = "仕入配達区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.HaitatuSir, m_List)
                Case enmTaisyo.HenkyakuSir
                    objSfd.FileName = "仕入返却区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.HenkyakuSir, m_List)
                Case enmTaisyo.SoBnr
                    objSfd.FileName = "倉庫分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.SoBnr, m_List)
                Case enmTaisyo.Tiku
                    objSfd.FileName = "地区リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Tiku, m_List)
                Case enmTaisyo.Tani
                    objSfd.FileName = "単位リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Tani, m_List)
                Case enmTaisyo.Keisyo
                    objSfd.FileName = "敬称リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Keisyo, m_List)
                Case enmTaisyo.Siharai
                    objSfd.FileName = "支払方法リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Siharai, m_List)
                Case enmTaisyo.Mokuteki
                    objSfd.FileName = "使用目的リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Mokuteki, m_List)
            End Select
            FK01_WriteOpeLog("エクセル", "対象マスタ: " & objSfd.FileName)
            Dim strIniPath As String = ""
            Dim strDirNm As String = ""
            Dim strFileNm As String = ""
            ' The stored XlsPath is a full file path; Com05_PathSeparate splits out its folder,
            ' and a failure to split falls back to gstrMyTmpDirNm.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strIniPath) = 0 And strIniPath <> "" Then
                If Com05_PathSeparate(strIniPath, strDirNm, strFileNm) < 0 Then
                    strDirNm = gstrMyTmpDirNm
                End If
            Else
                strDirNm = gstrMyTmpDirNm
            End If
            objSfd.InitialDirectory = strDirNm
            objSfd.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            objSfd.FilterIndex = 1
            objSfd.Title = "保存先のファイルを指定してください"
            If objSfd.ShowDialog() = DialogResult.OK Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", objSfd.FileName)
                Try
                    ' File.Delete does not throw for a missing file, so this only fails when an
                    ' existing file cannot be removed, for example while it is locked.
                    File.Delete(objSfd.FileName)
                Catch ex As Exception
                    strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                    Exit Sub
                End Try
                ' The return value of MakeExcel_Direct is not tested; its failures still surface
                ' because it fills strErrMsg, which Finally shows.
                Select Case m_curTaisyo
                    Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                        '商品分類一覧表の出力
                        If MakeExcel_Direct_HinBnr(m_List, objSfd.FileName, strErrMsg) < 0 Then
                            Exit Try
                        End If
                    Case Else
                        '一覧表の出力
                        MakeExcel_Direct(m_List, objSfd.FileName, strErrMsg)
                End Select
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F11処理"
    ''' <summary>
    ''' F11処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region
#Region "更新処理"
    ''' <summary>
    '''  得意先分類更新時エラーチェック
    '''  </summary>
    Private Function FncErrCheckTokskBnr() As Integer
        ' Validates customer classification rows before saving, leaving out the final row. Unsaved
        ' unticked rows need a code that GetOneTokskBnr does not find (0 means found) and that no
        ' earlier row uses; unsaved unticked rows and changed saved rows need a name. The first
        ' problem stops the scan, reopens the editor on the bad cell and shows the message.
        ' Returns 0 or -255.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim typBnr As New MstDef.gtypBnr
        Dim i As Integer
        Dim blnNew As Boolean
        Dim blnUpd As Boolean
        Dim lstKeepCd As New List(Of String)
        Dim RtnCode As Integer = -255
        Try
            ' RowCount - 2 leaves out the last row, the blank one SpdAddRow keeps at the end.
            ' Example: three loaded rows plus the blank one give RowCount 4, and rows 0 to 2 are
            ' checked.
            For i = 0 To _sheet.RowCount - 2 Step 1
                blnNew = False
                blnUpd = False
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規データ
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False Then
                        blnNew = True
                        If _sheet.Cells(i, m_cdCol).Text = "" Then
                            strErrMsg = "得意先分類ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Try
                        Else
                            ' A negative result is a lookup failure whose message is already in
                            ' strErrMsg; it has no cell, so it is shown without moving the editor.
                            intRtn = _deliveryReturnManager.GetOneTokskBnr(_sheet.Cells(i, m_cdCol).Text, typBnr, strErrMsg)
                            If intRtn < 0 Then
                                Exit Try
                            ElseIf intRtn = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                              "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                              "画面に同じｺｰﾄﾞの得意先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                              "一度、画面を閉じてから再度開いてください。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            End If
                            '同じコードの存在チェック
                            If lstKeepCd.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                                'リスト上に同じコードが存在する
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                ' Example: rows 0 and 2 both unsaved with code "A1". Row 0 passes
                                ' and is remembered, row 2 finds it at index 0 and stops with the
                                ' error on its own code cell.
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            Else
                                'リストに追加
                                lstKeepCd.Add(_sheet.Cells(i, m_cdCol).Text)
                            End If
                        End If
                    End If
                Else
                    '既存データ
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False Then
                        ' Saved rows get the name check only when their change flag is "1"; ticked
                        ' saved rows are skipped since they will be deleted.
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '変更データ
                            blnNew = True
                        End If
                    End If
                End If
                If blnNew = True Or blnUpd = True Then
                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        strErrMsg = "得意先分類名を入力して下さい。"
                        intErrRow = i
                        intErrCol = m_nmCol
                        Exit Try
                    End If
                End If
            Next
            RtnCode = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' An error tied to a cell re-enables the form, opens the editor on that cell and shows
            ' the message once, clearing it so the general test below does not show it again.
            ' Errors without a cell, such as lookup failures and exceptions, are shown by that
            ' second test.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCode
    End Function
    ''' <summary>
    '''  仕入先分類更新時エラーチェック
    '''  </summary>
    Private Function FncErrCheckSirskBnr() As Integer
        ' Supplier classification counterpart of FncErrCheckTokskBnr, with the same row rules and
        ' lookups through GetOneSirskBnr.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim typBnr As New MstDef.gtypBnr
        Dim i As Integer
        Dim blnNew As Boolean
        Dim blnUpd As Boolean
        Dim lstKeepCd As New List(Of String)
        Dim RtnCode As Integer = -255
        Try
            For i = 0 To _sheet.RowCount - 2 Step 1
                blnNew = False
                blnUpd = False
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規データ
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False Then
                        blnNew = True
                        If _sheet.Cells(i, m_cdCol).Text = "" Then
                            strErrMsg = "仕入先分類ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Try
                        Else
                            intRtn = _supplierCategory.GetOneSirskBnr(_sheet.Cells(i, m_cdCol).Text, typBnr, strErrMsg)
                            If intRtn < 0 Then
                                Exit Try
                            ElseIf intRtn = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                              "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                              "画面に同じｺｰﾄﾞの仕入先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                              "一度、画面を閉じてから再度開いてください。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            End If
                            '同じコードの存在チェック
                            If lstKeepCd.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                                'リスト上に同じコードが存在する
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            Else
                                'リストに追加
                                lstKeepCd.Add(_sheet.Cells(i, m_cdCol).Text)
                            End If
                        End If
                    End If
                Else
                    '既存データ
                    If CInt(_sheet.Cells(i, m_delCol).Value) <> 1 Then
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '変更データ
                            blnNew = True
                        End If
                    End If
                End If
                If blnNew = True Or blnUpd = True Then
                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        strErrMsg = "仕入先分類名を入力して下さい。"
                        intErrRow = i
                        intErrCol = m_nmCol
                        Exit Try
                    End If
                End If
            Next
            RtnCode = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCode
    End Function
#End Region


    '前回の検索での対象

    '変更,削除,コード,表示名,登録者列インデックス

#Region "入力チェック"
    ''' <summary>
    ''' 入力必須・入力チェック(商品分類)
    ''' </summary>
    ''' <param name="PI_Kbn">PI_Kbn:汎用区分ID</param>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckHinBnr(ByVal PI_Kbn As String) As Integer

        ' Checks rows of the current item level before saving, leaving out the final row. Message
        ' labels use the configured caption of that level. Lookups pass PI_Kbn and the trimmed
        ' parent codes from the header boxes. Problems jump to ExitErrCheck with GoTo, which
        ' leaves the Try and runs Finally before the return.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            Dim strHinBnrKbnNm As String = ""

            ' The label follows m_curTaisyo rather than PI_Kbn; SubF5Syori passes the matching
            ' number for each level.
            If m_curTaisyo = enmTaisyo.HnBnr1 Then

                strHinBnrKbnNm = FK01.gstrHIN_BNR1
            ElseIf m_curTaisyo = enmTaisyo.HnBnr2 Then

                strHinBnrKbnNm = FK01.gstrHIN_BNR2
            Else

                strHinBnrKbnNm = FK01.gstrHIN_BNR3
            End If


            '商品分類
            For intRow = 0 To _sheet.RowCount - 2

                ' Unsaved rows and changed saved rows both raise blnAddFg, which is what triggers
                ' the name check after the code tests.
                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = strHinBnrKbnNm & "ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _itemClassManager.GetOneHinBnr(PI_Kbn, _sheet.Cells(intRow, m_cdCol).Text,
                                                         Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの" & strHinBnrKbnNm & "が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = strHinBnrKbnNm & "名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            ' Success also leaves through the label, so there is a single return after the Try.
            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            ' Cell-bound errors move the editor onto the cell before the message appears, so the
            ' user can fix it at once.
            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Single exit point; intErrStatus is 0 only when the loop finished without a problem.
ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(配達返却区分)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckHaihen() As Integer

        ' Checks delivery and return rows with the same rules as the other checks, but over every
        ' row including the last, since SpdAddRow adds no blank row for these targets.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '配達返却区分
            For intRow = 0 To _sheet.RowCount - 1

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "配達返却区分ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _deliveryReturnManager.GetOneTokskBnr(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの配達返却区分が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "配達返却区分名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(倉庫分類)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckSoukoBnr() As Integer

        ' Warehouse classification checks with the same rules as the item-level check, using
        ' GetOneSoukoBnr lookups and leaving out the final row.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '倉庫分類
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "倉庫分類ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _warehouseCategory.GetOneSoukoBnr(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        ' 0 means the code is already stored; a negative value is a lookup error
                        ' with its message in strMsg; any other value lets the row go on to the
                        ' on-screen duplicate test.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの倉庫分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "倉庫分類名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(地区)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTiku() As Integer

        ' District checks. Only the code and name columns are validated, with GetOneTiku lookups
        ' and the final row left out.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '地区
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "地区ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = _region.GetOneTiku(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        ' As in the other checks, 0 from the lookup is taken as an existing
                        ' district code and stops the scan on this row's code cell.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの地区が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "地区名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(単位)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTani() As Integer

        ' Unit checks with the same rules, using GetOneTani lookups and leaving out the final row.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '単位
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "単位ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = m_clsTani.GetOneTani(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        ' 0 from GetOneTani means the unit code already exists; a negative value
                        ' is a lookup error already described in strMsg.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの単位が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "単位名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(敬称)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckKeisyo() As Integer

        ' Honorific checks with the same rules, using GetOneKeisyo lookups and leaving out the
        ' final row.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '敬称
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "敬称ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = m_clsKeisyo.GetOneKeisyo(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        ' 0 from GetOneKeisyo means the honorific code already exists; other
                        ' non-negative values let the row continue.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの敬称が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "敬称名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

    ''' <summary>
    ''' 入力必須・入力チェック(支払方法)
    ''' </summary>
    ''' <returns>0:OK、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckSiharai() As Integer

        ' Payment method checks with the same rules, using GetOneSiharai lookups and leaving out
        ' the final row.
        Dim strMsg As String = ""
        Dim intRes As Integer
        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim typCode As MstDef.gtypBnr
        typCode = New MstDef.gtypBnr

        Dim blnAddFg As Boolean
        Dim blnEditFg As Boolean

        '今回の処理で登録した内容と比較するためのリストを用意
        Dim lstCode As New List(Of String)

        Dim intErrStatus As Integer = -255

        Try

            '支払方法
            For intRow = 0 To _sheet.RowCount - 2

                blnAddFg = False    '追加行フラグ
                blnEditFg = False   '変更フラグ

                '画面表示後に追加された行かチェック
                If _sheet.Cells(intRow, m_trkCol).Text = "" Then

                    If Not CBool(_sheet.Cells(intRow, m_delCol).Value) Then

                        blnAddFg = True

                        'コード未入力は抜く
                        If _sheet.Cells(intRow, m_cdCol).Text = "" Then

                            strMsg = "支払方法ｺｰﾄﾞを入力して下さい。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '他の画面や端末ですでに登録されていないかチェック
                        intRes = m_clsSiharai.GetOneSiharai(_sheet.Cells(intRow, m_cdCol).Text, typCode, strMsg)
                        ' 0 from GetOneSiharai means the payment method code already exists; a
                        ' negative value leaves the function with the lookup's own message.
                        If intRes < 0 Then
                            'DB例外エラー
                            GoTo ExitErrCheck

                        ElseIf intRes = 0 Then
                            '重複コードが存在する場合

                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの支払方法が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        '画面内チェックのためのリスト操作
                        If lstCode.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                            '同じコードが入力されている場合

                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"

                            intErrRow = intRow
                            intErrCol = m_cdCol
                            GoTo ExitErrCheck
                        End If

                        'リストに登録したコードを追加
                        lstCode.Add(_sheet.Cells(intRow, m_cdCol).Text)
                    End If

                ElseIf Not CBool(_sheet.Cells(intRow, m_delCol).Value) AndAlso _
                                    CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1 Then

                    blnAddFg = True 'チェック対象フラグON
                End If


                'チェック対象行なら表示名をチェック
                If blnAddFg = True Or blnEditFg = True Then

                    '表示名未入力は抜けない
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then

                        strMsg = "支払方法名を入力して下さい。"

                        intErrRow = intRow
                        intErrCol = m_nmCol
                        GoTo ExitErrCheck
                    End If
                End If
            Next

            intErrStatus = 0
            GoTo ExitErrCheck

        Catch ex As Exception

            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objFrame.GetMethod().Name
            GoTo ExitErrCheck

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitErrCheck:

        Return intErrStatus

    End Function

#End Region



    '***********************************************************************************
    '機能：使用目的登録時整合処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function FncErrCheckMokuteki() As Integer
        ' Purpose checks with the same rules, written with Exit Function instead of GoTo. Every
        ' exit still runs Finally, and the function value stays -255 unless the loop completes and
        ' sets Com01Def.Com01Err.Ok.
        Dim strMSG As String = ""
        Dim intRtn As Integer
        Dim i As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim row As MstDef.gtypBnr = New MstDef.gtypBnr
        Dim blnChg As Boolean
        Dim blnTorokuN As Boolean
        Dim arlCd As List(Of String) = New List(Of String)

        FncErrCheckMokuteki = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                blnChg = False
                blnTorokuN = False

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除なのでﾁｪｯｸ無し
                    Else
                        blnChg = True

                        If _sheet.Cells(i, m_cdCol).Text = "" Then
                            strMSG = "使用目的ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Function
                        End If

                        intRtn = m_clsMokuteki.GetOneMokuteki(_sheet.Cells(i, m_cdCol).Text, row, strMSG)
                        If intRtn < 0 Then Exit Function

                        ' Same order as the other checks: the database lookup first, then the
                        ' codes of earlier rows on screen.
                        If intRtn = 0 Then
                            '追加するコードが既に存在する
                            strMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの使用目的が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Function
                        ElseIf arlCd.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                            '前行に同じコードがある
                            strMSG = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Function
                        Else
                            arlCd.Add(_sheet.Cells(i, m_cdCol).Text)
                        End If

                    End If
                Else
                    '既存コード
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '作業区分：削除なのでブランクﾁｪｯｸ無し
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            blnChg = True
                        End If
                    End If

                End If

                If blnChg Or blnTorokuN Then
                    '登録・更新の場合
                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        strMSG = "使用目的名を入力して下さい。"
                        intErrRow = i
                        intErrCol = m_nmCol
                        Exit Function
                    End If
                End If

            Next

            FncErrCheckMokuteki = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strMSG <> "" Then
                    MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMSG = ""
                End If
            End If
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(対象先)更新処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinTokskBnr() As Integer
        ' Runs on the save worker. Each row except the final one becomes an instruction: unsaved
        ' and unticked is Add, saved and ticked is Del, saved with change flag "1" is Upd,
        ' anything else is not written. Add and Upd carry name, input person and counter; Del
        ' carries only the code. WriteList_TokskBnr writes the list; the result is Ok, or -255
        ' with any message shown here.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim TkBnr As MstDef.gtypBnr = New MstDef.gtypBnr

        KousinTokskBnr = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                ' Initialize clears the previous row's values before the structure is reused for
                ' this row.
                TkBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        TkBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        TkBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            TkBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If TkBnr.KousinSiji <> 0 Then
                    ' Columns 2, 3 and 7 are the literal positions of code, name and counter in
                    ' the classification layout.
                    TkBnr.CD = _sheet.Cells(i, 2).Text

                    If TkBnr.KousinSiji = defKousin.Add Or TkBnr.KousinSiji = defKousin.Upd Then
                        TkBnr.NM = _sheet.Cells(i, 3).Text
                        ' MNT_YMD is sent empty, and INPMAN is gstrInpMan.
                        TkBnr.MNT_YMD = ""
                        TkBnr.INPMAN = gstrInpMan
                        ' The counter shown in the grid goes with the record; new rows carry the
                        ' "0" written by SpdAddRow.
                        TkBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(TkBnr)
                End If
            Next

            intRtn = WriteList_TokskBnr(lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinTokskBnr = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(対象先)登録
    '   
    '引数：   PI_WriteData(I)  :   対象分類マスタ(対象先)
    '         PO_ErrMsg(O)     :   Errﾒｯｾｰｼﾞ
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function WriteList_TokskBnr(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        Dim blnTran As Boolean

        'NOTE 変数初期化
        WriteList_TokskBnr = -255
        PO_ErrMsg = ""

        Try

            ' Nothing or an empty list returns Ok before any transaction is opened, so saving with
            ' no changes writes nothing.
            If PI_WriteData Is Nothing Then
                Return Com01Def.Com01Err.Ok
            Else
                If PI_WriteData.Count = 0 Then
                    Return Com01Def.Com01Err.Ok
                End If
            End If

            ' The transaction belongs to the manager's m_Com01; Commit and RollBack below go
            ' through the same object.
            If _deliveryReturnManager.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTran = True
            End If

            ' Rows are written in grid order, so deletes, additions and updates interleave as they
            ' appear. The first call that does not return Com01Def.Com01Err.Ok stops the loop, with
            ' PO_ErrMsg filled by that call.
            For Each row As MstDef.gtypBnr In PI_WriteData
                Select Case row.KousinSiji
                    Case defKousin.Del
                        ' Each change is logged before it is written, so a write that fails still
                        ' leaves its log line.
                        FK01.FK01_WriteOpeLog("登録", "削除, " & "対象分類マスタ名: " & BannerRadioTk.Text & ", " & "コード：" & row.CD)
                        If _deliveryReturnManager.FncDelete(row.CD, False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                    Case defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, " & "対象分類マスタ名: " & BannerRadioTk.Text & ", " & "コード：" & row.CD)
                        If _deliveryReturnManager.FncInsert(row, False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                    Case defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, " & "対象分類マスタ名: " & BannerRadioTk.Text & ", " & "コード：" & row.CD)
                        If _deliveryReturnManager.FncUpdate(row, False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                End Select

            Next

            _deliveryReturnManager.m_Com01.Commit()
            blnTran = False
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' Return inside the Try has already set this function value to Com01Def.Com01Err.Ok before
            ' Finally runs, so only a completed commit skips the rollback. Any Exit Function or
            ' exception after BeginTrans leaves -255 and rolls back every row written so far.
            If WriteList_TokskBnr <> Com01Def.Com01Err.Ok And blnTran = True Then
                _deliveryReturnManager.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(仕入先)更新処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinSirskBnr() As Integer
        ' Supplier classification counterpart of KousinTokskBnr: the same row rules and literal
        ' columns 2, 3 and 7, written through WriteList_SirskBnr.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim SkBnr As MstDef.gtypBnr = New MstDef.gtypBnr

        KousinSirskBnr = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                SkBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        SkBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        SkBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            SkBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If SkBnr.KousinSiji <> 0 Then
                    SkBnr.CD = _sheet.Cells(i, 2).Text

                    If SkBnr.KousinSiji = defKousin.Add Or SkBnr.KousinSiji = defKousin.Upd Then
                        SkBnr.NM = _sheet.Cells(i, 3).Text
                        SkBnr.MNT_YMD = ""
                        SkBnr.INPMAN = gstrInpMan
                        SkBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(SkBnr)
                End If
            Next

            intRtn = WriteList_SirskBnr(lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinSirskBnr = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(仕入先)登録
    '   
    '引数：   PI_WriteData(I)  :   対象分類マスタ(仕入先)
    '         PO_ErrMsg(O)     :   Errﾒｯｾｰｼﾞ
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function WriteList_SirskBnr(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        ' Writes supplier classification changes in list order inside one transaction on
        ' _supplierCategory.m_Com01, logging each with the supplier radio's caption. Nothing to
        ' write returns Ok without a transaction.
        Dim blnTran As Boolean

        'NOTE 変数初期化
        WriteList_SirskBnr = -255
        PO_ErrMsg = ""

        Try

            If PI_WriteData Is Nothing Then
                Return Com01Def.Com01Err.Ok
            Else
                If PI_WriteData.Count = 0 Then
                    Return Com01Def.Com01Err.Ok
                End If
            End If

            If _supplierCategory.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTran = True
            End If

            For Each row As MstDef.gtypBnr In PI_WriteData
                Select Case row.KousinSiji
                    Case defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, " & "対象分類マスタ名: " & BannerRadioSk.Text & ", " & "コード：" & row.CD)
                        If _supplierCategory.FncDelete(row.CD, False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                    Case defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, " & "対象分類マスタ名: " & BannerRadioSk.Text & ", " & "コード：" & row.CD)
                        If _supplierCategory.FncInsert(row, False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                    Case defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, " & "対象分類マスタ名: " & BannerRadioSk.Text & ", " & "コード：" & row.CD)
                        If _supplierCategory.FncUpdate(row, False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                End Select

            Next

            _supplierCategory.m_Com01.Commit()
            blnTran = False
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' The function value becomes Ok only through the Return after Commit; every other
            ' exit, including exceptions, rolls back while blnTran is still True.
            If WriteList_SirskBnr <> Com01Def.Com01Err.Ok And blnTran = True Then
                _supplierCategory.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(商品分類)更新処理
    '   
    '引数：   PI_Kbn(I)        :   商品分類区分
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinHinBnr(PI_Kbn As String) As Integer
        ' Builds item-level records like KousinTokskBnr and also stamps KBN with PI_Kbn, which the
        ' save worker passes as "1", "2" or "3" for the current level.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim HnBnr As MstDef.gtypBnr = New MstDef.gtypBnr

        KousinHinBnr = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                HnBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        HnBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        HnBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            HnBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If HnBnr.KousinSiji <> 0 Then
                    HnBnr.KBN = PI_Kbn
                    HnBnr.CD = _sheet.Cells(i, 2).Text

                    If HnBnr.KousinSiji = defKousin.Add Or HnBnr.KousinSiji = defKousin.Upd Then
                        HnBnr.NM = _sheet.Cells(i, 3).Text
                        HnBnr.MNT_YMD = ""
                        HnBnr.INPMAN = gstrInpMan
                        HnBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(HnBnr)
                End If
            Next

            intRtn = WriteList_HinBnr(PI_Kbn, lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinHinBnr = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(商品分類)登録
    '   
    '引数：   PI_Kbn(I)        :   商品分類区分
    '         PI_WriteData(I)  :   対象分類マスタ(商品分類)
    '         PO_ErrMsg(O)     :   Errﾒｯｾｰｼﾞ
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function WriteList_HinBnr(PI_Kbn As String, ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' Writes item-level changes in one transaction on _itemClassManager.m_Com01. Delete,
        ' insert and update all receive the trimmed parent codes from txtHinBnrCd1 and
        ' txtHinBnrCd2, which btnHyoji_Click made read-only when the list was shown, so rows are
        ' saved under the parents they were loaded for.
        Dim blnTran As Boolean
        Dim Msg As String = ""

        'NOTE 変数初期化
        WriteList_HinBnr = -255
        PO_ErrMsg = ""

        Try

            If PI_WriteData Is Nothing Then
                Return Com01Def.Com01Err.Ok
            Else
                If PI_WriteData.Count = 0 Then
                    Return Com01Def.Com01Err.Ok
                End If
            End If

            If _itemClassManager.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTran = True
            End If

            ' The log caption follows the current target's radio.
            Select Case m_curTaisyo
                Case enmTaisyo.HnBnr1
                    Msg = ItemBannerRadio1.Text
                Case enmTaisyo.HnBnr2
                    Msg = ItemBannerRadio2.Text
                Case enmTaisyo.HnBnr3
                    Msg = ItemBannerRadio3.Text
            End Select

            For Each row As MstDef.gtypBnr In PI_WriteData
                Select Case row.KousinSiji
                    Case defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, " & "対象分類マスタ名: " & Msg & ", " & "コード：" & row.CD)
                        If _itemClassManager.FncDelete(PI_Kbn, row.CD, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                    Case defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, " & "対象分類マスタ名: " & Msg & ", " & "コード：" & row.CD)
                        If _itemClassManager.FncInsert(row, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                    Case defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, " & "対象分類マスタ名: " & Msg & ", " & "コード：" & row.CD)
                        If _itemClassManager.FncUpdate(row, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then Exit Function

                End Select

            Next

            _itemClassManager.m_Com01.Commit()
            blnTran = False
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If WriteList_HinBnr <> Com01Def.Com01Err.Ok And blnTran = True Then
                _itemClassManager.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(売上,仕入 配達・返却区分)更新処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinHaihenKbn() As Integer
        ' Builds delivery and return records over every row, including the last, since these
        ' targets have no blank entry row. Add and Upd records also get HAIHEN_FL for the current
        ' kind, the same flag GetHaihen filtered by when loading.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim HnBnr As MstDef.gtypBnr = New MstDef.gtypBnr

        KousinHaihenKbn = -255

        Try

            For i = 0 To _sheet.RowCount - 1
                HnBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        HnBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        HnBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            HnBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If HnBnr.KousinSiji <> 0 Then
                    HnBnr.CD = _sheet.Cells(i, 2).Text

                    If HnBnr.KousinSiji = defKousin.Add Or HnBnr.KousinSiji = defKousin.Upd Then
                        HnBnr.NM = _sheet.Cells(i, 3).Text
                        ' Kind flag per target: sales delivery, sales return, purchase delivery or
                        ' purchase return.
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                HnBnr.HAIHEN_FL = genmHaihenFl.UriHaitatu
                            Case enmTaisyo.Henkyaku
                                HnBnr.HAIHEN_FL = genmHaihenFl.UriHenkyaku
                            Case enmTaisyo.HaitatuSir
                                HnBnr.HAIHEN_FL = genmHaihenFl.SirHaitatu
                            Case enmTaisyo.HenkyakuSir
                                HnBnr.HAIHEN_FL = genmHaihenFl.SirHenkyaku
                        End Select

                        HnBnr.MNT_YMD = ""
                        HnBnr.INPMAN = gstrInpMan
                        HnBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(HnBnr)
                End If
            Next

            intRtn = WriteList_HaihenKbn(lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinHaihenKbn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function




#Region "更新"


    ''' <summary>
    ''' 倍率テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_HaihenKbn(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                         ByRef PO_ErrMsg As String) As Integer

        ' FuncRetBln marks an open transaction, and IntRtn becomes Ok only after Commit; a failed
        ' write or an exception leaves -255, so Finally rolls back.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            ' These early returns give Com01Def.Com01Err.Ok without opening a transaction. The Finally still
            ' runs with IntRtn at -255, but the flag is False, so no rollback is tried.
            If PI_WriteData Is Nothing Then Return Com01Def.Com01Err.Ok
            If PI_WriteData.Count = 0 Then Return Com01Def.Com01Err.Ok

            If _distribution.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatu.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.Henkyaku
                                FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.ReturnRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HaitatuSir
                                FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatuSir.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HenkyakuSir
                                FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.ReturnSirRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                        End Select
                        ' Deletes are keyed by code together with HAIHEN_FL.
                        ExecRtn = _distribution.FncDelete(ThisRecord.CD, _
                                                       ThisRecord.HAIHEN_FL, _
                                                       False, _
                                                       PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatu.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.Henkyaku
                                FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.ReturnRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HaitatuSir
                                FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatuSir.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HenkyakuSir
                                FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.ReturnSirRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                        End Select
                        ExecRtn = _distribution.FncInsert(ThisRecord, _
                                                       False, _
                                                       PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatu.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.Henkyaku
                                FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.ReturnRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HaitatuSir
                                FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatuSir.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HenkyakuSir
                                FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.ReturnSirRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                        End Select
                        ExecRtn = _distribution.FncUpdate(ThisRecord, _
                                                       False, _
                                                       PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                End Select

            Next

            _distribution.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> Com01Def.Com01Err.Ok And FuncRetBln = True Then
                _distribution.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Builds one record per changed grid row of the warehouse category sheet and writes them
    ''' through WriteList_SoukoBnr. Returns Com01Def.Com01Err.Ok or -255. Any error is shown in a message box here
    ''' and is not passed up.
    ''' </summary>
    Private Function KousinSoukoBnr() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim CurRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            CurRecord = New MstDef.gtypBnr

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                ' Rows with no instruction are skipped with Continue For, so only real changes
                ' reach the writer.
                If CurRecord.KousinSiji = defKousin.Skip Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            IntRtn = WriteList_SoukoBnr(List, FuncErrMsg)
            ' On any failure the writer returns -255 and fills FuncErrMsg, which the Finally
            ' shows. This test relies on every failure code being below Com01Def.Com01Err.Ok.
            If IntRtn < Com01Def.Com01Err.Ok Then Exit Try

            IntRtn = Com01Def.Com01Err.Ok
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 倉庫分類テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_SoukoBnr(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Writes warehouse classification changes in list order in one transaction on
        ' _warehouseCategory.m_Com01, logging each with the warehouse radio's caption. Ok only
        ' after Commit; once started, any failure is rolled back in Finally.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return Com01Def.Com01Err.Ok
            If PI_WriteData.Count = 0 Then Return Com01Def.Com01Err.Ok

            If _warehouseCategory.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.BannerRadioSo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _warehouseCategory.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.BannerRadioSo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _warehouseCategory.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.BannerRadioSo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _warehouseCategory.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                End Select

            Next

            _warehouseCategory.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> Com01Def.Com01Err.Ok And FuncRetBln = True Then
                _warehouseCategory.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' District counterpart of the save builders, using the district layout: code 2, name 3, staff
    ''' code 4 carried as TAN_CD for Add and Upd, and counter 9. Errors are shown here and the
    ''' result is Ok or -255.
    ''' </summary>
    Private Function KousinTiku() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim CurRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            CurRecord = New MstDef.gtypBnr

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.Skip Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.TAN_CD = _sheet.Cells(CntList, 4).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 9).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            ' An empty list returns Com01Def.Com01Err.Ok without opening a transaction, so saving with no
            ' changes writes nothing and shows nothing.
            IntRtn = WriteList_Tiku(List, FuncErrMsg)
            If IntRtn < Com01Def.Com01Err.Ok Then Exit Try

            IntRtn = Com01Def.Com01Err.Ok
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 地区テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_Tiku(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Writes district changes in list order in one transaction on _region.m_Com01, logging
        ' each with the district radio's caption; a failed call or an exception ends the loop and
        ' Finally rolls back.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return Com01Def.Com01Err.Ok
            If PI_WriteData.Count = 0 Then Return Com01Def.Com01Err.Ok

            If _region.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.DeliveryRadio.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _region.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.DeliveryRadio.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _region.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.DeliveryRadio.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _region.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                End Select

            Next

            _region.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> Com01Def.Com01Err.Ok And FuncRetBln = True Then
                _region.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Unit counterpart of the save builders: the same row rules with code 2, name 3 and counter 7,
    ''' written by WriteList_Tani; errors are shown here.
    ''' </summary>
    Private Function KousinTani() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim CurRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            CurRecord = New MstDef.gtypBnr

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.Skip Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            IntRtn = WriteList_Tani(List, FuncErrMsg)
            If IntRtn < Com01Def.Com01Err.Ok Then Exit Try

            IntRtn = Com01Def.Com01Err.Ok
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 単位テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_Tani(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Writes unit changes in list order in one transaction on m_clsTani.m_Com01, logging each
        ' with the unit radio's caption; Ok only after Commit, otherwise rolled back.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return Com01Def.Com01Err.Ok
            If PI_WriteData.Count = 0 Then Return Com01Def.Com01Err.Ok

            If m_clsTani.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.radTani.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsTani.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.radTani.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsTani.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.radTani.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsTani.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                End Select

            Next

            m_clsTani.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> Com01Def.Com01Err.Ok And FuncRetBln = True Then
                m_clsTani.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Honorific counterpart of the save builders with code 2, name 3 and counter 7, written by
    ''' WriteList_Keisyo; errors are shown here.
    ''' </summary>
    Private Function KousinKeisyo() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim CurRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            CurRecord = New MstDef.gtypBnr

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.Skip Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            IntRtn = WriteList_Keisyo(List, FuncErrMsg)
            If IntRtn < Com01Def.Com01Err.Ok Then Exit Try

            IntRtn = Com01Def.Com01Err.Ok
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 形状テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_Keisyo(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Writes honorific changes in list order in one transaction on m_clsKeisyo.m_Com01,
        ' logging each with the honorific radio's caption; Ok only after Commit, otherwise rolled
        ' back.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return Com01Def.Com01Err.Ok
            If PI_WriteData.Count = 0 Then Return Com01Def.Com01Err.Ok

            If m_clsKeisyo.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.radKeisyo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsKeisyo.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.radKeisyo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsKeisyo.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.radKeisyo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsKeisyo.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> Com01Def.Com01Err.Ok Then Exit Try
                End Select

            Next

            m_clsKeisyo.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> Com01Def.Com01Err.Ok And FuncRetBln = True Then
                m_clsKeisyo.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Payment method counterpart of the save builders with code 2, name 3 and counter 7, written
    ''' by WriteList_Siharai; errors are shown here.
    ''' </summary>
    Private Function KousinSiharai() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
        Dim CurRecord As MstDef.gtypBnr

        IntRtn = -255

        Try
            CurRecord = New MstDef.gtypBnr

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.Skip Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            IntRtn = WriteList_Siharai(List, FuncErrMsg)
            If IntRtn < Com01Def.Com01Err.Ok Then Exit Try

            IntRtn = Com01Def.Com01Err.Ok
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function
#End Region




#Region "メンバー"

#End Region

#Region "支払方法更新"
    '支払方法更新
    Private Function WriteList_Siharai(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        ' Writes payment method changes in list order in one transaction on m_clsSiharai.m_Com01,
        ' comparing results with a literal 0. Exit Function inside the Try still runs Finally,
        ' which rolls back unless the function value was set to 0 after Commit.
        Dim blnTrans As Boolean
        Dim wi As Integer
        Dim intRet As Integer
        Dim typWrite As MstDef.gtypBnr

        WriteList_Siharai = -255

        Try

            PO_ErrMsg = ""

            If (PI_WriteData Is Nothing) Then
                WriteList_Siharai = 0
                Exit Function
            End If
            If (PI_WriteData.Count = 0) Then
                WriteList_Siharai = 0
                Exit Function
            End If

            If m_clsSiharai.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnTrans = True

            '登録操作
            For wi = 0 To PI_WriteData.Count - 1

                typWrite = PI_WriteData.Item(wi)

                Select Case typWrite.KousinSiji

                    Case defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & radSiharai.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsSiharai.FncDelete(typWrite.CD, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & radSiharai.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsSiharai.FncInsert(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & radSiharai.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsSiharai.FncUpdate(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                End Select

            Next wi

            m_clsSiharai.m_Com01.Commit()
            blnTrans = False

            WriteList_Siharai = 0

            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Function
        Finally

            If WriteList_Siharai = 0 Then
            Else
                If blnTrans Then
                    m_clsSiharai.m_Com01.RollBack()
                    blnTrans = False
                End If
            End If

        End Try

    End Function

#End Region

#Region "目的更新"

    '目的更新
    Private Function KousinMokuteki() As Integer

        ' Purpose counterpart of the save builders with code 2, name 3 and counter 7; a negative
        ' result from WriteList_Mokuteki leaves -255, and its message is shown in Finally.
        Dim strErrMsg As String
        Dim wi As Integer
        Dim typData As MstDef.gtypBnr
        Dim typWrite As New List(Of MstDef.gtypBnr)

        strErrMsg = ""
        typData = Nothing

        KousinMokuteki = -255

        Try

            For wi = 0 To _sheet.RowCount - 2

                typData.Initialize()

                If _sheet.Cells(wi, m_trkCol).Text = "" Then

                    If CBool(_sheet.Cells(wi, m_delCol).Value) = False Then

                        typData.KousinSiji = defKousin.Add
                    Else
                    End If
                Else
                    If CBool(_sheet.Cells(wi, m_delCol).Value) = True Then
                        typData.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(wi, m_chgCol).Value) = 1 Then

                            typData.KousinSiji = defKousin.Upd
                        Else
                        End If
                    End If
                End If

                ' Rows whose KousinSiji is still 0 after the tests are not added to the write
                ' list.
                If typData.KousinSiji <> 0 Then

                    typData.CD = _sheet.Cells(wi, 2).Text

                    If (typData.KousinSiji = defKousin.Add) Or _
                       (typData.KousinSiji = defKousin.Upd) Then

                        typData.NM = _sheet.Cells(wi, 3).Text
                        typData.MNT_YMD = ""
                        typData.INPMAN = gstrInpMan
                        typData.CNTER = CInt(_sheet.Cells(wi, 7).Value)

                    End If

                    typWrite.Add(typData)

                End If
            Next

            If WriteList_Mokuteki(typWrite, strErrMsg) < 0 Then
                Exit Function
            End If

            KousinMokuteki = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Function
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '目的更新
    Private Function WriteList_Mokuteki(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        ' Writes purpose changes in list order in one transaction on m_clsMokuteki.m_Com01; like
        ' WriteList_Siharai it tests for 0 and relies on Finally to roll back any exit before the
        ' final assignment.
        Dim blnTrans As Boolean
        Dim wi As Integer
        Dim intRet As Integer
        Dim typWrite As MstDef.gtypBnr

        WriteList_Mokuteki = -255

        Try

            PO_ErrMsg = ""

            If (PI_WriteData Is Nothing) Then
                WriteList_Mokuteki = 0
                Exit Function
            End If
            If (PI_WriteData.Count = 0) Then
                WriteList_Mokuteki = 0
                Exit Function
            End If

            If m_clsMokuteki.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnTrans = True

            '登録操作
            For wi = 0 To PI_WriteData.Count - 1

                typWrite = PI_WriteData.Item(wi)

                Select Case typWrite.KousinSiji

                    Case defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & radMokuteki.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsMokuteki.FncDelete(typWrite.CD, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & radMokuteki.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsMokuteki.FncInsert(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & radMokuteki.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsMokuteki.FncUpdate(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                End Select

            Next wi

            m_clsMokuteki.m_Com01.Commit()
            blnTrans = False

            WriteList_Mokuteki = 0

            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Function
        Finally

            If WriteList_Mokuteki = 0 Then
            Else
                If blnTrans Then
                    m_clsMokuteki.m_Com01.RollBack()
                    blnTrans = False
                End If
            End If

        End Try

    End Function

#End Region

#Region "バックグラウンド更新処理"


    ''' <summary>
    ''' バックグラウンド更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        ' Save worker: dispatches to the Kousin function of the current target and puts its result
        ' in e.Result; the four delivery and return kinds share KousinHaihenKbn. Those functions
        ' show their own messages, so this handler reports only exceptions of its own.
        Dim strErrMsg As String = ""      'エラー時メッセージ
        Try

            e.Result = -255

            Dim intRet As Integer = -255

            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    intRet = KousinTokskBnr()
                Case enmTaisyo.SkBnr
                    intRet = KousinSirskBnr()
                Case enmTaisyo.HnBnr1
                    intRet = KousinHinBnr("1")
                Case enmTaisyo.HnBnr2
                    intRet = KousinHinBnr("2")
                Case enmTaisyo.HnBnr3
                    intRet = KousinHinBnr("3")
                Case enmTaisyo.Haitatu, enmTaisyo.Henkyaku, enmTaisyo.HaitatuSir, enmTaisyo.HenkyakuSir
                    intRet = KousinHaihenKbn()
                Case enmTaisyo.SoBnr
                    intRet = KousinSoukoBnr()
                Case enmTaisyo.Tiku
                    intRet = KousinTiku()
                Case enmTaisyo.Tani
                    intRet = KousinTani()
                Case enmTaisyo.Keisyo
                    intRet = KousinKeisyo()
                Case enmTaisyo.Siharai
                    intRet = KousinSiharai()
                Case enmTaisyo.Mokuteki
                    intRet = KousinMokuteki()
            End Select

            e.Result = intRet

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' バックグラウンド進捗状況
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' バックグラウンド処理完了
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        ' On the UI thread: a result of exactly -255 calls FK01_FncToTopGamenEx; anything else
        ' reloads the target through FncShowItiran so saved rows come back from the database and
        ' Init mode turns F5 off again.
        Dim strErrMsg As String = ""      'エラー時メッセージ
        Try
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                Call FncShowItiran(m_curTaisyo)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Sub
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


#Region "wgcItiran（一覧）イベント"


    ''' <summary>
    ''' 一覧でコードの上でリターンを押されたらボタンにフォーカスする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ItiranEditor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNm.KeyDown, txtItiranCd.KeyDown, txtItiranTanCd.KeyDown

        ' Editors share the grid's key navigation, so Enter and the arrows move between cells
        ' while typing, within the caret rules of FncItiranKeyDown.
        FncItiranKeyDown(sender, e)

    End Sub

#End Region

#Region "商品分類 表示ボタンクリック"

    ''' <summary>
    ''' 表示ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHyoji_Click(sender As Object, e As System.EventArgs) Handles DisplayButton.Click

        ' Display button for the second and third item levels. It commits any edit, requires the
        ' parent codes that level needs, logs the request, makes those code boxes read-only and
        ' loads. The lock keeps later checks and saves on the same parents until
        ' FncShowItiran_State unlocks them; for other targets it just reloads.
        HideEditor(True)

        If m_curTaisyo = enmTaisyo.HnBnr2 Then
            '商品分類（大分類）の入力チェック
            If Trim(txtHinBnrCd1.Text) = "" Then
                MessageBox.Show(lblHinBnr1Title.Text & "を入力して下さい。", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd1
                Exit Sub
            Else
                FK01_WriteOpeLog("表示", ItemBannerRadio2.Text & "を表示, " & lblHinBnr1Title.Text & " :" & txtHinBnrCd1.Text)
                txtHinBnrCd1.ReadOnly = True
            End If
        ElseIf m_curTaisyo = enmTaisyo.HnBnr3 Then
            '商品分類（大分類）の入力チェック
            If Trim(txtHinBnrCd1.Text) = "" Then
                MessageBox.Show(lblHinBnr1Title.Text & "を入力して下さい。", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd1
                Exit Sub
            End If
            '商品分類（中分類）の入力チェック
            If Trim(txtHinBnrCd2.Text) = "" Then
                MessageBox.Show(lblHinBnr2Title.Text & "を入力して下さい。", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd2
                Exit Sub
            End If
            FK01_WriteOpeLog("表示", ItemBannerRadio3.Text & "を表示, " & lblHinBnr1Title.Text & " :" & txtHinBnrCd1.Text & lblHinBnr2Title.Text & " :" & txtHinBnrCd2.Text)
            txtHinBnrCd1.ReadOnly = True
            txtHinBnrCd2.ReadOnly = True
        End If

        FncShowItiran(m_curTaisyo)

    End Sub

#End Region

    ''' <summary>
    ''' 商品分類（大分類）のエンターでフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtHinBnrCd1.KeyDown
        ' Enter on a filled parent code moves to the next control; on an empty one it opens the
        ' lookup as if F4 had been pressed.
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd1.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd1, True, True, True, True)
            Else
                txtHinBnrCd1.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' 商品分類（大分類）の参照選択後にフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd1_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinBnrCd1.SansyoSelected
        ' After a lookup selection focus moves on, the same as Enter on a filled box.
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' 商品分類（中分類）のエンターでフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtHinBnrCd2.KeyDown
        ' Same Enter behaviour for the second-level parent code.
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd2.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd2, True, True, True, True)
            Else
                txtHinBnrCd2.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' 商品分類（中分類）の参照選択後にフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd2_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinBnrCd2.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' 項目リスト作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateKoumokuList(ByVal PI_Taisyo As enmTaisyo, ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))

        ' Fills PO_KoumokuList with the export columns: target-specific code and name columns,
        ' where the item levels add a level column and three code columns and districts add staff
        ' code and short name, then five shared columns for registration date, update date, input
        ' person code and short name, and update counter. JpnColNm becomes the header and SqlColNm
        ' the dataset column each cell is read from.
        Dim typKoumoku As New gtypMstListKoumoku

        With PO_KoumokuList

            ' The list is cleared first because m_List is reused across exports.
            .Clear()

            Select Case PI_Taisyo
                Case enmTaisyo.TkBnr

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "得意先分類コード"
                    typKoumoku.SqlColNm = "TOKSK_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "得意先分類名"
                    typKoumoku.SqlColNm = "TOKSK_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.SkBnr

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入先分類コード"
                    typKoumoku.SqlColNm = "SIRSK_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入先分類名"
                    typKoumoku.SqlColNm = "SIRSK_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類区分"
                    typKoumoku.SqlColNm = "HIN_BNR_KBN"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    ' These three headers are matched by text in MakeExcel_Direct_HinBnr to place
                    ' the parent codes on child rows, so the strings must stay identical in both
                    ' places.
                    typKoumoku.JpnColNm = "商品分類１(" & gstrHIN_BNR1 & ")コード"
                    typKoumoku.SqlColNm = "HIN_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類２(" & gstrHIN_BNR2 & ")コード"
                    typKoumoku.SqlColNm = "HIN_BNR_CD1"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類３(" & gstrHIN_BNR3 & ")コード"
                    typKoumoku.SqlColNm = "HIN_BNR_CD2"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類名"
                    typKoumoku.SqlColNm = "HIN_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Haitatu

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "配達区分コード"
                    ' All four delivery and return kinds read the same HAIHEN_CD and HAIHEN_NM
                    ' columns; only the header text differs.
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "配達区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Henkyaku

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "返却区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "返却区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.HaitatuSir

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入配達区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入配達区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.HenkyakuSir

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入返却区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入返却区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.SoBnr

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "倉庫分類コード"
                    typKoumoku.SqlColNm = "SOUKO_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "倉庫分類名"
                    typKoumoku.SqlColNm = "SOUKO_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Tiku

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "地区コード"
                    typKoumoku.SqlColNm = "TIKU_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "地区名"
                    typKoumoku.SqlColNm = "TIKU_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "担当者コード"
                    typKoumoku.SqlColNm = "TAN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "担当者略名"
                    typKoumoku.SqlColNm = "TAN_RM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Tani

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "単位コード"
                    typKoumoku.SqlColNm = "TANI_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "単位名"
                    typKoumoku.SqlColNm = "TANI_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Keisyo

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "敬称コード"
                    typKoumoku.SqlColNm = "KEISYO_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "敬称名"
                    typKoumoku.SqlColNm = "KEISYO_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Siharai

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "支払方法コード"
                    typKoumoku.SqlColNm = "SIHARAI_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "支払方法名"
                    typKoumoku.SqlColNm = "SIHARAI_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Mokuteki

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "使用目的コード"
                    typKoumoku.SqlColNm = "MOKUTEKI_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "使用目的名"
                    typKoumoku.SqlColNm = "MOKUTEKI_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

            End Select

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "登録日時"
            typKoumoku.SqlColNm = "TRK_YMD"
            ' xlGeneral columns get a custom number format only when FormatStr is set; without one
            ' the writers give them the text format "@" and write strings.
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新日時"
            typKoumoku.SqlColNm = "MNT_YMD"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者コード"
            typKoumoku.SqlColNm = "INPMAN"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者略名"
            typKoumoku.SqlColNm = "INPMAN_RM"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新回数"
            typKoumoku.SqlColNm = "CNTER"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

        End With
    End Sub



    ''' <summary>
    ''' Writes the current target's table to a new workbook at PI_FileNm: a header row from
    ''' PI_OutList, one row per dataset row, then autofit, save and open. Returns 0, or -255 with
    ''' PO_ErrMsg filled. A fetch result of 15 is reported as no data to output.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),
                                       ByRef PI_FileNm As String,
                                       ByRef PO_ErrMsg As String
                                       ) As Integer

        Dim intRtn As Integer
        Dim dsList As DataSet = Nothing
        Dim strSelect As String = ""
        Dim intRow As Integer

        '処理結果（初期：NG)
        MakeExcel_Direct = -255

        Try
            PO_ErrMsg = ""
            dsList = New DataSet

            ' Each manager fills dsList with the table for the target; strSelect is passed empty.
            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    intRtn = _deliveryReturnManager.GetTokskBnr(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.SkBnr
                    intRtn = _supplierCategory.GetSirskBnr(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.HnBnr1
                Case enmTaisyo.Haitatu
                    intRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.UriHaitatu, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Henkyaku
                    intRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.UriHenkyaku, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.HaitatuSir
                    intRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.SirHaitatu, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.HenkyakuSir
                    intRtn = _distribution.GetHaihen(FKDef.genmHaihenFl.SirHenkyaku, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.SoBnr
                    intRtn = _warehouseCategory.GetSoukoBnr(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Tiku
                    intRtn = _region.GetTiku(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Tani
                    intRtn = m_clsTani.GetTani(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Keisyo
                    intRtn = m_clsKeisyo.GetKeisyo(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Siharai
                    intRtn = m_clsSiharai.GetSiharai(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Mokuteki
                    intRtn = m_clsMokuteki.GetMokuteki(dsList, strSelect, PO_ErrMsg)
            End Select
            ' Negative is a fetch error with PO_ErrMsg already set; 15 is turned into the no-data
            ' message and nothing is written.
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            ' A file still at the path is deleted and the FileInfo recreated, so the package
            ' starts from an empty workbook.
            Dim fi As New System.IO.FileInfo(PI_FileNm)
            If fi.Exists Then
                fi.Delete()
                fi = New System.IO.FileInfo(PI_FileNm)
            End If
            Dim ep As ExcelPackage = New ExcelPackage(fi)
            Dim sheet As ExcelWorksheet

            Dim sheetNm As String = "Sheet1"
            sheet = ep.Workbook.Worksheets.Add(sheetNm)

            ' Row 1 holds headers and data starts at row 2. Example: three dataset rows fill rows
            ' 2 to 4.
            intRow = 1

            For i As Integer = 0 To PI_OutList.Count - 1
                sheet.Cells(intRow, i + 1).Value = PI_OutList(i).JpnColNm
                sheet.Column(i + 1).Style.Font.Name = "Meiryo UI"

                ' A column gets FormatStr only when it is xlGeneral with a format given; every
                ' other column is formatted as text "@", so codes keep leading zeros as typed.
                If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                    AndAlso PI_OutList(i).FormatStr <> "" Then

                    sheet.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    sheet.Column(i + 1).Style.Numberformat.Format = "@"
                End If

            Next i

            intRow += 1

            For i As Integer = 0 To dsList.Tables(0).Rows.Count - 1
                Dim row As DataRow
                Dim sqlColNm As String
                Dim JpnColNm As String

                row = dsList.Tables(0).Rows(i)

                For c As Integer = 0 To PI_OutList.Count - 1
                    sqlColNm = PI_OutList(c).SqlColNm
                    JpnColNm = PI_OutList(c).JpnColNm

                    ' Formatted columns write a Decimal, or 0 for NULL; all others write the
                    ' trimmed string with line breaks turned into spaces, or an empty string for
                    ' NULL.
                    If PI_OutList(c).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                        And PI_OutList(c).FormatStr <> "" Then

                        If Not row.IsNull(sqlColNm) Then
                            sheet.Cells(intRow, c + 1).Value = CType(row.Item(sqlColNm), Decimal)
                        Else
                            sheet.Cells(intRow, c + 1).Value = 0
                        End If
                    Else
                        If Not row.IsNull(sqlColNm) Then
                            sheet.Cells(intRow, c + 1).Value = Replace(CType(row.Item(sqlColNm), String).Trim(), vbNewLine, " ")
                        Else
                            sheet.Cells(intRow, c + 1).Value = ""
                        End If
                    End If

                Next c
                intRow += 1
            Next i

            sheet.Cells.AutoFitColumns()

            ep.Save()

            ' Process.Start on the file path opens the workbook with whatever program the shell
            ' associates with its extension.
            System.Diagnostics.Process.Start(PI_FileNm)

            dsList.Dispose()
            dsList = Nothing

            MakeExcel_Direct = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString() & vbNewLine & stFrame.GetMethod.Name
        Finally

            '終了処理
            If Not dsList Is Nothing Then
                ' Disposes the dataset on every path; the success path has already done so and set
                ' it to Nothing, so this only acts after a failure.
                dsList.Dispose()
                dsList = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Exports all three item levels as one outline: each first-level row is followed by its
    ''' second-level rows, and each of those by its third-level rows. The levels are fetched into
    ''' the tables Bnr1, Bnr2 and Bnr3 of one dataset; only an empty first level counts as no data.
    ''' </summary>
    Private Function MakeExcel_Direct_HinBnr(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),
                                  ByRef PI_FileNm As String,
                                  ByRef PO_ErrMsg As String
                                  ) As Integer

        Dim intRtn As Integer
        Dim dsList As DataSet = Nothing
        Dim intRow As Integer

        '処理結果（初期：NG)
        MakeExcel_Direct_HinBnr = -255

        Try
            PO_ErrMsg = ""
            dsList = New DataSet

            ' The fifth argument names the table that receives the rows, which the later
            ' Tables("Bnr1"), Tables("Bnr2") and Tables("Bnr3") lookups rely on.
            intRtn = _itemClassManager.GetHinBnr("1", dsList, "", "", "Bnr1", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            intRtn = _itemClassManager.GetHinBnr("2", dsList, "", "", "Bnr2", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If
            intRtn = _itemClassManager.GetHinBnr("3", dsList, "", "", "Bnr3", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If

            Dim fi As New System.IO.FileInfo(PI_FileNm)
            If fi.Exists Then
                fi.Delete()
                fi = New System.IO.FileInfo(PI_FileNm)
            End If
            Dim ep As ExcelPackage = New ExcelPackage(fi)
            Dim sheet As ExcelWorksheet

            Dim sheetNm As String = "Sheet1"
            sheet = ep.Workbook.Worksheets.Add(sheetNm)

            intRow = 1

            For c As Integer = 0 To PI_OutList.Count - 1
                sheet.Cells(intRow, c + 1).Value = PI_OutList(c).JpnColNm
                sheet.Column(c + 1).Style.Font.Name = "Meiryo UI"

                If PI_OutList(c).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                    AndAlso PI_OutList(c).FormatStr <> "" Then
                    sheet.Column(c + 1).Style.Numberformat.Format = PI_OutList(c).FormatStr
                Else
                    sheet.Column(c + 1).Style.Numberformat.Format = "@"
                End If
            Next c

            intRow += 1

            Dim row As DataRow
            Dim rowBnr1() As DataRow
            Dim rowBnr2() As DataRow
            Dim i, r1, r2 As Integer
            Dim sqlColNm As String
            Dim JpnColNm As String

            ' First-level rows are written with the ordinary column rules used by
            ' MakeExcel_Direct.
            For i = 0 To dsList.Tables("Bnr1").Rows.Count - 1
                row = dsList.Tables(0).Rows(i)

                For c As Integer = 0 To PI_OutList.Count - 1
                    sqlColNm = PI_OutList(c).SqlColNm
                    JpnColNm = PI_OutList(c).JpnColNm

                    If PI_OutList(c).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                        And PI_OutList(c).FormatStr <> "" Then

                        If Not row.IsNull(sqlColNm) Then
                            sheet.Cells(intRow, c + 1).Value = CType(row.Item(sqlColNm), Decimal)
                        Else
                            sheet.Cells(intRow, c + 1).Value = 0
                        End If
                    Else
                        If Not row.IsNull(sqlColNm) Then
                            sheet.Cells(intRow, c + 1).Value = Replace(CType(row.Item(sqlColNm), String).Trim(), vbNewLine, " ")
                        Else
                            sheet.Cells(intRow, c + 1).Value = ""
                        End If
                    End If
                Next c
                intRow += 1

                ' Second-level rows belong to a first-level row when their HIN_BNR_CD1 equals its
                ' HIN_BNR_CD.
                rowBnr1 = dsList.Tables("Bnr2").Select("HIN_BNR_CD1 = '" & CType(row.Item("HIN_BNR_CD"), String) & "'")
                For r1 = 0 To rowBnr1.Length - 1
                    For c As Integer = 0 To PI_OutList.Count - 1
                        sqlColNm = PI_OutList(c).SqlColNm
                        JpnColNm = PI_OutList(c).JpnColNm

                        ' On child rows the code columns are filled by matching header text: the
                        ' level-1 code column shows the parent code from HIN_BNR_CD1 and the
                        ' level-2 column the row's own HIN_BNR_CD.
                        If JpnColNm = "商品分類１(" & FK01.gstrHIN_BNR1 & ")コード" Then
                            sheet.Cells(intRow, c + 1).Value = CType(rowBnr1(r1).Item("HIN_BNR_CD1"), String)
                        ElseIf JpnColNm = "商品分類２(" & FK01.gstrHIN_BNR2 & ")コード" Then
                            sheet.Cells(intRow, c + 1).Value = CType(rowBnr1(r1).Item("HIN_BNR_CD"), String)
                        Else
                            If PI_OutList(c).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                                And PI_OutList(c).FormatStr <> "" Then

                                If Not rowBnr1(r1).IsNull(sqlColNm) Then
                                    sheet.Cells(intRow, c + 1).Value = CType(rowBnr1(r1).Item(sqlColNm), Decimal)
                                Else
                                    sheet.Cells(intRow, c + 1).Value = 0
                                End If
                            Else
                                If Not rowBnr1(r1).IsNull(sqlColNm) Then
                                    sheet.Cells(intRow, c + 1).Value = Replace(CType(rowBnr1(r1).Item(sqlColNm), String).Trim(), vbNewLine, " ")
                                Else
                                    sheet.Cells(intRow, c + 1).Value = ""
                                End If
                            End If
                        End If
                    Next c
                    intRow += 1

                    ' Third-level rows must match the first-level code in HIN_BNR_CD1 and the
                    ' second-level code in HIN_BNR_CD2. Example: first level "01" with children
                    ' "A" and "B", and "A" with child "X", gives the rows 01, A, X, B in that
                    ' order.
                    rowBnr2 = dsList.Tables("Bnr3").Select("HIN_BNR_CD1 = '" & CType(row.Item("HIN_BNR_CD"), String) _
                                                            & "' AND HIN_BNR_CD2 = '" & CType(rowBnr1(r1).Item("HIN_BNR_CD"), String) & "'")
                    For r2 = 0 To rowBnr2.Length - 1
                        For c As Integer = 0 To PI_OutList.Count - 1
                            sqlColNm = PI_OutList(c).SqlColNm
                            JpnColNm = PI_OutList(c).JpnColNm

                            ' On third-level rows the three code columns hold HIN_BNR_CD1,
                            ' HIN_BNR_CD2 and the row's own HIN_BNR_CD.
                            If JpnColNm = "商品分類１(" & FK01.gstrHIN_BNR1 & ")コード" Then
                                sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item("HIN_BNR_CD1"), String)
                            ElseIf JpnColNm = "商品分類２(" & FK01.gstrHIN_BNR2 & ")コード" Then
                                sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item("HIN_BNR_CD2"), String)
                            ElseIf JpnColNm = "商品分類３(" & FK01.gstrHIN_BNR3 & ")コード" Then
                                sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item("HIN_BNR_CD"), String)
                            Else
                                If PI_OutList(c).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                                    And PI_OutList(c).FormatStr <> "" Then

                                    If Not rowBnr2(r2).IsNull(sqlColNm) Then
                                        sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item(sqlColNm), Decimal)
                                    Else
                                        sheet.Cells(intRow, c + 1).Value = 0
                                    End If
                                Else
                                    If Not rowBnr2(r2).IsNull(sqlColNm) Then
                                        sheet.Cells(intRow, c + 1).Value = Replace(CType(rowBnr2(r2).Item(sqlColNm), String).Trim(), vbNewLine, " ")
                                    Else
                                        sheet.Cells(intRow, c + 1).Value = ""
                                    End If

                                End If
                            End If
                        Next c
                        intRow += 1
                    Next r2
                Next r1
            Next i

            sheet.Cells.AutoFitColumns()

            ep.Save()

            System.Diagnostics.Process.Start(PI_FileNm)

            dsList.Dispose()
            dsList = Nothing

            MakeExcel_Direct_HinBnr = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString() & vbNewLine & stFrame.GetMethod.Name
        Finally

            '終了処理
            If Not dsList Is Nothing Then
                dsList.Dispose()
                dsList = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Releases the components container when disposing, then lets the base form dispose.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    ''' <summary>処理画面モード</summary>
    Private Enum MyMode
        ''' <summary>初期表示</summary>
        Init = 0
        ''' <summary>初期表示エラー</summary>
        InitErr = 1
        ''' <summary>編集</summary>
        Changed = 2
    End Enum

    ''' <summary>シートのカラム位置</summary>
    Private Enum enmCol
        ''' <summary>変更フラグ</summary>
        HenkoFlg = 0
        ''' <summary>削除ボタン</summary>
        DelBtn = 1
        ''' <summary>コード</summary>
        Cd = 2
        ''' <summary>名称</summary>
        Nm = 3
        ''' <summary>登録日時</summary>
        TrkYmd = 4
        ''' <summary>更新日時</summary>
        MntYmd = 5
        ''' <summary>入力者名</summary>
        InpmanRm = 6
        ''' <summary>作成者名</summary>
        Cnter = 7
    End Enum

    ''' <summary>シートの種類</summary>
    Private Enum SheetKind
        ''' <summary>分類シート</summary>
        Bnr = 0
        ''' <summary>地区シート</summary>
        Region = 1
    End Enum

    ''' <summary>分類シートのカラム位置</summary>
    Public Enum enmTaisyo
        ''' <summary>部署区分コード</summary>
        TkBnr = 0
        ''' <summary>出納用部署区分コード</summary>
        SkBnr = 1
        ''' <summary>配達報告書用帳票上部固定印字１</summary>
        HnBnr1 = 2
        ''' <summary>配達報告書用帳票上部固定印字２</summary>
        HnBnr2 = 3
        ''' <summary>配達報告書用帳票上部固定印字３</summary>
        HnBnr3 = 4
        ''' <summary>配達報告書用帳票合計欄（部数）</summary>
        Haitatu = 5
        ''' <summary>配達報告書用帳票内訳欄見出し</summary>
        Henkyaku = 6
        ''' <summary>配達報告書用帳票一番下見出し（配達部数及び返却部数ともに城東・城西・城北）</summary>
        HaitatuSir = 7
        ''' <summary>配達報告書用帳票一番下見出し（配達部数・城東、配達部数・城西、配達部数・城北）</summary>
        HenkyakuSir = 8
        ''' <summary>支払計算書用帳票印刷有無フラグ</summary>
        Siharai = 9
        ''' <summary>送金計算書用帳票印刷有無</summary>
        SoBnr = 10
        ''' <summary>地区グループ有無</summary>
        Tiku = 11
        ''' <summary>単位</summary>
        Tani = 12
        ''' <summary>敬称（担当者名称敬称）</summary>
        Keisyo = 13
        ''' <summary>目的（店所帳票目的印字）</summary>
        Mokuteki = 14
    End Enum

    ''' <summary>地区シートのカラム位置</summary>
    Private Enum enmTikuCol
        ''' <summary>変更フラグ</summary>
        HenkoFlg = 0
        ''' <summary>削除ボタン</summary>
        DelBtn = 1
        ''' <summary>地区コード</summary>
        Cd = 2
        ''' <summary>地区名</summary>
        Nm = 3
        ''' <summary>担当者コード</summary>
        TanCd = 4
        ''' <summary>担当者名</summary>
        TanRm = 5
        ''' <summary>登録日時</summary>
        TrkYmd = 6
        ''' <summary>更新日時</summary>
        MntYmd = 7
        ''' <summary>入力者名</summary>
        InpmanRm = 8
        ''' <summary>作成者名</summary>
        Cnter = 9
    End Enum

End Class
