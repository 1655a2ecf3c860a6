' Partial class of the search form that sets up its nine-column Spread result grid, shortcut keys,
' business-unit combo and search-condition controls, then restores saved layout and runs the first
' search. The constructor stores the caller's initial condition and calls MyInitialize, which
' fills the combo and computes default dates before InitJoken copies them into the condition
' boxes. The Load handler then uses the INI section built from the form and owner names to restore
' column widths and window placement before calling SearchData. Helper functions share one
' convention: they return -255 until every step succeeds, then 0, and any exception text goes back
' through PO_ErrMsg.
Imports FarPoint.Win.Spread
Partial Public Class FRM_FK03_SYU
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Default start of the slip-date and start-date ranges, computed once in MyInitialize as a
    ''' yyyyMMdd string; InitJoken copies it into the text boxes on each reset.
    ''' </summary>
    Dim m_sSearchYmd_1_Def As String = ""
    ''' <summary>
    ''' Default end of the same ranges; left empty, so a reset gives an open-ended upper bound.
    ''' </summary>
    Dim m_sSearchYmd_2_Def As String = ""
    Dim m_nGrpJoken2Height_Disp As Integer = 150            '検索条件２を出してる時の高さ
    Dim m_nGrpJoken2Height_Hide As Integer = 20             '検索条件２を隠してる時の高さ
    Dim m_IsDispJoken2 As Boolean = False                   '検索条件２を表示中か否か


    Dim m_sSql As String = ""        '実行した検索SQL


    ''' <summary>
    ''' Set to -1 at creation.
    ''' </summary>
    Dim m_nSelectRowIdx As Integer = -1
    Dim m_IsFirstCall As Boolean = True
    Dim m_RefreshOnly_On_Knsk As Boolean = False            '見積入力を呼んだ際に再検索のみ行う場合はTrue

    Dim m_sIniSectionNm As String = ""
    Dim m_sBgErrMsg As String = ""

    ''' <summary>
    ''' A failure inside MyInitialize is shown here as a warning, whether it came back through
    ''' sErrMsg or as an exception, and DialogResult is left as Abort so the caller can see that
    ''' setup failed.
    ''' </summary>
    Public Sub New(PI_InitialCond As FK03Syu.gtypFK03SyuInitialCond)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""
        Try
            ' Must be stored before MyInitialize, which reads CanMultiSelect and Default_SyuState
            ' from it.
            m_InitialCond = PI_InitialCond
            MyInitialize(sErrMsg)

        Catch ex As Exception
            ' Frame 0 is the method now running, so the message names this class and method after
            ' the exception text.
            Dim st As New StackTrace()
            Dim stf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                                    stf.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                                    stf.GetMethod.Name
        Finally
            '異常終了した場合は警告メッセージ表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Returns 0 only when every step reaches the end; any early Exit Function leaves -255, with
    ''' the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            'Spread設定
            With spd1
                .TabStripPolicy = TabStripPolicy.Always
                .Dock = DockStyle.Fill
                SpdComm.SetFocusIndicator(spd1)
                SpdComm.ChangeInputmap(spd1)
                With spd1_Main
                    .Columns(-1).Resizable = True '列の拡張を可にする
                    .RowHeader.Columns(-1).Resizable = False '行ヘッダーの拡張を不可にする
                    .Rows.Default.Height = 20 ' Heightの初期値を変更します。
                    .Rows(-1).Resizable = False '行の拡張を不可にする
                    .ColumnHeader.Rows(-1).Resizable = False '列ヘッダーの拡張を不可にする
                    ' Whole rows are selected; the initial condition chooses whether several rows
                    ' can be picked or only one.
                    spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
                    If m_InitialCond.CanMultiSelect Then
                        .OperationMode = OperationMode.MultiSelect
                    Else
                        .OperationMode = OperationMode.RowMode
                    End If

                    ' With automatic columns and cell types off, binding a DataSource fills only
                    ' the nine columns set up here and keeps their cell types and widths.
                    .AutoGenerateColumns = False
                    .DataAutoCellTypes = False
                    .DataAutoSizeColumns = False
                    .ColumnCount = 9
                    ' Each column's DataField is the name of the colIdx member with the same
                    ' index, so ColumnCount, this 0 To 8 loop and the colIdx enum must change
                    ' together.
                    For ii As Integer = 0 To 8
                        .Columns(ii).DataField = CType(ii, colIdx).ToString
                    Next
                    ' The grid stays empty until SearchData binds results.
                    .DataSource = Nothing
                    .RowCount = 0
                End With
            End With

            SetNrmCtlProperty()
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Function
            End If


            ' The combo must be filled before InitJoken, which selects an item in it.
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Function
            End If


            With Me
                ' The first seven characters of the server time are joined with "/01" and parsed
                ' as a slash year-month-day string, giving the first of the current month. One
                ' month is then subtracted, so a server time in March gives the 1st of February,
                ' and January rolls back to December of the year before.
                Dim dtSysTime As DateTime = Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(False).Substring(0, 7) + "/01", Com06.DATESTR_TYPE.SLASH_YMD)
                dtSysTime = dtSysTime.AddMonths(-1)
                ' The invariant culture keeps the yyyyMMdd digits free of local calendar or format
                ' settings.
                .m_sSearchYmd_1_Def = dtSysTime.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                m_sSearchYmd_2_Def = ""
                InitJoken()


                '伝票機能あり、なしによる表示制御
                If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> 0 Then
                    Exit Function
                End If

                btnAll.Visible = False

                btnNone.Visible = False

                btnDenpyo.Visible = False

                btnSelect.Enabled = False

                lblSrsrchTop.Text = ""

                MyInitialize = 0
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                                    stf.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                                    stf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Sets the same allowed range, from 1901/01/01 to 2999/12/31, on all six date boxes: start,
    ''' end and slip date, each with a from and a to box.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtStartYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtStartYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


        With txtEndYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtEndYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

    End Sub

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255
        Dim sObjNm As New List(Of String)
        Try
            PO_ErrMsg = ""

            sObjNm.Clear()
            sObjNm.Add(txtInpmanCd.Name)

            ' The input-person box gets its own shortcut setup first, and its name is then passed
            ' in the list given to the form-wide call.
            CtlDef.SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)      'ショートカット設定

            CtlDef.SetShortcuts(Me, GcShortcut1, sObjNm.ToArray(), True)      'ショートカット設定


            SetShortcutsAll = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                         stf.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                         stf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Resets every search condition to its default. Errors are shown here as a warning and are not
    ''' returned, so callers always go on.
    ''' </summary>
    Private Sub InitJoken()
        Dim sErrMsg As String = ""
        Try
            With txtHinCd
                .Text = ""
                .CdCheck()

            End With

            txtDenNo_Fr.Text = ""
            txtDenNo_To.Text = ""
            txtDenYmd_Fr.Text = m_sSearchYmd_1_Def
            txtDenYmd_To.Text = m_sSearchYmd_2_Def
            txtStartYmd_Fr.Text = m_sSearchYmd_1_Def
            txtStartYmd_To.Text = m_sSearchYmd_2_Def
            txtEndYmd_Fr.Text = ""
            txtEndYmd_To.Text = ""


            chkSyuState_Res.Checked = ((m_InitialCond.Default_SyuState And 0) = 0)
            ' Each status box is checked when its mask bits are all set in Default_SyuState. For a
            ' value of 3, Rep (bit 1) and Maint (bit 2) are checked, while RepMaint is not,
            ' because 3 And 10 is 2 and not 10.
            chkSyuState_Rep.Checked = ((m_InitialCond.Default_SyuState And 1) = 1)
            chkSyuState_Maint.Checked = ((m_InitialCond.Default_SyuState And 2) = 2)
            chkSyuState_RepMaint.Checked = ((m_InitialCond.Default_SyuState And 10) = 10)

            ' When configured to start on the login business unit, the combo entry matching the
            ' input business unit is selected; otherwise the first entry is selected.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0
            End If


            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With

            With txtTanCd
                .Text = ""
                .CdCheck()
            End With

            txtUriDenNo.Text = ""

            With txtTokskCd
                .Text = ""
                .CdCheck()
            End With

            With txtNounyuCd
                .Text = ""
                .CdCheck()
            End With

            txtHinNm_Like.Text = ""
            txtSyuNm_Like.Text = ""
            txtNaiyou_Like.Text = ""
            txtKekka_Like.Text = ""

            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            ' The default sort is by slip date, newest first.
            radSortField_DenYmd.Checked = True
            radSortOrder_Desc.Checked = True


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                                    stf.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                                    stf.GetMethod.Name
        Finally

            '異常終了した場合は警告メッセージ表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Follows the shared convention: 0 on success, or -255 with the exception text in PO_ErrMsg.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        DispSetting_By_DenpyoKinou = -255

        Try
            DispSetting_By_DenpyoKinou = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                                    stf.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                                    stf.GetMethod.Name
        End Try
    End Function

    Private Sub FRM_FK03_SYU_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sErrMsg As String = ""
        Dim strIniVal As String = ""
        If m_IsFirstCall = True Then
            ' Naming the section after both this form and its owner keeps a separate saved layout
            ' for each calling screen. Owner must be set before the form loads.
            m_sIniSectionNm = Me.Name + " <= " + Owner.Name

            'SSPREAD カラム幅復元
            RestoreColWidth()

            '検索条件2は隠す
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Applies the shown or hidden layout to the second condition panel, using the flag's
            ' current value.
            DispJoken2(m_IsDispJoken2)

            '前回表示時位置復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", strIniVal) = 0 AndAlso IsNumeric(strIniVal) Then
                Dim intWindowStateVal As Integer
                intWindowStateVal = CInt(strIniVal)
                Select Case intWindowStateVal
                    Case Windows.Forms.FormWindowState.Minimized
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                    Case Windows.Forms.FormWindowState.Maximized
                        Me.WindowState = Windows.Forms.FormWindowState.Maximized

                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", strIniVal) = 0 AndAlso IsNumeric(strIniVal) Then
                            Me.Left = CInt(strIniVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", strIniVal) = 0 AndAlso IsNumeric(strIniVal) Then
                            Me.Top = CInt(strIniVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", strIniVal) = 0 AndAlso IsNumeric(strIniVal) Then
                            Me.Width = CInt(strIniVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", strIniVal) = 0 AndAlso IsNumeric(strIniVal) Then
                            Me.Height = CInt(strIniVal)
                        End If
                End Select
            Else
                ' If no usable state was saved, the form opens at the top right.
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

            End If

            'initデータ取得
            SearchData(False)

        Else
            ' On later loads the last search is run again when both a previous SQL and a result
            ' set exist; otherwise a fresh search is run.
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then
                SearchData(True)

            Else
                SearchData(False)

            End If
        End If

        ' Cleared only after the first load's setup, so later loads skip layout restoration.
        m_IsFirstCall = False

    End Sub

    ''' <summary>
    ''' Columns that are hidden are skipped. Saved widths below 5 are ignored, so a column saved
    ''' nearly collapsed keeps its designer width. Each key is "ColWidth_" plus the colIdx member
    ''' name, for example ColWidth_ followed by the name of member 0.
    ''' </summary>
    Private Sub RestoreColWidth()
        Dim sErrMsg As String = ""

        Dim strIniVal As String = ""
        Try
            For ii As Integer = 0 To 8

                With spd1_Main.Columns(ii)
                    If .Visible Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" + CType(ii, colIdx).ToString, strIniVal) = 0 AndAlso IsNumeric(strIniVal) Then
                            If CInt(strIniVal) >= 5 Then
                                .Width = CInt(strIniVal)
                            End If
                        End If
                    End If
                End With
            Next


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                                    stf.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                                    stf.GetMethod.Name
        Finally

            '異常終了した場合は警告メッセージ表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


End Class
