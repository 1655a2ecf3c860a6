Option Strict On

Imports GrapeCity.Win.Editors
Imports MasterDefinitions
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AuxClassificationForm
    Inherits MiteRio.BaseForm

    '--- 定数定義 ---
    Const C_WIDTH_NM_BNR As Integer = 95    '区分名称カラム幅
    Const C_WIDTH_NM_TANI As Integer = 55   '単位名称カラム幅
    Const C_WIDTH_NM_HIN_BNR As Integer = 150   '品目分類名称カラム幅
    Private Const C_HEIGHT_PNL_HYOJI As Integer = 130
    Private Const C_HEIGHT_PNL_HIHYOJI As Integer = 95
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_補助分類登録.txt"                       '使用しない
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_補助分類登録Exp.txt"             '使用しない
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    '--- メンバー変数 ---
    Private m_bnrData As List(Of ClassificationRecord)   '区分データ
    Private _deliveryReturnManager As CLS_M31_TokskBnr
    Private _supplierCategory As CLS_M41_SirskBnr
    Private _itemClassManager As ItemClassManager
    Private _distribution As CLS_M37_Haihen
    Private _warehouseCategory As CLS_M49_SoukoBnr
    Private _region As RegionData
    Private m_clsTani As CLS_M21_Tani
    Private m_clsKeisyo As CLS_M22_Keisyo
    Private m_clsSiharai As CLS_M70_Siharai       '20250115
    Private m_clsMokuteki As CLS_M71_Mokuteki     '20250314
    Private m_curTaisyo As enmTaisyo
    Private m_curSht As SheetKind
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer     '20240918
    Private m_cntCol As Integer     '20240918
    Private m_mode As MyMode
    Private m_colorSelected As System.Drawing.Color = Color.DarkSlateBlue
    Private m_bnrRad(14) As RadioButton
    Private _sheet As SheetView
    Private m_List As List(Of gtypMstListKoumoku) = New List(Of gtypMstListKoumoku)

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
        Dim errMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False
            ' Rights are read once here into module-level flags, which SetSpdCellLock uses for
            ' cell locking.
            MDL_M21_Main.m_kengenHyj = CommonFunctions.FK01_Kengen_CanSyokai(-1)
            MDL_M21_Main.m_kengenAdd = CommonFunctions.FK01_Kengen_CanAdd(-1)
            MDL_M21_Main.m_kengenEdt = CommonFunctions.FK01_Kengen_CanEdit(-1)
            MDL_M21_Main.m_kengenDel = CommonFunctions.FK01_Kengen_CanDelete(-1)
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ItemBannerRadio1.Text = CommonFunctions.gstrHIN_BNR1
            ItemBannerRadio2.Text = CommonFunctions.gstrHIN_BNR2
            ItemBannerRadio3.Text = CommonFunctions.gstrHIN_BNR3
            lblHinBnr1Title.Text = CommonFunctions.gstrHIN_BNR1
            txtHinBnrCd1.Text = ""
            ItemBanner1NameLabel.Text = ""
            lblHinBnr2Title.Text = CommonFunctions.gstrHIN_BNR2
            txtHinBnrCd2.Text = ""
            ItemBanner2NameLabel.Text = ""
            txtHinBnrCd1.ReadOnly = False
            txtHinBnrCd2.ReadOnly = False
            ItemBanner1Panel.Visible = False
            ItemBanner1Panel.Enabled = False
            ItemBanner2Panel.Visible = False
            ItemBanner2Panel.Enabled = False
            ' Starts at the height for hidden item-category panels, matching the panels hidden
            ' above.
            Panel2.Height = C_HEIGHT_PNL_HIHYOJI
            spdMaster.Dock = DockStyle.Fill
            ' On a nonzero result the constructor stops here. The category managers, m_bnrData and
            ' m_bnrRad then stay unset.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            _deliveryReturnManager = New CLS_M31_TokskBnr(CommonFunctions.gcnnMain)
            _supplierCategory = New CLS_M41_SirskBnr(CommonFunctions.gcnnMain)
            _itemClassManager = New ItemClassManager(CommonFunctions.gcnnMain)
            _distribution = New CLS_M37_Haihen(CommonFunctions.gcnnMain)
            _warehouseCategory = New CLS_M49_SoukoBnr(CommonFunctions.gcnnMain)
            _region = New RegionData(CommonFunctions.gcnnMain)
            m_clsTani = New CLS_M21_Tani(CommonFunctions.gcnnMain)
            m_clsKeisyo = New CLS_M22_Keisyo(CommonFunctions.gcnnMain)
            m_clsSiharai = New CLS_M70_Siharai(CommonFunctions.gcnnMain)
            m_clsMokuteki = New CLS_M71_Mokuteki(CommonFunctions.gcnnMain)
            m_bnrData = New List(Of ClassificationRecord)
            ' Fills all 15 slots of m_bnrRad (upper bound 14). Another category radio would need
            ' the bound raised too.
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
            ' Frame 0 of a new StackTrace is this method, so the message names where the exception
            ' was caught, not where it was thrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_M21_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim errMsg As String = ""
        Dim iniValue As String = ""
        Try
            ' A negative result ends Load before the window size is restored or any list is shown.
            If CommonFunctions.FK01_UpdateActivePG(CommonFunctions.gstrPgID, Me.Handle, errMsg) < 0 Then
                Exit Sub
            End If
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranCd", "txtItiranTanCd", "txtItiranNm", "txtHinBnrCd1", "txtHinBnrCd2"}, True)
            ' The value is the FormWindowState integer written in FormClosing. "2" maximizes, "0"
            ' restores the saved width and height, and "1" restores nothing, so the window never
            ' reopens minimized. A non-numeric value makes CInt throw, and the Catch reports it.
            If Com05.Com05_IniGet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "WindowState", iniValue) = 0 And iniValue <> "" Then
                If CInt(iniValue) = FormWindowState.Maximized Then
                    WindowState = FormWindowState.Maximized
                ElseIf iniValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniValue) = 0 And iniValue <> "" Then
                        Me.Width = CInt(iniValue)
                    End If
                    If Com05.Com05_IniGet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniValue) = 0 And iniValue <> "" Then
                        Me.Height = CInt(iniValue)
                    End If
                End If
            End If
            ' m_curTaisyo is set before the first list is shown, because SetSpdCellLock branches
            ' on it.
            m_curTaisyo = enmTaisyo.SpecialCategory
            FncShowItiran(enmTaisyo.SpecialCategory)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M21_001_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only while btnF5 is enabled. Answering No cancels closing and reopens
        ' the editor on the current cell, or on row 0's code column when no row is current.
        If btnF5.Enabled AndAlso MessageBox.Show("終了してよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            e.Cancel = True
            If m_curRow < 0 Then
                ShowEditor(0, m_cdCol)
                Exit Sub
            End If
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If
        CommonFunctions.FK01_WriteOpeLog("終了", "")
        ' These are saved only when closing goes ahead. Load reads the same keys back with CInt.
        Com05.Com05_IniSet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(WindowState)))
        Com05.Com05_IniSet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
    End Sub

    Private Function SetSpdDefine() As Integer
        Dim errMsg As String = ""
        ' Stays -255 if any named style fails to register (Exit Try skips ret = 0) or an exception
        ' is caught. The constructor then stops.
        Dim ret As Integer = -255
        Try
            _sheet = spdMaster.ActiveSheet
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)
            SpdComm.ChangeInputmap(spdMaster)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' Assumes the spread has at least two sheets. Both use R1C1 references and hide column
            ' 0.
            spdMaster.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMaster.Sheets(1).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            For k As Integer = 0 To spdMaster.Sheets.Count - 1
                With spdMaster.Sheets(k).Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With
                spdMaster.Sheets(k).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            Next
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
    ''' Sets editability for rows PI_FirstRow to PI_LastRow from the user's rights, the current
    ''' category and whether the row is saved. Returns 0 on success.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim lockStartCol As Integer
        Dim lockEndCol As Integer
        ' Stays -255 when an exception is caught. The message comes back in PO_ErrMsg and is not
        ' shown here, so the caller must display it.
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            ' The delete checkbox is always locked for these four kinds, whatever the delete
            ' right.
            If m_curTaisyo = enmTaisyo.Haitatu Or m_curTaisyo = enmTaisyo.HaitatuSir Or m_curTaisyo = enmTaisyo.Return2 Or m_curTaisyo = enmTaisyo.ReturnSupplier Then
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            ElseIf MDL_M21_Main.m_kengenDel Or _sheet.Cells(PI_FirstRow, m_trkCol).Text = "" Then
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.Editable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = False
            Else
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            End If
            ' VB evaluates And before Or, so this reads as (add right and new row) or (edit right
            ' and saved row). A row counts as new when its m_trkCol text is empty. Only
            ' PI_FirstRow is tested, so every row in the range gets that row's outcome.
            If MDL_M21_Main.m_kengenAdd And _sheet.Cells(PI_FirstRow, m_trkCol).Text = "" Or MDL_M21_Main.m_kengenEdt And _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "" Then
                ' Later SetCellState calls override this one, so this wide unlock must stay before
                ' the relocks below.
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol + 1, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                If _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "" Then
                    ' A saved row keeps its code column read-only so its key cannot change.
                    SpdComm.SetCellState(_sheet, PI_FirstRow, m_cdCol, PI_LastRow, m_cdCol, SpdComm.genmCellState.UnEditable_Skip)
                End If
                ' For Region the read-only tail starts at the fixed column 5 instead of m_trkCol.
                If m_curTaisyo = enmTaisyo.Region Then
                    lockStartCol = 5
                Else
                    lockStartCol = m_trkCol
                End If
                lockEndCol = _sheet.ColumnCount - 1
                SpdComm.SetCellState(_sheet, PI_FirstRow, lockStartCol, PI_LastRow, lockEndCol, SpdComm.genmCellState.UnEditable_Skip)
            Else
                ' Without the matching add or edit right, every column from the delete column
                ' onward is read-only.
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If
            ret = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret
    End Function

End Class
