Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread.CellType

Imports CommonFunctions

Partial Public Class AuxClassificationForm
    Inherits BaseForm

#Region "SubChangeModeプロシージャ"
    ''' <summary>
    ''' モードを変更します
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Try
            Select Case PI_Mode
                ' After a failed load every function key F5 to F11 is disabled and the panel is
                ' hidden.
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
                    ' For item classifications 2 and 3 the grid is shown only once the first
                    ' parent code has a non-blank value.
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
                    ' Registering (F5) becomes usable only if the user holds at least one of the
                    ' add, edit or delete rights.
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
            radTkBnr.CheckedChanged, radSkBnr.CheckedChanged, radHnBnr1.CheckedChanged, _
            radHnBnr2.CheckedChanged, radHnBnr3.CheckedChanged, radHaitatu.CheckedChanged, _
            radHenkyaku.CheckedChanged, radHaitatuSir.CheckedChanged, radHenkyakuSir.CheckedChanged, _
            radSoBnr.CheckedChanged, radTiku.CheckedChanged, radTani.CheckedChanged, _
            radKeisyo.CheckedChanged, radSiharai.CheckedChanged, radMokuteki.CheckedChanged

        Dim strErrMsg As String = ""
        Dim blnHenkou As Boolean = False
        Try
            Dim objRad As RadioButton

            'ラジオボタンのチェックが外れた時は無視
            If DirectCast(sender, RadioButton).Checked = False Then Exit Sub

            'エディタ非表示
            HideEditor(True)

            objRad = DirectCast(sender, RadioButton)
            ' F5 is enabled only by MyMode.Changed, so an enabled F5 is the sign that grid edits
            ' have not been registered yet.
            If btnF5.Enabled = True Then
                ' Restoring the previous radio at the line further down raises CheckedChanged
                ' again for that button; this check ends that re-entry, so the discard prompt does
                ' not appear a second time.
                If m_bnrRad(m_curTaisyo) Is objRad Then Exit Sub

                blnHenkou = True

                If blnHenkou Then
                    ' No is the default button, so pressing Enter keeps the unregistered input.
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

            ' m_bnrRad is indexed by enmTaisyo value. This loop covers indices 0 through Mokuteki.
            For ii As Integer = 0 To enmTaisyo.Mokuteki
                If m_bnrRad(ii) Is objRad Then
                    m_bnrRad(ii).BackColor = Me.m_colorSelected
                Else
                    m_bnrRad(ii).BackColor = CommonFunctions.gcolorButtonBack
                End If
            Next

            ' Dispatch is by the radio caption, so each caption must match these literals or the
            ' item classification constants exactly. An unmatched caption loads nothing.
            Select Case objRad.Text
                Case "得意先分類"
                    FncShowItiran_State(enmTaisyo.TkBnr)
                    FncShowItiran(enmTaisyo.TkBnr)
                Case "仕入先分類"
                    FncShowItiran_State(enmTaisyo.SkBnr)
                    FncShowItiran(enmTaisyo.SkBnr)
                Case CommonFunctions.gstrHIN_BNR1
                    FncShowItiran_State(enmTaisyo.HnBnr1)
                    FncShowItiran(enmTaisyo.HnBnr1)
                ' Item classifications 2 and 3 do not load a list here. The grid stays hidden
                ' until the parent classification codes are entered.
                Case CommonFunctions.gstrHIN_BNR2
                    FncShowItiran_State(enmTaisyo.HnBnr2)
                Case CommonFunctions.gstrHIN_BNR3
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
            ' Finally still runs after this Return, so the message is shown.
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

        Dim strErrMsg As String = ""
        ' The result stays -255 unless the steps complete; 0 means success.
        FncShowItiran_State = -255

        Try
            If PI_Taisyo = enmTaisyo.HnBnr2 Or PI_Taisyo = enmTaisyo.HnBnr3 Then
                ' Classification 2 needs only the first parent code panel; classification 3 needs
                ' both.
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

                ' The previous target's rows are cleared, and the grid stays hidden until a parent
                ' code is given.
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

            ' Parent codes are cleared on every switch. Because of this, MyMode.Init keeps the
            ' grid hidden for item classifications 2 and 3 until a code is entered.
            txtHinBnrCd1.Text = ""
            ItemBanner1NameLabel.Text = ""
            txtHinBnrCd2.Text = ""
            ItemBanner2NameLabel.Text = ""

            m_curTaisyo = PI_Taisyo
            ' Only region uses its own sheet. Every other target shares the Bnr sheet.
            If m_curTaisyo = enmTaisyo.Tiku Then
                m_curSht = SheetKind.Tiku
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

        Dim strErrMsg As String = ""
        ' -255 is returned if starting the load throws; 0 means the worker was started, not that
        ' loading succeeded.
        FncShowItiran = -255

        Try

            lblSetumei.Text = ""
            ' The form stays disabled until RunWorkerCompleted's Finally re-enables it. Because of
            ' this the user cannot start the worker again while it is busy, which would make
            ' RunWorkerAsync throw.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            ' m_curSht is set by FncShowItiran_State, so that call must come first or the wrong
            ' sheet is made active.
            spdMaster.ActiveSheetIndex = m_curSht
            _sheet = spdMaster.ActiveSheet
            _sheet.RowCount = 0
            bgWorkerHyoji.RunWorkerAsync()

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            ' This undoes the disabled form, wait cursor and progress display set above, since the
            ' worker will not run to restore them.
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

    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try
            ' Any early exit below, whether a negative return from a fetch or an exception, leaves
            ' -255 here. RunWorkerCompleted reads a negative result as failure.
            e.Result = -255

            Dim iRtn As Integer

            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    ' On a negative return, strErrMsg carries the message, which Finally shows.
                    iRtn = _deliveryReturnManager.GetTokskBnr(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.SkBnr
                    iRtn = _supplierCategory.GetSirskBnr(m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HnBnr1
                    iRtn = _itemClassManager.GetHinBnr("1", m_bnrData, "", "", strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HnBnr2
                    ' Classification 2 is filtered by the first parent code, and classification 3
                    ' by both. Classification 1 passes empty codes.
                    iRtn = _itemClassManager.GetHinBnr("2", m_bnrData, Trim(txtHinBnrCd1.Text), "", strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HnBnr3
                    iRtn = _itemClassManager.GetHinBnr("3", m_bnrData, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Haitatu
                    iRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.UriHaitatu, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.Henkyaku
                    iRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.UriHenkyaku, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HaitatuSir
                    iRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.SirHaitatu, m_bnrData, strErrMsg)
                    If iRtn < 0 Then Exit Sub
                Case enmTaisyo.HenkyakuSir
                    iRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.SirHenkyaku, m_bnrData, strErrMsg)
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

    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            ' A failed load disables the keys and returns to the top screen.
            If CInt(e.Result) < 0 Then
                'エラー時制御
                SubChangeMode(MyMode.InitErr)
                CommonFunctions.FK01_FncToTopGamenEx(CType(Me.Handle, IntPtr), strErrMsg)

            Else

                pnl1.Visible = True
                ' Viewing needs the view, edit or delete right. The add right alone does not show
                ' the data.
                If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                    MessageBox.Show("権限がないのでデータを表示できません", "補助分類登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else

                    ' Each target sets the input length of its code and name editors and the
                    ' column positions. Apart from region, the layout is: change 0, delete 1, code
                    ' 2, name 3, registration 4, counter 7.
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
                        ' Region is the only layout with ten columns, because of the extra person
                        ' code and name.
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

                    ' Rows come from the data fetched by the worker; SpdAddRow later appends the
                    ' input row.
                    _sheet.RowCount = m_bnrData.Count

                    Select Case m_curTaisyo
                        Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                            _sheet.Columns(m_nmCol).Width = 150
                        Case enmTaisyo.Keisyo, enmTaisyo.Siharai
                            _sheet.Columns(m_nmCol).Width = 55
                        Case Else
                            _sheet.Columns(m_nmCol).Width = 95
                    End Select

                    ' With no rows, RowCount - 1 would be -1 and the cell ranges below would be
                    ' invalid, so styling and filling are skipped.
                    If _sheet.RowCount <> 0 Then
                        _sheet.Cells(0, m_delCol, _sheet.RowCount - 1, m_delCol).StyleName = C_STYLENAME_DELCHK
                        ' Order matters here. The text style covers every column after the delete
                        ' column, and the next line then overrides the counter column. Swapping
                        ' them would turn the counter back to text.
                        _sheet.Cells(0, m_delCol + 1, _sheet.RowCount - 1, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        _sheet.Cells(0, m_cntCol, _sheet.RowCount - 1, m_cntCol).StyleName = C_STYLENAME_INTEGER

                        For ii As Integer = 0 To m_bnrData.Count - 1
                            ' These fixed indices must agree with m_cdCol, m_nmCol, m_trkCol and
                            ' m_cntCol set above. For example, in the region layout the person
                            ' code and name take columns 4 and 5, which pushes the registration
                            ' date to 6 and the counter to 9.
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

                        ' On failure the method exits before switching to Init mode. Finally still
                        ' re-enables the form and shows the message.
                        If SetSpdCellLock(0, _sheet.RowCount - 1, strErrMsg) < 0 Then Exit Sub

                    End If
                End If

                ' This runs outside the rights check, so the blank input row is added even when
                ' the data itself is not shown.
                If SpdAddRow() < 0 Then Exit Sub

                If _sheet.RowCount > 0 Then
                    ' The first jump pins row 0 to the top left. The second selects the delete
                    ' column with Nearest alignment, so that view is kept instead of scrolling
                    ' again.
                    _sheet.SetActiveCell(0, m_nmCol)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    _sheet.SetActiveCell(0, m_delCol)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    ShowEditor(0, m_delCol)
                    ShowSetumei(0, m_delCol)

                End If
                ' Init leaves F5 disabled until the grid is changed.
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' This always re-enables the form, pairing with the disable in FncShowItiran,
            ' including on error.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A cell button click counts as an edit. It enables F5, which makes a radio switch ask before
    ''' discarding.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        SetLineBackColor()
        SubChangeMode(MyMode.Changed)

    End Sub
    ''' <summary>
    ''' The overlay editor must follow the cell's size, so it is resized whenever a column width or
    ''' row height changes.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        ' Focus passes to the overlay editor on entering the grid, unless m_SpdMouseDownFlg is
        ' set. The flag is cleared after each use.
        If m_SpdMouseDownFlg = False AndAlso m_curEditor IsNot Nothing AndAlso _
                    m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    ''' <summary>
    ''' The editor is hidden on leaving a cell; EnterCell shows it for the new cell.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub

End Class
