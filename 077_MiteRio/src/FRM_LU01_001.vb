''' <summary>
''' 売上明細表/合計表: the main screen of LU01 (not in the first commit, written in its plainest form). It
''' sets m_Joken from a preset (SetDefaultJoken) or a saved condition (F7 読込, SetUserJoken), the sales
''' date range and the three keys (SetSortCombo), and shows what the module returns: F5 表示 the detail
''' rows (GetData) or the summary with subtotals (GetGokeiData), F9 出力 the export rows of the shown
''' columns (GetExportData). F6 保存 saves the condition under its name (SaveUserJoken). F12 closes it.
''' </summary>
Public Class FRM_LU01_001
    Inherits FRM_COM01_001

    Friend ReadOnly cboPreset As New ComboBox
    Friend ReadOnly txtJokenNm As New TextBox
    Friend ReadOnly txtDenYmdFr As New TextBox
    Friend ReadOnly txtDenYmdTo As New TextBox
    Friend ReadOnly cboKey1 As New Ctl_GcColorCombo
    Friend ReadOnly cboKey2 As New Ctl_GcColorCombo
    Friend ReadOnly cboKey3 As New Ctl_GcColorCombo
    Friend ReadOnly grdList As New DataGridView
    Private ReadOnly lblDenYmd As Label = NewLabel("売上日")

    ''' <summary>
    ''' cboPreset_SelectedIndexChanged passes each entry's own text to SetDefaultJoken. The array
    ''' order sets only the order in the combo, and entry 0 is the preset loaded on start.
    ''' </summary>
    Private Shared ReadOnly m_Presets As String() = {
        "得意先別売上明細表(２行形式)", "商品別売上明細表　(２行形式)", "担当者別売上明細表(２行形式)",
        "得意先別売上明細表(１行形式)", "商品別売上明細表　(１行形式)", "担当者別売上明細表(１行形式)",
        "返却残明細表", "売上合計表", "売上合計表(消費税集計)"}

    Public Sub New()
        MyBase.New()
        Me.Name = "FRM_LU01_001"
        lblFrmTitle.Text = C_MSGBOX_TITLE
        btnF5.Text = "表示"
        btnF6.Text = "保存"
        btnF7.Text = "読込"
        btnF9.Text = "出力"
        btnF12.Text = "終了"
        ' Only F5, F6, F7, F9 and F12 stay usable. F8, F10 and F11 are set OutOfUse and their
        ' captions are blanked.
        For Each idx As SyoriBtnIdxCom In {SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
            GetSyoriBtn(idx).Text = ""
        Next

        ' The panel's height of 64 holds two lines of controls, placed by the loop below at y = 6
        ' and y = 34.
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 64}
        cboPreset.Name = "cboPreset"
        cboPreset.DropDownStyle = ComboBoxStyle.DropDownList
        cboPreset.Width = 260
        cboPreset.Items.AddRange(m_Presets)
        txtJokenNm.Name = "txtJokenNm" : txtJokenNm.Width = 220
        txtDenYmdFr.Name = "txtDenYmdFr" : txtDenYmdFr.Width = 80 : txtDenYmdFr.MaxLength = 8
        txtDenYmdTo.Name = "txtDenYmdTo" : txtDenYmdTo.Width = 80 : txtDenYmdTo.MaxLength = 8
        For Each cbo As Ctl_GcColorCombo In {cboKey1, cboKey2, cboKey3}
            cbo.Width = 120
            cbo.DropDownStyle = ComboBoxStyle.DropDownList
        Next
        cboKey1.Name = "cboKey1" : cboKey2.Name = "cboKey2" : cboKey3.Name = "cboKey3"
        top.Controls.AddRange(New Control() {
            NewLabel("帳票"), cboPreset, NewLabel("条件名"), txtJokenNm,
            lblDenYmd, txtDenYmdFr, NewLabel("～"), txtDenYmdTo,
            NewLabel("キー1"), cboKey1, NewLabel("キー2"), cboKey2, NewLabel("キー3"), cboKey3})
        ' Left to right in two lines (a FlowLayoutPanel would move the combos' own drop-down buttons).
        Dim x As Integer = 4, y As Integer = 6
        ' Labels advance x by PreferredSize.Width, the width their text needs, and other controls
        ' by their set Width, plus a gap of 8. For example, cboPreset at x = 50 puts the next
        ' label at 50 + 260 + 8 = 318.
        For Each ctl As Control In top.Controls
            ' Reaching lblDenYmd starts the second line: x goes back to 4 and y becomes 34.
            If ctl Is lblDenYmd Then x = 4 : y = 34
            ctl.Location = New Point(x, y)
            x += If(TypeOf ctl Is Label, ctl.PreferredSize.Width, ctl.Width) + 8
        Next
        grdList.Name = "grdList"
        grdList.Dock = DockStyle.Fill
        grdList.ReadOnly = True
        grdList.AllowUserToAddRows = False
        grdList.RowHeadersVisible = False
        ' Values show as .NET Framework's ToString gives them (Mono's grid writes a Double round-trip: 0.30000000000000004).
        grdList.DefaultCellStyle.Format = "G"
        ' grdList is added before top, which leaves top further back in the z-order. WinForms
        ' docks top first, so it takes the upper edge and the Fill grid gets the rest.
        pnl1.Controls.Add(grdList)
        pnl1.Controls.Add(top)
        ' The key combos are filled here, before any preset is applied, so that ShowJoken can find
        ' their items by Tag.
        SetSortCombo(cboKey1, cboKey2, cboKey3)
        ' The handler is attached last, so the only trigger is Load setting SelectedIndex from -1
        ' to 0, which applies the first preset.
        AddHandler cboPreset.SelectedIndexChanged, AddressOf cboPreset_SelectedIndexChanged
    End Sub

    Private Shared Function NewLabel(ByVal PI_Text As String) As Label
        Return New Label With {.Text = PI_Text, .AutoSize = True, .Padding = New Padding(0, 3, 0, 0)}
    End Function

    Private Sub FRM_LU01_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
        cboPreset.SelectedIndex = 0
    End Sub

    ''' <summary>帳票の初期条件を m_Joken に置き、画面に映す</summary>
    Private Sub cboPreset_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim strMsg As String = ""
        ' A negative result shows strMsg and skips ShowJoken, so the screen keeps the values it
        ' already showed.
        If SetDefaultJoken(CStr(cboPreset.SelectedItem), strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ShowJoken()
    End Sub

    ''' <summary>m_Joken の条件名・売上日・キーを画面に映す</summary>
    Private Sub ShowJoken()
        txtJokenNm.Text = m_Joken.JokenNm
        txtDenYmdFr.Text = m_Joken.DenYmdFr
        txtDenYmdTo.Text = m_Joken.DenYmdTo
        ' The Nothing at index 0 lets i run from 1 to 3 and line up with m_Joken.Key(i). ReadJoken
        ' uses the same layout.
        Dim cbos As Ctl_GcColorCombo() = {Nothing, cboKey1, cboKey2, cboKey3}
        For i As Integer = 1 To 3
            For j As Integer = 0 To cbos(i).Items.Count - 1
                ' Items match on their Tag text. If no item carries the key, for example an empty
                ' key, the combo keeps the item it already had selected.
                If CStr(cbos(i).Items(j).Tag) = m_Joken.Key(i) Then
                    cbos(i).SelectedIndex = j
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>画面の売上日・キーを m_Joken に置く</summary>
    Private Sub ReadJoken()
        m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim
        m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim
        Dim cbos As Ctl_GcColorCombo() = {Nothing, cboKey1, cboKey2, cboKey3}
        For i As Integer = 1 To 3
            ' A combo with no selection stores "" as its key.
            m_Joken.Key(i) = If(cbos(i).SelectedItem Is Nothing, "", CStr(cbos(i).SelectedItem.Tag))
        Next
    End Sub

    ''' <summary>表示: 明細表は GetData、合計表は GetGokeiData の結果を一覧に出す</summary>
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        Dim ds As New DataSet
        Dim ret As Integer
        ReadJoken()
        If m_Joken.SyukeiGokei = enmSyukei.meisai Then
            ret = GetData(ds, strMsg)
        Else
            ' A summary shows FRM_COM09_001 with "集計中" while GetGokeiData runs. The Finally closes
            ' it even if an exception escapes, and in that case ShowResult is never reached.
            m_frmSyori = New FRM_COM09_001(Me, True, "集計中")
            Try
                ret = GetGokeiData(ds, strMsg)
            Finally
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End Try
        End If
        ShowResult(ret, ds, strMsg)
    End Sub

    ''' <summary>保存: 条件名で m_Joken を保存する</summary>
    Protected Overrides Sub SubF6Syori()
        Dim strMsg As String = ""
        ' The name is trimmed and checked before ReadJoken. A blank name therefore leaves m_Joken
        ' untouched. JokenNm is set only here, at save.
        Dim nm As String = txtJokenNm.Text.Trim
        If nm = "" Then
            MessageBox.Show("条件名を入力してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ReadJoken()
        m_Joken.JokenNm = nm
        If SaveUserJoken(nm, m_Joken, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>読込: 条件名で保存した条件を m_Joken に読み、画面に映す</summary>
    Protected Overrides Sub SubF7Syori()
        Dim strMsg As String = ""
        ' The trimmed name is passed as typed, and a blank name still reaches SetUserJoken. On
        ' success ShowJoken overwrites txtJokenNm with m_Joken.JokenNm.
        If SetUserJoken(txtJokenNm.Text.Trim, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ShowJoken()
    End Sub

    ''' <summary>出力: 表示項目の列（fieldSQL AS fieldNm、合計表はキーと数量・金額・粗利）を GetExportData で読み、一覧に出す</summary>
    Protected Overrides Sub SubF9Syori()
        Dim strMsg As String = ""
        Dim ds As New DataSet
        Dim cols As New List(Of gtypFK12ColSelect)
        ReadJoken()
        ' The display items are copied into a new list, so the summary columns added below do not
        ' change m_Joken.Hyoji_1 or Hyoji_2.
        Dim cells As New List(Of CellDef)(m_Joken.Hyoji_1.Concat(m_Joken.Hyoji_2))
        If m_Joken.SyukeiGokei <> enmSyukei.meisai Then
            ' A summary has no display items: it shows its keys (their columns as SetSortDef gives
            ' them) and each line's quantity, amount and margin.
            Dim keys As New List(Of MeisaiSortDef)
            SetSortDef(keys)
            For Each k As MeisaiSortDef In keys
                cells.Add(New CellDef With {.fieldSQL = k.KeyCd_SQL, .fieldNm = k.KeyCd_FieldNm})
                cells.Add(New CellDef With {.fieldSQL = k.KeyNm_SQL, .fieldNm = k.KeyNm_FieldNm})
            Next
            cells.Add(New CellDef With {.fieldSQL = "B.SUR", .fieldNm = "SUR"})
            cells.Add(New CellDef With {.fieldSQL = "B.ZEIOFF", .fieldNm = "ZEIOFF"})
            cells.Add(New CellDef With {.fieldSQL = "(B.ZEIOFF - B.GEN_ZEIOFF)", .fieldNm = "ARARI"})
        End If
        For Each cell As CellDef In cells
            Dim col As String = cell.fieldSQL.Trim
            ' A blank fieldSQL is skipped. A column is also skipped when an earlier entry already
            ' ends with " " & fieldNm. For example, "B.SUR AS SUR" ends with " SUR", so a second
            ' SUR is dropped.
            If col <> "" AndAlso Not cols.Exists(Function(c) c.SqlColNm.EndsWith(" " & cell.fieldNm)) Then
                ' An expression without " AS " gets the alias, so "B.ZEIOFF" becomes "B.ZEIOFF AS
                ' ZEIOFF". One that already has " AS " is kept as written.
                If col.IndexOf(" AS ", StringComparison.OrdinalIgnoreCase) < 0 Then col &= " AS " & cell.fieldNm
                cols.Add(New gtypFK12ColSelect With {.SqlColNm = col})
            End If
        Next
        ' The column array is replaced on every F9, before GetExportData is called.
        gusrFK12_ColSelect = cols.ToArray
        ShowResult(GetExportData(ds, strMsg), ds, strMsg)
    End Sub

    Private Sub ShowResult(ByVal PI_Ret As Integer, ByVal PI_ds As DataSet, ByVal PI_Msg As String)
        ' On a negative result the message is shown and the grid keeps the previous result.
        If PI_Ret < 0 Then
            MessageBox.Show(PI_Msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The grid is cleared first, so a DataSet with no tables leaves it empty rather than
        ' showing the earlier rows.
        grdList.DataSource = Nothing
        If PI_ds.Tables.Count > 0 Then grdList.DataSource = PI_ds.Tables(0)
    End Sub

End Class
