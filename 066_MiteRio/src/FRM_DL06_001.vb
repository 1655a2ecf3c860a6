''' <summary>
''' 出荷指示書: the screen of DL06 (not in the first commit, written in its plainest form around the
''' query module MDL_DL06_001). 検索 (F1) lists the orders of the conditions (GetData_Denpyo); 発行
''' (F10) takes the ticked orders (m_dtPrintOn), reads their lines (GetData_Meisai) into the lower
''' list, marks them issued (Update_DENHA_FL) and keeps the print options (WriteUnyo_Kyoyu). The
''' printing itself is not in the first commit. F12 closes it.
''' </summary>
Public Class FRM_DL06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' radYet starts checked, so a search run before any change lists only unissued orders.
    ''' </summary>
    Friend WithEvents radYet As New RadioButton With {.Name = "radYet", .Text = "未発行", .Checked = True}
    Friend WithEvents radAlready As New RadioButton With {.Name = "radAlready", .Text = "発行済"}
    Friend WithEvents radAll As New RadioButton With {.Name = "radAll", .Text = "全て"}
    Friend WithEvents txtJyuNoFr As New TextBox With {.Name = "txtJyuNoFr"}
    Friend WithEvents txtJyuNoTo As New TextBox With {.Name = "txtJyuNoTo"}
    Friend WithEvents txtTokskCd As New TextBox With {.Name = "txtTokskCd"}
    Friend WithEvents chkInjiHinCd As New CheckBox With {.Name = "chkInjiHinCd", .Text = "品名コードを印字する"}
    Friend WithEvents chkInjiHinNm2 As New CheckBox With {.Name = "chkInjiHinNm2", .Text = "品名２を印字する"}
    Friend WithEvents btnSearch As New Button With {.Name = "btnSearch", .Text = "検索(F1)", .ForeColor = Color.Black}
    Friend WithEvents grdDenpyo As New DataGridView With {.Name = "grdDenpyo"}
    Friend WithEvents grdMeisai As New DataGridView With {.Name = "grdMeisai"}

    Public Sub New()
        MyBase.New()
        Me.Name = "FRM_DL06_001"
        lblFrmTitle.Text = C_MSGBOX_TITLE
        Me.KeyPreview = True
        Dim pnl As New Panel With {.Dock = DockStyle.Top, .Height = 96}
        Dim x As Integer = 8
        ' Each control is placed at the running x and x then moves past it plus a 4-pixel gap, so
        ' each radio button sits 84 pixels right of the one before it.
        For Each c As Control In New Control() {New Label With {.Text = "発行区分", .AutoSize = True}, radYet, radAlready, radAll}
            c.Location = New Point(x, 8) : c.Width = If(TypeOf c Is Label, 70, 80) : x += c.Width + 4
            pnl.Controls.Add(c)
        Next
        x = 8
        For Each c As Control In New Control() {New Label With {.Text = "受注No", .AutoSize = True}, txtJyuNoFr, New Label With {.Text = "～", .AutoSize = True}, txtJyuNoTo, New Label With {.Text = "得意先", .AutoSize = True}, txtTokskCd, btnSearch}
            ' The second row uses the same running x: text boxes get 100 pixels, the button 90 and
            ' each label 56.
            c.Location = New Point(x, 36) : c.Width = If(TypeOf c Is TextBox, 100, If(TypeOf c Is Button, 90, 56)) : x += c.Width + 4
            pnl.Controls.Add(c)
        Next
        chkInjiHinCd.Location = New Point(8, 66) : chkInjiHinCd.Width = 180
        chkInjiHinNm2.Location = New Point(196, 66) : chkInjiHinNm2.Width = 180
        pnl.Controls.AddRange(New Control() {chkInjiHinCd, chkInjiHinNm2})
        ' With AutoGenerateColumns off, only the columns added below appear, and each binds
        ' through its DataPropertyName.
        For Each grd As DataGridView In {grdDenpyo, grdMeisai}
            grd.AllowUserToAddRows = False
            grd.RowHeadersVisible = False
            grd.AutoGenerateColumns = False
        Next
        ' PRINT_ON has no DataPropertyName, so ticks live only in the grid and are lost when
        ' grdDenpyo is bound again by a new search.
        grdDenpyo.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "PRINT_ON", .HeaderText = "発行", .Width = 40})
        ' Each column's name and DataPropertyName must match a column of m_dtDenpyo.
        For Each col As String() In {New String() {"JYU_NO", "受注No"}, New String() {"DEN_YMD", "受注日"}, New String() {"TOKSK_CD", "得意先"}, New String() {"TOKSK_NM1", "得意先名"}, New String() {"NOUNYU_NM1", "納入先名"}, New String() {"START_YMD", "開始日"}}
            grdDenpyo.Columns.Add(New DataGridViewTextBoxColumn With {.Name = col(0), .DataPropertyName = col(0), .HeaderText = col(1), .ReadOnly = True, .Width = 110})
        Next
        For Each col As String() In {New String() {"JYU_NO", "受注No"}, New String() {"HIN_CD", "商品コード"}, New String() {"HIN_NM1", "品名"}, New String() {"SUR", "数量"}, New String() {"TANI_NM", "単位"}}
            grdMeisai.Columns.Add(New DataGridViewTextBoxColumn With {.Name = col(0), .DataPropertyName = col(0), .HeaderText = col(1), .ReadOnly = True, .Width = 120})
        Next
        grdMeisai.Dock = DockStyle.Bottom : grdMeisai.Height = 200
        grdDenpyo.Dock = DockStyle.Fill
        ' Controls added later sit further back in the z-order and dock first, so pnl takes the
        ' top, grdMeisai the bottom, and grdDenpyo fills what is left.
        pnl1.Controls.AddRange(New Control() {grdDenpyo, grdMeisai, pnl})
        For Each idx As SyoriBtnIdxCom In {SyoriBtnIdxCom.F5, SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
            GetSyoriBtn(idx).Text = ""
        Next
        btnF10.Text = "発行"
        btnF12.Text = "終了"
        ' m_Joken is reset before its print options are read into the two check boxes.
        m_Joken.Initialize()
        chkInjiHinCd.Checked = m_Joken.InjiHinCd
        chkInjiHinNm2.Checked = m_Joken.InjiHinNm2
    End Sub

    Private Sub FRM_DL06_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
    End Sub

    Private Sub FRM_DL06_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets the form see F1 before the focused control does, and PerformClick runs
        ' the same handler as a mouse click.
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            btnSearch.PerformClick()
        End If
    End Sub

    ''' <summary>検索</summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim ds As New DataSet
        ' radAll is the fallback when neither of the other two is checked.
        m_Joken.HakkoKbn = If(radYet.Checked, MDL_DL06_001.enmHakkoKbn.Yet, If(radAlready.Checked, MDL_DL06_001.enmHakkoKbn.Already, MDL_DL06_001.enmHakkoKbn.All))
        ' JDataNo is emptied on each search, so no single-order number stays in m_Joken from an
        ' earlier run.
        m_Joken.JDataNo = ""
        m_Joken.JyuNoFr = txtJyuNoFr.Text.Trim
        m_Joken.JyuNoTo = txtJyuNoTo.Text.Trim
        m_Joken.TokskCd = txtTokskCd.Text.Trim
        FK01_WriteOpeLog("検索", "受注No: " & m_Joken.JyuNoFr & " ～ " & m_Joken.JyuNoTo & ", 得意先: " & m_Joken.TokskCd)
        ' On failure the grids keep their previous contents.
        If GetData_Denpyo(ds, strMsg) <> 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The lower list is cleared because its lines belong to an earlier issue.
        grdMeisai.DataSource = Nothing
        grdDenpyo.DataSource = m_dtDenpyo
        If m_dtDenpyo.Rows.Count = 0 Then
            MessageBox.Show("該当するデータがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>発行: the ticked orders' lines, then marked issued</summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Try
            ' Before any search there is nothing to issue, and the empty message means nothing is
            ' shown.
            If m_dtDenpyo Is Nothing Then Exit Try
            ' Clone copies only the schema, giving an empty table that ImportRow can fill.
            m_dtPrintOn = m_dtDenpyo.Clone()
            For Each row As DataGridViewRow In grdDenpyo.Rows
                ' A check cell that was never touched holds Nothing, which If turns into False, so
                ' it counts as unticked.
                If CBool(If(row.Cells("PRINT_ON").Value, False)) Then m_dtPrintOn.ImportRow(DirectCast(row.DataBoundItem, DataRowView).Row)
            Next
            If m_dtPrintOn.Rows.Count = 0 Then
                strMsg = "発行する受注を選択して下さい。"
                Exit Try
            End If
            m_sokuden = False
            ' The options are stored before GetData_Meisai and WriteUnyo_Kyoyu run.
            m_Joken.InjiHinCd = chkInjiHinCd.Checked
            m_Joken.InjiHinNm2 = chkInjiHinNm2.Checked
            Dim ds As New DataSet
            ' On failure nothing is marked issued, and the message filled by the call is shown in
            ' Finally.
            If GetData_Meisai(ds, strMsg) <> 0 Then Exit Try
            grdMeisai.DataSource = m_dtMeisai
            FK01_WriteOpeLog("発行", m_dtPrintOn.Rows.Count & "件")
            ' The lines are already shown when the flag is updated, so a failure here leaves them
            ' in the list but skips saving the options.
            If Update_DENHA_FL(strMsg) <> 0 Then Exit Try
            WriteUnyo_Kyoyu()
            MessageBox.Show(m_dtPrintOn.Rows.Count & "件の受注を発行済にしました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the form's type and SubF10Syori.
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Every path ends here, so an empty message means success or a silent exit.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
