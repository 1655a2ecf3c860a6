' Builds the sales analysis screen at startup. The constructor restores the window's state and
' size from the program's INI file, resets the shared search conditions in MDL_LU41_Main.m_Joken,
' and prepares the spread and tab pages. It then fills the selection combos and derives the
' allowed and default period from sales-period data. The Load handler registers the program as
' running, binds shortcuts and switches to Init mode. In both methods an error text gathered in
' strMsg is shown once in the Finally block, which also runs on every early Exit Sub.
Option Strict Off
Option Explicit On
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LU41_001
    Inherits FRM_COM01_001

#Region "定数/変数"
    '-------------------------------------------
    '   [Def]定数
    '-------------------------------------------

    '-------------------------------------------
    '   [Def]変数(モジュールスコープ)
    '-------------------------------------------
    Private m_Chart As New List(Of Windows.Forms.DataVisualization.Charting.Chart)

    Private m_dsSuii As New DataSet


#End Region


#Region "フォーム系イベント"

    '********************************************
    '   [Event]コンストラクタ
    '********************************************
    Public Sub New()

        InitializeComponent()

        Dim strMsg As String = ""
        Dim strVal As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '画面サイズ・位置の復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strVal) = 0 And strVal <> "" Then
                ' WindowState is stored as the enum's number in text form. A maximized form only
                ' gets maximized, a minimized one is left at its default size, and any other state
                ' restores width, height, top and left.
                If strVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strVal <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strVal) = 0 And strVal <> "" Then
                        Me.Width = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strVal) = 0 And strVal <> "" Then
                        Me.Height = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strVal) = 0 And strVal <> "" Then
                        Me.Top = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strVal) = 0 And strVal <> "" Then
                        Me.Left = CInt(strVal)
                    End If
                End If
            End If

            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' The conditions are reset before ReadIni and before the job-site combo and the two
            ' check boxes read their values from m_Joken.
            MDL_LU41_Main.m_Joken.Initialize()
            ReadIni()

            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            tabMain.Visible = False
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' If the spread setup fails with strMsg still empty, the constructor ends without a
            ' message or an Abort result.
            If SetSpdDefine() <> 0 Then Exit Sub

            m_tabPageManager = New TabPageManager(tabMain)

            FK04.FK04_SetCombo_Jigyou(True, strMsg, cboJuni_Jigyou)
            ' The job-site combo is set to the selection held in the freshly initialized
            ' conditions.
            FK04.FK04_GetComboSelectIndex(CObj(cboJuni_Jigyou), MDL_LU41_Main.m_Joken.SubJokenJuni.DenJigyouCd, True, -1, 0)

            Dim strKessanYmd As String = ""
            Dim typHanbInfo As FK01.gtypHanbInfo = Nothing
            Dim dsHanb As New DataSet
            Dim strMinYmd As String
            Dim strMaxYmd As String

            '指定可能範囲の取得
            If FK01.FK01_GetHanbInfoAll(dsHanb, strMsg) <> 0 Then
                ' The dataset is disposed on the failure path too, because the normal Dispose
                ' below is skipped.
                If dsHanb IsNot Nothing Then dsHanb.Dispose()
                Exit Sub
            End If
            With dsHanb.Tables(0)
                ' The earliest date comes from the last row's FROM_YMD and the latest from the
                ' first row's TO_YMD, so the rows are expected to run newest first. Each 8-digit
                ' value gets slashes after its fourth and sixth digits.
                strMinYmd = Format(CInt(.Rows(.Rows.Count - 1)("FROM_YMD")), "####/##/##")
                strMaxYmd = Format(CInt(.Rows(0)("TO_YMD")), "####/##/##")
            End With
            dsHanb.Dispose()

            lblYmdHani.Text = "(指定可能範囲:" & vbCrLf & strMinYmd & "～" & strMaxYmd & ")"

            '決算年月日の取得
            If FK01.FK01_CalcKessanYmd(Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), strKessanYmd) <> 0 Then
                ' This message is set by hand because this call returns no error text of its own.
                strMsg = "決算年月日の取得に失敗しました"
                Exit Sub
            End If
            If FK01.FK01_GetHanbInfo(strKessanYmd, typHanbInfo, strMsg) <> 0 Then Exit Sub

            ' The default start of the period is the FROM_YMD of the sales period containing the
            ' closing date computed above.
            txtKikanFr.Text = typHanbInfo.FROM_YMD
            txtKikanFr.orgMaxValue = strMaxYmd
            txtKikanFr.orgMinValue = strMinYmd
            txtKikanTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            txtKikanTo.orgMaxValue = strMaxYmd
            txtKikanTo.orgMinValue = strMinYmd

            cboTyohyo.Items.Clear()
            cboTyohyo.Items.Add("順位表")
            cboTyohyo.Items.Add("推移表")

            cboSyukei.Items.Clear()
            cboSyukei.Items.Add("得意先")
            cboSyukei.Items.Add("得意先分類")
            cboSyukei.Items.Add("請求先")
            cboSyukei.Items.Add("商品")
            cboSyukei.Items.Add(FK01.gstrHIN_BNR1)
            cboSyukei.Items.Add("売上担当者")
            cboSyukei.Items.Add("売上部課")
            cboSyukei.Items.Add("売上事業所")
            cboSyukei.Items.Add("商品種別")
            cboSyukei.Items.Add("地区別")
            cboSyukei.Items.Add("使用目的別")

            ' The first entries, the ranking report and the customer grouping, are the defaults.
            cboTyohyo.SelectedIndex = 0
            cboSyukei.SelectedIndex = 0

            txtBunrui.Text = ""
            txtBunrui.CdCheck()

            chkRental.Checked = MDL_LU41_Main.m_Joken.chkRental
            chkSaleOther.Checked = MDL_LU41_Main.m_Joken.chkSaleOther

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and the constructor.
            Dim sfTrace As New StackTrace
            Dim sfFrame As StackFrame = sfTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sfFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            sfFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller know that startup failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '********************************************
    '   [Event]初期処理
    '********************************************
    Private Sub FRM_LU41_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMsg As String
        strMsg = ""
        Try

            '起動していることを記憶
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            'ショートカット設定処理
            CtlDef.SetShortcuts(Me, Me.GcShortcut1)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim sfTrace As New StackTrace
            Dim sfFrame As StackFrame = sfTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sfFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            sfFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any load error the screen is put into the init-error mode after the message.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

#End Region

End Class
