Imports FarPoint.Win.Spread

''' <summary>
''' 営業在庫一覧: the plainest screen for MDL_LZ13_001. The conditions set MDL_LZ13_Main.m_Joken;
''' 集計 (F1) rebuilds this terminal's work table (FncMakeWkTbl_1), reads it by the report kind
''' (GetData_Hin / _SoukoHin / _HinSouko / _Bnr1Hin) and shows each DataTable of the result as one
''' sheet of spdMain, its detail rows with their group and company totals.
''' </summary>
Public Class FRM_LZ13_001
    Inherits FRM_COM01_001

    ''' <summary>The result columns shown, with their headings.</summary>
    Private Shared ReadOnly C_COLS As String(,) = {
        {"GROUP_CD", "グループ"}, {"GROUP_NM", "グループ名"}, {"HIN_CD", "コード"}, {"HIN_NM", "名称"},
        {"TANA_HOU_NM", "棚卸評価法"}, {"TANKA", "単価"}, {"ZEN_ZAN_SUR", "繰越数"}, {"SIR_SUR", "仕入数"},
        {"URI_SUR_REN", "貸出数"}, {"URI_SUR_RETURN", "返却数"}, {"URI_SUR_SALE", "販売数"},
        {"URI_SUR_OTHER", "その他"}, {"NYU_SUR", "入庫数"}, {"SYU_SUR", "出庫数"}, {"KON_ZAN_SUR", "残高数"},
        {"KON_ZAN_KIN", "残高金額"}, {"LAST_SIR_YMD", "最終仕入日"}, {"LAST_URI_YMD", "最終売上日"}}

    ''' <summary>
    ''' The three plain combos list their items in the order of the enums their indexes are cast to
    ''' in btnSearch_Click: TyohyoSyu, HinNarabi and ZaikoJotai.
    ''' </summary>
    Friend WithEvents cboTyohyo As ComboBox
    Friend WithEvents cboHinNarabi As ComboBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents txtHinCdFr As TextBox
    Friend WithEvents txtHinCdTo As TextBox
    Friend WithEvents txtBnrCdFr As TextBox
    Friend WithEvents txtBnrCdTo As TextBox
    Friend WithEvents txtSoukoCd As TextBox
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents chkSoukoKbn_NotChokuso As CheckBox
    ''' <summary>
    ''' Five boxes, index 0 to 4, copied into HinKbn1 to HinKbn5. An array cannot be declared
    ''' WithEvents, so these boxes have no handlers.
    ''' </summary>
    Friend txtHinKbn(4) As TextBox
    Friend WithEvents txtKeta As TextBox
    Friend WithEvents txtLastSirYmd As Ctl_GcColorDate
    Friend WithEvents txtLastUriYmd As Ctl_GcColorDate
    Friend WithEvents cboZaiko As ComboBox
    Friend WithEvents chkJogai_Hassei0 As CheckBox
    Friend WithEvents chkJogai_StartZan0 As CheckBox
    Friend WithEvents chkJogai_EndZan0 As CheckBox
    Friend WithEvents chkJogai_All0 As CheckBox
    Friend WithEvents chkFukumu_ZaikoYouhi_NotNeed As CheckBox
    Friend WithEvents btnSearch As Button
    ''' <summary>
    ''' Hidden until ShowData fills it, and hidden again at the start of each 集計.
    ''' </summary>
    Friend WithEvents spdMain As FpSpread

    ''' <summary>
    ''' Builds the screen in code on top of FRM_COM01_001. Any failure, including the 事業所 combo
    ''' load, shows the message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Dim strErr As String = ""
        Try
            Me.Name = "FRM_LZ13_001"
            Me.lblFrmTitle.Text = C_MSGBOX_TITLE
            Me.ClientSize = New Size(1000, 680)
            ' KeyPreview lets the form's KeyDown see F1 before the focused control does.
            Me.KeyPreview = True
            Me.pnl1.Dock = DockStyle.Fill
            Me.pnl1.BringToFront()
            BuildControls()
            ' F5..F11 have no job here; F12 closes.
            For Each btn As Button In {btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11}
                btn.Text = ""
            Next
            For i As Integer = SyoriBtnIdxCom.F5 To SyoriBtnIdxCom.F11
                SyoriBtnChg(CType(i, SyoriBtnIdxCom), SyoriBtnState.OutOfUse)
            Next
            ' cboJigyou exists only after BuildControls has run, so this load must come after it.
            If FK04_SetCombo_Jigyou(True, strErr, cboJigyou) < 0 Then Exit Try
            ' m_Joken is reset once here; btnSearch_Click overwrites every field it uses on each
            ' run.
            MDL_LZ13_Main.m_Joken.Initialize()
            ' The period starts on day 01 of the current year and month. The invariant culture
            ' keeps the yyyyMM digits Gregorian whatever the machine's calendar is.
            txtKikanFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The end is built from the same year and month with day 99 and passed to
            ' Com06_99toDD.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")
            Me.ActiveControl = cboTyohyo
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>The condition boxes in rows of label and box, the 集計 button and the grid below.</summary>
    Private Sub BuildControls()
        Dim x As Integer = 10
        Dim y As Integer = 8
        ' The lambda captures x and y themselves, so each call places one row at the current
        ' position and then moves y down 24 pixels. Controls start 115 pixels right of the row's
        ' left edge, after the 110-wide label, with 8 pixels between them.
        Dim add = Sub(ByVal PI_Label As String, ByVal PI_Ctls As Control())
                      Dim lbl As New Label With {.Text = PI_Label, .Location = New Point(x, y), .Size = New Size(110, 19),
                                                 .BackColor = Color.FromArgb(153, 221, 187), .TextAlign = ContentAlignment.MiddleCenter}
                      pnl1.Controls.Add(lbl)
                      Dim left As Integer = x + 115
                      For Each c As Control In PI_Ctls
                          c.Location = New Point(left, y)
                          pnl1.Controls.Add(c)
                          left += c.Width + 8
                      Next
                      y += 24
                  End Sub
        Dim newDate = Function(ByVal PI_Name As String) New Ctl_GcColorDate() With {.Name = PI_Name, .Size = New Size(99, 19)}
        Dim newText = Function(ByVal PI_Name As String, ByVal PI_Width As Integer) New TextBox With {.Name = PI_Name, .Size = New Size(PI_Width, 19)}
        Dim newCheck = Function(ByVal PI_Name As String, ByVal PI_Text As String) New CheckBox With {.Name = PI_Name, .Text = PI_Text, .AutoSize = True}

        cboTyohyo = New ComboBox With {.Name = "cboTyohyo", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(200, 19)}
        ' SelectedIndex is cast straight to TyohyoSyu, so the item positions stand for its values.
        ' The fourth item uses the configured name gstrHIN_BNR1.
        cboTyohyo.Items.AddRange(New Object() {"商品順", "倉庫別商品順", "商品別倉庫順", gstrHIN_BNR1 & "別商品順"})
        cboTyohyo.SelectedIndex = 0
        cboHinNarabi = New ComboBox With {.Name = "cboHinNarabi", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(120, 19)}
        cboHinNarabi.Items.AddRange(New Object() {"商品コード", "商品カナ"})
        cboHinNarabi.SelectedIndex = 0
        add("帳票種別", {cboTyohyo, New Label With {.Text = "並び順", .AutoSize = True}, cboHinNarabi})
        txtKikanFr = newDate("txtKikanFr")
        txtKikanTo = newDate("txtKikanTo")
        add("期間", {txtKikanFr, New Label With {.Text = "～", .AutoSize = True}, txtKikanTo})
        txtHinCdFr = newText("txtHinCdFr", 120)
        txtHinCdTo = newText("txtHinCdTo", 120)
        add("商品", {txtHinCdFr, New Label With {.Text = "～", .AutoSize = True}, txtHinCdTo})
        txtBnrCdFr = newText("txtBnrCdFr", 80)
        txtBnrCdTo = newText("txtBnrCdTo", 80)
        add(gstrHIN_BNR1, {txtBnrCdFr, New Label With {.Text = "～", .AutoSize = True}, txtBnrCdTo})
        txtSoukoCd = newText("txtSoukoCd", 60)
        cboJigyou = New Ctl_GcColorCombo() With {.Name = "cboJigyou", .Size = New Size(200, 19), .DropDownStyle = ComboBoxStyle.DropDownList}
        chkSoukoKbn_NotChokuso = newCheck("chkSoukoKbn_NotChokuso", "直送倉庫以外")
        chkSoukoKbn_NotChokuso.Checked = True
        add("倉庫", {txtSoukoCd, New Label With {.Text = "事業所", .AutoSize = True}, cboJigyou, chkSoukoKbn_NotChokuso})

        ' Resetting x and y starts the second column at the top; the left column ended after five
        ' rows, at y = 128.
        x = 520
        y = 8
        Dim kbnNm() As String = {gstrHIN_KBN1, gstrHIN_KBN2, gstrHIN_KBN3, gstrHIN_KBN4, gstrHIN_KBN5}
        For i As Integer = 0 To 4
            txtHinKbn(i) = newText("txtHinKbn" & (i + 1), 60)
        Next
        ' The array itself is passed, so the five boxes sit side by side in one row.
        add("商品区分", txtHinKbn)
        txtKeta = newText("txtKeta", 40)
        add("桁集計", {txtKeta})
        txtLastSirYmd = newDate("txtLastSirYmd")
        txtLastUriYmd = newDate("txtLastUriYmd")
        txtLastSirYmd.Value = Nothing
        txtLastUriYmd.Value = Nothing
        add("最終仕入/売上", {txtLastSirYmd, txtLastUriYmd})
        cboZaiko = New ComboBox With {.Name = "cboZaiko", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(160, 19)}
        cboZaiko.Items.AddRange(New Object() {"安全在庫割れのみ", "安全在庫超えのみ", "指定なし"})
        ' The default comes from the enum value, which relies on the items following ZaikoJotai in
        ' order.
        cboZaiko.SelectedIndex = MDL_LZ13_001.ZaikoJotai.NoCheck
        add("在庫条件", {cboZaiko})
        chkJogai_Hassei0 = newCheck("chkJogai_Hassei0", "発生なし")
        chkJogai_StartZan0 = newCheck("chkJogai_StartZan0", "繰越ゼロ")
        chkJogai_EndZan0 = newCheck("chkJogai_EndZan0", "残高ゼロ")
        chkJogai_All0 = newCheck("chkJogai_All0", "全てゼロ")
        add("除外", {chkJogai_Hassei0, chkJogai_StartZan0, chkJogai_EndZan0, chkJogai_All0})
        chkFukumu_ZaikoYouhi_NotNeed = newCheck("chkFukumu_ZaikoYouhi_NotNeed", "在庫管理不要の商品を含む")
        add("在庫管理", {chkFukumu_ZaikoYouhi_NotNeed})

        ' After the six right-hand rows, y is 152, so the button sits at 156 and the grid starts
        ' at 192.
        btnSearch = New Button With {.Name = "btnSearch", .Text = "集計(F1)", .Location = New Point(880, y + 4), .Size = New Size(100, 27),
                                     .BackColor = Color.FromArgb(51, 153, 153), .ForeColor = Color.White}
        pnl1.Controls.Add(btnSearch)
        spdMain = New FpSpread With {.Name = "spdMain", .Location = New Point(0, y + 40), .Visible = False,
                                     .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        ' The grid fills the rest of pnl1 but is never less than 100 pixels high; the anchors then
        ' keep it sized with the panel.
        spdMain.Size = New Size(pnl1.ClientSize.Width, Math.Max(100, pnl1.ClientSize.Height - spdMain.Top))
        pnl1.Controls.Add(spdMain)
    End Sub

    Private Sub FRM_LZ13_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErr As String = ""
        ' A failure here is only reported; the form still opens.
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErr) < 0 Then
            MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub FRM_LZ13_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Only a bare F1 runs 集計; Shift+F1 or Ctrl+F1 falls through.
        If e.KeyCode = Keys.F1 AndAlso e.Modifiers = Keys.None Then
            e.Handled = True
            Call btnSearch_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>集計: checks the conditions, sets m_Joken, runs the module's job and shows its tables.</summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Dim strErr As String = ""
        Dim ds As DataSet = Nothing
        Try
            ' Each failed check sets strErr and focus and leaves m_Joken unchanged; Finally shows
            ' the message.
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strErr = "期間を指定してください"
                Exit Try
            End If
            If Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strErr = "期間を指定してください"
                Exit Try
            End If
            ' Compared as trimmed text, so the order follows the digits only while both dates
            ' share the same fixed-width form.
            If Trim(txtKikanFr.Text) > Trim(txtKikanTo.Text) Then
                Me.ActiveControl = txtKikanTo
                strErr = "期間の範囲指定が不正です"
                Exit Try
            End If
            ' Checked only when To is given. An empty From is smaller than any text, so it always
            ' passes.
            If Trim(txtHinCdTo.Text) <> "" AndAlso Trim(txtHinCdFr.Text) > Trim(txtHinCdTo.Text) Then
                Me.ActiveControl = txtHinCdTo
                strErr = "商品の範囲指定が不正です"
                Exit Try
            End If
            If Trim(txtBnrCdTo.Text) <> "" AndAlso Trim(txtBnrCdFr.Text) > Trim(txtBnrCdTo.Text) Then
                Me.ActiveControl = txtBnrCdTo
                strErr = gstrHIN_BNR1 & "の範囲指定が不正です"
                Exit Try
            End If

            With MDL_LZ13_Main.m_Joken
                .Tyohyo = CType(cboTyohyo.SelectedIndex, MDL_LZ13_001.TyohyoSyu)
                .HinJun = CType(cboHinNarabi.SelectedIndex, MDL_LZ13_001.HinNarabi)
                .KikanFr = Trim(txtKikanFr.Text)
                .KikanTo = Trim(txtKikanTo.Text)
                .HinCdFr = Trim(txtHinCdFr.Text)
                .HinCdTo = Trim(txtHinCdTo.Text)
                .BnrCdFr = Trim(txtBnrCdFr.Text)
                .BnrCdTo = Trim(txtBnrCdTo.Text)
                .SoukoCd = Trim(txtSoukoCd.Text)
                ' The 事業所 code is taken from the selected item's Tag; with no selection, the code
                ' is empty.
                .SokJigyouCd = If(cboJigyou.SelectedItem Is Nothing, "", CStr(cboJigyou.SelectedItem.Tag))
                .SoukoKbn_NotChokuso = chkSoukoKbn_NotChokuso.Checked
                .HinKbn1 = Trim(txtHinKbn(0).Text)
                .HinKbn2 = Trim(txtHinKbn(1).Text)
                .HinKbn3 = Trim(txtHinKbn(2).Text)
                .HinKbn4 = Trim(txtHinKbn(3).Text)
                .HinKbn5 = Trim(txtHinKbn(4).Text)
                .Keta = Trim(txtKeta.Text)
                .LastSirYmd = Trim(txtLastSirYmd.Text)
                .LastUriYmd = Trim(txtLastUriYmd.Text)
                .Zaiko = CType(cboZaiko.SelectedIndex, MDL_LZ13_001.ZaikoJotai)
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked
                .Jogai_All0 = chkJogai_All0.Checked
                .Fukumu_ZaikoYouhi_NotNeed = chkFukumu_ZaikoYouhi_NotNeed.Checked
            End With
            Call FK01_WriteOpeLog("集計", cboTyohyo.Text & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)

            ' The form is disabled and the progress dialog opened before the long work; Finally
            ' undoes all of this on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            spdMain.Visible = False
            MDL_LZ13_Main.m_frmSyori = New FRM_COM09_001(Me, True, "ワーク１作成中", "データ取得中")
            MDL_LZ13_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' The work table must be rebuilt before any GetData_ call reads it. A failure stops
            ' here, with strErr as FncMakeWkTbl_1 left it.
            If FncMakeWkTbl_1(strErr) < 0 Then Exit Try

            ds = New DataSet
            Dim intRtn As Integer
            ' Case Else covers TyohyoSyu.Hin and any other value, all of which use GetData_Hin.
            Select Case MDL_LZ13_Main.m_Joken.Tyohyo
                Case MDL_LZ13_001.TyohyoSyu.SoukoHin
                    intRtn = GetData_SoukoHin(ds, strErr)
                Case MDL_LZ13_001.TyohyoSyu.HinSouko
                    intRtn = GetData_HinSouko(ds, strErr)
                Case MDL_LZ13_001.TyohyoSyu.Bnr1Hin
                    intRtn = GetData_Bnr1Hin(ds, strErr)
                Case Else
                    intRtn = GetData_Hin(ds, strErr)
            End Select
            If intRtn < 0 Then Exit Try
            ' An empty DataSet is reported as zero results, and the grid stays hidden.
            If ds.Tables.Count = 0 Then
                strErr = "集計結果は０件でした。"
                Exit Try
            End If

            ShowData(ds)
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If MDL_LZ13_Main.m_frmSyori IsNot Nothing Then
                MDL_LZ13_Main.m_frmSyori.Close()
                MDL_LZ13_Main.m_frmSyori = Nothing
            End If
            ' ShowData copies each value into cell text, so the sheets keep nothing from ds once
            ' it is disposed.
            If ds IsNot Nothing Then ds.Dispose()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>One sheet per table of PI_ds, named by its group (the table's name), the columns of C_COLS.</summary>
    Private Sub ShowData(ByVal PI_ds As DataSet)
        ' Old sheets are removed first, so each run shows only this result's tables.
        spdMain.Sheets.Clear()
        For Each dt As DataTable In PI_ds.Tables
            ' A table with a blank name gets the screen title as its sheet name.
            Dim sht As New SheetView With {.SheetName = If(dt.TableName.Trim = "", C_MSGBOX_TITLE, dt.TableName)}
            sht.ColumnCount = C_COLS.GetLength(0)
            sht.RowCount = dt.Rows.Count
            For c As Integer = 0 To C_COLS.GetLength(0) - 1
                sht.ColumnHeader.Cells(0, c).Text = C_COLS(c, 1)
                ' The width follows the column name's suffix: _NM gets 180 (GROUP_NM, HIN_NM,
                ' TANA_HOU_NM), _YMD or _KIN gets 90 (LAST_SIR_YMD, KON_ZAN_KIN), and all others
                ' get 70 (TANKA).
                sht.Columns(c).Width = If(C_COLS(c, 0).EndsWith("_NM"), 180, If(C_COLS(c, 0).EndsWith("_YMD") OrElse C_COLS(c, 0).EndsWith("_KIN"), 90, 70))
                For r As Integer = 0 To dt.Rows.Count - 1
                    ' A column absent from the table is shown blank instead of raising an error.
                    Dim v As Object = If(dt.Columns.Contains(C_COLS(c, 0)), dt.Rows(r)(C_COLS(c, 0)), DBNull.Value)
                    If IsDBNull(v) Then
                        sht.Cells(r, c).Text = ""
                    ElseIf C_COLS(c, 0).EndsWith("_YMD") AndAlso CStr(v).Trim.Length = 8 Then
                        sht.Cells(r, c).Text = Com06_DayFmt(CStr(v).Trim)
                    ElseIf TypeOf v Is Decimal Then
                        ' Decimal values get digit grouping and up to two decimals: 12345.678
                        ' shows as 12,345.68, and 3 shows as 3.
                        sht.Cells(r, c).Text = CDec(v).ToString("#,##0.##")
                    Else
                        sht.Cells(r, c).Text = CStr(v).Trim
                    End If
                Next
            Next
            ' GROUP_CD and GROUP_NM show for every report except the plain 商品順 (Hin); column 0
            ' follows column 1.
            sht.Columns(1).Visible = (MDL_LZ13_Main.m_Joken.Tyohyo <> MDL_LZ13_001.TyohyoSyu.Hin)
            sht.Columns(0).Visible = sht.Columns(1).Visible
            spdMain.Sheets.Add(sht)
        Next
        ' The first sheet is made active; btnSearch_Click calls this only when ds holds at least
        ' one table, so at least one sheet exists.
        spdMain.ActiveSheetIndex = 0
        spdMain.Visible = True
    End Sub

End Class
