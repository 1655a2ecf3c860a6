' Builds and prepares the slip-entry form in two stages. The constructor sets up the controls,
' combos, spread styles and spread info, reads the four permission flags and creates the data
' classes on the shared main connection. If any step fails or throws, it shows a message and sets
' DialogResult to Abort. The Load handler then runs a fixed chain of steps, each returning a code,
' and leaves at the first failure. Only when the chain reaches its end does it choose a start
' mode; otherwise its Finally block switches the form to InitErr and shows any message collected
' in strErrMsg.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Public wrapper so code outside this class can raise the form's AfterBgwKousin event, passing
    ''' the form itself as the sender; Visual Basic only lets the declaring class raise an event.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    ''' <summary>
    ''' Same wrapper pattern for AfterBgwKick, with the form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Public Sub New()
        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            SetNrmCtlProperty()

            ' Each setup call returns 0 on success and may put text in strErrMsg. A nonzero result
            ' leaves at once, and the Finally block reports whatever message was set.
            If SetStaticCombo(strErrMsg) <> 0 Then
                Exit Sub
            End If
            If SpdMakeNamedStyle(strErrMsg) <> 0 Then
                Exit Sub
            End If
            If SetSpdInfo(strErrMsg) <> 0 Then
                Exit Sub
            End If

            With m_Kengen
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With

            ' All six data classes share FK01.gcnnMain, the same connection later used for the
            ' server time.
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            m_clsMit = New CLS_D01_Mit(FK01.gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)
            m_clsKikanTnk = New CLS_M61_KikanTnk(FK01.gcnnMain)

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method, so the message names the
            ' exception, the reflected type and the method where it was caught.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting Abort here tells the caller the form could not be built, even though the
                ' instance exists.
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_D11_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ret As Integer
        Dim strErrMsg As String = ""
        Dim strVal As String = ""
        Dim bOK As Boolean = False

        Try
            ' Here only a negative result is a failure; zero and positive values continue.
            ret = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            If ret < 0 Then
                Exit Sub
            End If

            ret = SetShortcutsAll(strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ' The ini value is a comma list of column widths. For "80,120,x" on a four-column
            ' sheet, column 0 becomes 80 and column 1 becomes 120. Column 2 is skipped as
            ' non-numeric, and column 3 keeps its width because the list is too short.
            ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", strVal)
            If ret = 0 Then
                Dim strWidth() As String = strVal.Split(","c)
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    If i <= strWidth.Count - 1 AndAlso IsNumeric(strWidth(i)) Then
                        spd1.ActiveSheet.Columns(i).Width = CInt(strWidth(i))
                    End If
                Next
            End If

            ret = AddToKikanTnkLst_HinCdNasi(strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, strErrMsg)
            If ret <> 0 Then
                ' Result 15 swaps the callee's message for a fixed system-error text; other
                ' nonzero results keep the callee's message.
                If ret = 15 Then
                    strErrMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            ' Only a zero result stores the item kind code in m_sHinSyuCd_Zei. Positive results
            ' continue with it unset, and negative results stop the load.
            ret = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If ret = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf ret < 0 Then
                Exit Sub
            End If

            ret = FK04.FK04_SetCombo_Haihen(False, FKDef.genmHaihenFl.UriHaitatu, strErrMsg, cboHaitKbn)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = FK04.FK04_SetCombo_Haihen(False, FKDef.genmHaihenFl.UriHenkyaku, strErrMsg, cboHenkKbn)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = FK04.FK04_SetCombo_Siharai(True, strErrMsg, cboSiharai)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = FK04.FK04_SetCombo_Mokuteki(True, strErrMsg, cboMokuteki)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = FK07.FK07_SetDenkuLst("5", m_DenkuUri, cboEditor_Denku, strErrMsg, 1, "", False)
            If ret <> 0 Then
                If ret = 15 Then
                    strErrMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If

            ' This call and the next two stop only on negative results, so positive codes are
            ' tolerated.
            ret = FK07.FK07_SetHinsyuLst(m_Hinsyu, cboEditor_Hinsyu, strErrMsg, False)
            If ret < 0 Then
                Exit Sub
            End If

            ret = FK07.FK07_SetTaniLst(m_Tani, cboEditor_Tani, strErrMsg, "", True)
            If ret < 0 Then
                Exit Sub
            End If

            ret = FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Uri, m_KazeiUri, cboEditor_Kazei, strErrMsg, False)
            If ret < 0 Then
                Exit Sub
            End If

            ' Must run before the numbering call below, which reads StartUpSysYmd.
            With m_KjnDate
                .Initialize()
                ' Server time, not the local clock, becomes both the start-up date and the default
                ' slip date, as yyyyMMdd like the slip's other dates.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True).Replace("/", "")
                .DefaultDenYmd = .StartUpSysYmd
            End With

            m_PreVal.Initialize()
            m_GamenKyoka.Initialize()

            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            With m_Saiban
                ' The numbering call fills the m_Saiban fields in place and is keyed by the
                ' start-up server date.
                ret = FK01.FK01_GetSaiban(False, "5", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, strErrMsg, .MIN_NO, .MAX_NO)
            End With
            If ret <> 0 Then
                Exit Sub
            End If

            ret = DispSetting_By_DenpyoKinou(strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = SkipSetting_By_C11_KOUMOKU(strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ' Rows are emptied before the settings and spread initialisation that follow.
            spd1_Main.RowCount = 0

            ' Order matters: the settings are reset, then read, and only then applied to display
            ' and font size.
            MDL_Main.g_Settei.Initialize()
            ReadUnyo_Settei()
            ChangeFromSettei_Hyoji()
            ChangeFromSettei_FontSize(MDL_Main.g_Settei.FromFontSize)

            ret = ShrinkHeaderPanel(strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ret = SpdInitialize(strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ' A WindowState of 1 leaves the form as designed and 2 maximises it. Any other number
            ' restores Left, Top, Width and Height, each applied only if its own ini value is
            ' numeric. A missing or non-numeric state skips all of this.
            ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strVal)
            If ret = 0 AndAlso IsNumeric(strVal) Then
                Select Case CInt(strVal)
                    Case 1
                    Case 2
                        WindowState = FormWindowState.Maximized
                    Case Else
                        ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strVal)
                        If ret = 0 AndAlso IsNumeric(strVal) Then
                            Me.Left = CInt(strVal)
                        End If
                        ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strVal)
                        If ret = 0 AndAlso IsNumeric(strVal) Then
                            Me.Top = CInt(strVal)
                        End If
                        ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strVal)
                        If ret = 0 AndAlso IsNumeric(strVal) Then
                            Me.Width = CInt(strVal)
                        End If
                        ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strVal)
                        If ret = 0 AndAlso IsNumeric(strVal) Then
                            Me.Height = CInt(strVal)
                        End If
                End Select
            End If

            ' Six permission levels for related programs are read for the signed-in user. Any
            ' nonzero result stops the load.
            ret = FK01.FK01_GetKengen(C_TOKMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_TokMst, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If
            ret = FK01.FK01_GetKengen(C_HINMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_HinMst, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If
            ret = FK01.FK01_GetKengen(C_YOTEILST_PGID, FK01.gstrInpMan, m_nKyokaKbn_YoteiLst, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If
            ret = FK01.FK01_GetKengen(C_SIRINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_SirInp, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If
            ret = FK01.FK01_GetKengen(C_NHNLST_PGID, FK01.gstrInpMan, m_nKyokaKbn_NhnLst, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If
            ret = FK01.FK01_GetKengen(C_JYUDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_JyuDsp, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            ' Header fields and their backing structures are cleared so the start mode begins from
            ' empty input, with tax processing set to SeiqSoto and the first close type selected.
            m_Target.Initialize()
            txtDenNo.Text = ""
            txtJyuNo.Text = ""
            txtTokskCd.Text = ""
            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)
            m_sKaisyuCd = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
            cboSimeType.SelectedIndex = 0

            ' Quick edit needs exactly four parameters: a numeric caller handle at index 1, the
            ' fixed literal at index 2 and a numeric value at index 3, plus edit or view
            ' permission. Otherwise the first granted permission picks the mode, in the order add,
            ' edit/view, delete. With none, the load stops with a message.
            If FK01.gstrAddParam.Length = 4 AndAlso IsNumeric(FK01.gstrAddParam(1)) AndAlso FK01.gstrAddParam(2) = "即時修正" AndAlso IsNumeric(FK01.gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)), MyMode.Edit_2)
            ElseIf m_Kengen.Add Then
                SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                strErrMsg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            ' Reached only when every step succeeded, so the Finally block can tell a complete
            ' load from an early exit.
            bOK = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' An early Exit Sub without a message still puts the form in InitErr; the message box
            ' appears only when text was set.
            If Not bOK Then
                SubChangeMode(MyMode.InitErr)
            End If
            If strErrMsg <> "" Then
                ' The form is shown first so the message box appears over the visible screen.
                MyBase.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
