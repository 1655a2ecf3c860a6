Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

''' <summary>
''' 仕入返却入力 (D33): the plainest main screen of the part's module. The conditions are what
''' Read_SirHenData reads (line end date range, slip No, product class 1, supplier, product, only
''' lines with returns left); F11 lists the rental purchase lines that it returns, one grid row per
''' g_SirBd entry, where the return date and quantity of this time are typed (KON_HENK_YMD,
''' KON_HENK_SUR); F8 opens the return history of the line (FRM_D33_002); F5 writes through
''' UpdateDbFromList; F6 goes back to the conditions. The slip list of stock (LZ12) starts it with
''' "0 即時修正 &lt;data no&gt; &lt;line seq&gt;": that line is listed at once.
''' </summary>
Public Class FRM_D33_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Used as the caption of every message box on this screen as well as the title label.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "仕入返却入力"

    ''' <summary>
    ''' Joken enables the conditions panel and Input enables the grid; only SubChangeMode switches
    ''' between them, and each function key handler checks m_Mode first, so a key pressed in the
    ''' wrong mode does nothing.
    ''' </summary>
    Private Enum MyMode
        Joken = 0
        Input = 1
    End Enum

    ''' <summary>明細の列</summary>
    Private Enum colId
        ''' <summary>
        ''' Grid column order. C_COL_NM and C_COL_W are indexed by these values, so a new column
        ''' needs an entry at the same position in both arrays and must come before Count, which
        ''' sets ColumnCount (12).
        ''' </summary>
        DEN_NO = 0
        DEN_YMD
        SIRSK
        LINE_NO
        HIN_CD
        HIN_NM
        SUR
        MEI_END_YMD
        ZEN_HENK_SUR
        HENK_ZAN_SUR
        KON_HENK_YMD
        KON_HENK_SUR
        Count
    End Enum

    Private Shared ReadOnly C_COL_NM() As String = {"伝票No", "仕入日", "仕入先", "行", "商品コード", "品名", "数量", "終了日", "返却済", "返却残", "返却日", "返却数量"}
    Private Shared ReadOnly C_COL_W() As Integer = {70, 90, 150, 40, 100, 220, 70, 90, 70, 70, 100, 80}

    Private m_Mode As MyMode
    ''' <summary>
    ''' Read once in the constructor; it gates F5, decides which cells are editable and is passed on
    ''' to the history dialog.
    ''' </summary>
    Private m_bCanEdit As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        m_bCanEdit = FK01.FK01_Kengen_CanExecute(-1)
        ' Created before any search, on the same main connection the rest of the screen uses.
        g_clsSir = New CLS_D31_Sir(FK01.gcnnMain)
        ' 日付と数量の列
        Dim strMsg As String = ""
        ' Named styles must exist before columns refer to them by name; quantities allow ±9999999
        ' with gKetaSUR_SYOSU_DISP decimals. Any text left in strMsg is not shown.
        SpdComm.AddNamedStyle_DateTime(spd1, "styYmd", strMsg)
        SpdComm.AddNamedStyle_Currency(spd1, "stySur", FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strMsg)
        ' Column styles are set here because spd1_Main only exists once InitializeComponent has
        ' run.
        For Each c As colId In New colId() {colId.DEN_YMD, colId.MEI_END_YMD, colId.KON_HENK_YMD}
            spd1_Main.Columns(c).StyleName = "styYmd"
        Next
        For Each c As colId In New colId() {colId.SUR, colId.ZEN_HENK_SUR, colId.HENK_ZAN_SUR, colId.KON_HENK_SUR}
            spd1_Main.Columns(c).StyleName = "stySur"
        Next
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Starting in conditions mode leaves the grid empty before the optional direct jump below.
        SubChangeMode(MyMode.Joken)
        ' 在庫の一覧（LZ12）から: "<handle> 即時修正 <データNo> <明細Seq>"
        If FK01.gstrAddParam IsNot Nothing AndAlso FK01.gstrAddParam.Length >= 4 AndAlso FK01.gstrAddParam(2) = "即時修正" AndAlso IsNumeric(FK01.gstrAddParam(3)) Then
            ' Element 2 of the parameters must be 即時修正 and element 3 numeric; element 3 becomes
            ' the data No filter, and the other conditions stay as Initialize sets them.
            Dim joken As New gtypReadJoken
            joken.Initialize()
            joken.DataNo = CInt(FK01.gstrAddParam(3))
            ' Unchecked so that a later F11 from this screen also lists lines with no returns
            ' left.
            chkHenkZanOnly.Checked = False
            Dim meiSeq As Integer = 0
            ' meiSeq stays 0 when a fifth element is missing or not numeric; then no row matches
            ' unless a line has MEI_SEQ 0, and the cursor stays where Search put it.
            If FK01.gstrAddParam.Length >= 5 AndAlso IsNumeric(FK01.gstrAddParam(4)) Then meiSeq = CInt(FK01.gstrAddParam(4))
            If Search(joken) = 0 Then
                For i As Integer = 0 To g_SirBd.Count - 1
                    ' The loop does not stop at a match, so with several matches the last one gets
                    ' the cursor.
                    If g_SirBd(i).MEI_SEQ = meiSeq Then spd1_Main.SetActiveCell(i, colId.KON_HENK_SUR)
                Next
            End If
        End If
    End Sub

#Region "ファンクションキー"
    ''' <summary>F11 検索</summary>
    Protected Overrides Sub SubF11Syori()
        If m_Mode <> MyMode.Joken Then Exit Sub
        Dim joken As New gtypReadJoken
        joken.Initialize()
        ' A blank date gives an empty string; a set date becomes eight-digit year-month-day text.
        joken.MeiEndYmd_Fr = If(txtMeiEndYmd_Fr.Value.HasValue, txtMeiEndYmd_Fr.Value.Value.ToString("yyyyMMdd"), "")
        joken.MeiEndYmd_To = If(txtMeiEndYmd_To.Value.HasValue, txtMeiEndYmd_To.Value.Value.ToString("yyyyMMdd"), "")
        ' A blank slip No leaves DenNo as Initialize set it; text that is not numeric stops the
        ' search and returns focus to the box.
        If txtDenNo.Text.Trim() <> "" Then
            If Not IsNumeric(txtDenNo.Text) Then
                MessageBox.Show("伝票Noは数字で入力して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDenNo.Focus()
                Exit Sub
            End If
            joken.DenNo = CInt(txtDenNo.Text)
        End If
        joken.HinBnrCd1 = txtHinBnrCd1.Text.Trim()
        joken.SirskCd = txtSirskCd.Text.Trim()
        joken.HinCd = txtHinCd.Text.Trim()
        joken.HenkZanOnly = chkHenkZanOnly.Checked
        ' The result is not needed here: on failure Search has already shown its message and
        ' stayed in conditions mode.
        Search(joken)
    End Sub

    ''' <summary>F5 更新: 画面の今回返却を g_SirBd に置き、UpdateDbFromList で書く</summary>
    Protected Overrides Sub SubF5Syori()
        ' Needs both Input mode and the edit right, matching when SubChangeMode enables the F5
        ' button.
        If m_Mode <> MyMode.Input OrElse Not m_bCanEdit Then Exit Sub
        Dim strMsg As String = ""
        Try
            ' UpdateDbFromList works from g_SirBd, not from the grid, so the typed values must be
            ' copied into the list first.
            ReadSpdToList()
            ' The server time is passed as the update time.
            Dim rtn As Integer = UpdateDbFromList(FK01.gcnnMain.GetSvrTime(False), strMsg)
            Select Case rtn
                Case 0
                    ' Success returns to conditions, which empties the grid; a new search shows
                    ' the new remainders.
                    FK01.FK01_WriteOpeLog("更新", "")
                    SubChangeMode(MyMode.Joken)
                    txtMeiEndYmd_Fr.Focus()
                ' For -150 and -100 the advice to search again is appended; other nonzero codes
                ' show only UpdateDbFromList's message and stay in Input mode.
                Case -150, -100
                    strMsg = If(strMsg <> "", strMsg & vbCrLf & vbCrLf, "") & "取消ボタンを押して検索条件指定へ戻り、再度検索して下さい。"
            End Select
        Catch ex As Exception
            strMsg = ex.Message
        Finally
            ' Finally shows one message for any of these paths; success shows nothing unless
            ' UpdateDbFromList set text.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>F6 取消: 検索条件へ戻る</summary>
    Protected Overrides Sub SubF6Syori()
        ' Returning to conditions clears the grid rows without writing the typed values.
        If m_Mode <> MyMode.Input Then Exit Sub
        SubChangeMode(MyMode.Joken)
        txtMeiEndYmd_Fr.Focus()
    End Sub

    ''' <summary>F8 履歴: 今の行の返却履歴（削除のチェック）</summary>
    Protected Overrides Sub SubF8Syori()
        If m_Mode <> MyMode.Input Then Exit Sub
        Dim row As Integer = spd1_Main.ActiveRowIndex
        ' Guards against no active row and against grid rows with no g_SirBd entry.
        If row < 0 OrElse row >= g_SirBd.Count Then Exit Sub
        ' Saving the grid first keeps the typed values, since the row is redrawn from g_SirBd when
        ' the dialog ends with OK.
        ReadSpdToList()
        FK01.FK01_WriteOpeLog("履歴表示", "仕入No: " & g_SirHd(g_SirBd(row).HdIdx).DEN_NO & ", 商品コード: " & g_SirBd(row).HIN_CD)
        ' The dialog gets the row index into the shared list; a dialog that set Abort while being
        ' built is not shown, and OK redraws that row so its changes appear.
        Using frm As New FRM_D33_002(m_bCanEdit, row)
            If frm.DialogResult = DialogResult.Abort Then Exit Sub
            If frm.ShowDialog(Me) = DialogResult.OK Then SetSpdOneLine(row)
        End Using
        Me.Activate()
    End Sub
#End Region

#Region "処理"
    Private Function Search(ByVal PI_Joken As gtypReadJoken) As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = Read_SirHenData(PI_Joken, strMsg)
        ' No data arrives either as 15 or as 0 with an empty list; both become 15 with the same
        ' fixed message.
        If rtn = 15 OrElse (rtn = 0 AndAlso g_SirBd.Count = 0) Then
            strMsg = "この条件に該当する仕入データはありません。"
            rtn = 15
        End If
        ' Any nonzero result keeps conditions mode and puts focus back on the first condition.
        If rtn <> 0 Then
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMeiEndYmd_Fr.Focus()
            Return rtn
        End If
        ' Grid row i always shows g_SirBd(i); ReadSpdToList and F8 rely on this one-to-one index.
        spd1_Main.RowCount = g_SirBd.Count
        For i As Integer = 0 To g_SirBd.Count - 1
            SetSpdOneLine(i)
        Next
        SubChangeMode(MyMode.Input)
        spd1.Focus()
        spd1_Main.SetActiveCell(0, colId.KON_HENK_SUR)
        Return 0
    End Function

    Private Sub SetSpdOneLine(ByVal PI_Row As Integer)
        Dim bd As gtypBd = g_SirBd(PI_Row)
        ' HdIdx points into g_SirHd, so several lines can show the same slip header.
        Dim hd As gtypHd = g_SirHd(bd.HdIdx)
        Dim sheet As SheetView = spd1_Main
        SpdComm.SetCellValue_String(sheet, PI_Row, colId.DEN_NO, CStr(hd.DEN_NO))
        SpdComm.SetCellValue_Date(sheet, PI_Row, colId.DEN_YMD, hd.DEN_YMD)
        ' The supplier's short name is preferred; name 1 is used when it is empty.
        SpdComm.SetCellValue_String(sheet, PI_Row, colId.SIRSK, If(hd.SIRSK_RM <> "", hd.SIRSK_RM, hd.SIRSK_NM1))
        SpdComm.SetCellValue_Integer(sheet, PI_Row, colId.LINE_NO, bd.LINE_NO)
        SpdComm.SetCellValue_String(sheet, PI_Row, colId.HIN_CD, bd.HIN_CD)
        SpdComm.SetCellValue_String(sheet, PI_Row, colId.HIN_NM, bd.HIN_NM1)
        SpdComm.SetCellValue_Decimal(sheet, PI_Row, colId.SUR, bd.SUR)
        SpdComm.SetCellValue_Date(sheet, PI_Row, colId.MEI_END_YMD, bd.MEI_END_YMD)
        SpdComm.SetCellValue_Decimal(sheet, PI_Row, colId.ZEN_HENK_SUR, bd.Zen_HENK_SUR_Total)
        SpdComm.SetCellValue_Decimal(sheet, PI_Row, colId.HENK_ZAN_SUR, bd.HENK_ZAN_SUR)
        ' A blank return date shows today's local date, which reaches g_SirBd only when
        ' ReadSpdToList next runs.
        SpdComm.SetCellValue_Date(sheet, PI_Row, colId.KON_HENK_YMD, If(bd.KON_HENK_YMD <> "", bd.KON_HENK_YMD, Date.Today.ToString("yyyyMMdd")))
        ' A quantity of zero is shown as an empty cell rather than 0.
        If bd.KON_HENK_SUR <> 0 Then
            SpdComm.SetCellValue_Decimal(sheet, PI_Row, colId.KON_HENK_SUR, bd.KON_HENK_SUR)
        Else
            SpdComm.SetCellValue_String(sheet, PI_Row, colId.KON_HENK_SUR, "")
        End If
        ' Only the two return columns become editable, and only with the edit right; every other
        ' cell is skipped by the cursor.
        For c As Integer = 0 To colId.Count - 1
            Dim edit As Boolean = m_bCanEdit AndAlso (c = colId.KON_HENK_YMD OrElse c = colId.KON_HENK_SUR)
            SpdComm.SetCellState(sheet, PI_Row, c, If(edit, SpdComm.genmCellState.Editable_NoSkip, SpdComm.genmCellState.UnEditable_Skip))
        Next
    End Sub

    ''' <summary>画面の今回の返却日・返却数量を g_SirBd へ</summary>
    Private Sub ReadSpdToList()
        Dim sheet As SheetView = spd1_Main
        ' Math.Min copies nothing when the grid has been cleared to 0 rows, and stops at the
        ' shorter of grid and list.
        For i As Integer = 0 To Math.Min(g_SirBd.Count, spd1_Main.RowCount) - 1
            Dim bd As gtypBd = g_SirBd(i)
            bd.KON_HENK_YMD = SpdComm.GetCellValue_Date(sheet, i, colId.KON_HENK_YMD)
            bd.KON_HENK_SUR = SpdComm.GetCellValue_Decimal(sheet, i, colId.KON_HENK_SUR)
            ' The entry is assigned back into the list after both fields are set, so g_SirBd holds
            ' the edited values.
            g_SirBd(i) = bd
        Next
    End Sub

    ''' <summary>
    ''' F7, F9 and F10 are always out of use; F5 also needs the edit right; entering Joken mode
    ''' clears the grid rows.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        m_Mode = PI_Mode
        pnlJoken.Enabled = PI_Mode = MyMode.Joken
        spd1.Enabled = PI_Mode = MyMode.Input
        If PI_Mode = MyMode.Joken Then spd1_Main.RowCount = 0
        SyoriBtnChg(SyoriBtnIdxCom.F5, If(PI_Mode = MyMode.Input AndAlso m_bCanEdit, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
        SyoriBtnChg(SyoriBtnIdxCom.F6, If(PI_Mode = MyMode.Input, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F8, If(PI_Mode = MyMode.Input, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F11, If(PI_Mode = MyMode.Joken, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
    End Sub

    ''' <summary>検索条件の Enter は次の項目へ</summary>
    Private Sub Joken_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Enter without Ctrl or Alt moves to the next control, and Shift+Enter moves back;
        ' suppressing the key stops its default handling.
        If e.KeyCode <> Keys.Return OrElse e.Control OrElse e.Alt Then Exit Sub
        e.Handled = True
        e.SuppressKeyPress = True
        Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, True, True)
    End Sub
#End Region

#Region "画面"
    ''' <summary>
    ''' These controls are built in code by InitializeComponent below, not by a designer file.
    ''' </summary>
    Private pnlJoken As Panel
    Private txtMeiEndYmd_Fr, txtMeiEndYmd_To As GcDate
    Private txtDenNo, txtHinBnrCd1, txtSirskCd, txtHinCd As GcTextBox
    Private chkHenkZanOnly As CheckBox
    Private WithEvents spd1 As FpSpread
    Private spd1_Main As SheetView

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1260, 760)
        pnl1.Dock = DockStyle.Fill

        pnlJoken = New Panel With {.Name = "pnlJoken", .Location = New Point(8, 8), .Size = New Size(1240, 64)}
        Dim x As Integer = 4
        AddLabel(pnlJoken, "終了日", x, 2)
        txtMeiEndYmd_Fr = AddDate(pnlJoken, "txtMeiEndYmd_Fr", x, 2)
        AddLabel(pnlJoken, "～", x, 2)
        txtMeiEndYmd_To = AddDate(pnlJoken, "txtMeiEndYmd_To", x, 2)
        txtDenNo = AddText(pnlJoken, "txtDenNo", "伝票No", x, 2, 90)
        txtSirskCd = AddText(pnlJoken, "txtSirskCd", "仕入先", x, 2, 90)
        x = 4
        txtHinBnrCd1 = AddText(pnlJoken, "txtHinBnrCd1", "商品分類１", x, 32, 60)
        txtHinCd = AddText(pnlJoken, "txtHinCd", "商品", x, 32, 110)
        chkHenkZanOnly = New CheckBox With {.Name = "chkHenkZanOnly", .Text = "返却残ありのみ", .Checked = True, .Location = New Point(x, 32), .Size = New Size(140, 24)}
        AddHandler chkHenkZanOnly.KeyDown, AddressOf Joken_KeyDown
        pnlJoken.Controls.Add(chkHenkZanOnly)

        spd1 = New FpSpread With {.Name = "spd1", .Location = New Point(8, 78), .Size = New Size(1240, 600)}
        spd1_Main = New SheetView With {.SheetName = "Sheet1"}
        spd1.Sheets.Add(spd1_Main)
        spd1_Main.ColumnCount = colId.Count
        spd1_Main.RowCount = 0
        For c As Integer = 0 To colId.Count - 1
            spd1_Main.ColumnHeader.Cells(0, c).Value = C_COL_NM(c)
            spd1_Main.Columns(c).Width = C_COL_W(c)
        Next

        pnl1.Controls.Add(pnlJoken)
        pnl1.Controls.Add(spd1)
        btnF5.Text = "更新" : btnF6.Text = "取消" : btnF7.Text = "" : btnF8.Text = "履歴"
        btnF9.Text = "" : btnF10.Text = "" : btnF11.Text = "検索" : btnF12.Text = "終了"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' x is passed ByRef and advances past the measured label text plus 4, so the next control
    ''' starts just after the label.
    ''' </summary>
    Private Shared Sub AddLabel(ByVal PI_Parent As Control, ByVal PI_Text As String, ByRef x As Integer, ByVal y As Integer)
        Dim lbl As New Label With {.Text = PI_Text, .Location = New Point(x, y + 4), .AutoSize = True}
        PI_Parent.Controls.Add(lbl)
        x += TextRenderer.MeasureText(PI_Text, lbl.Font).Width + 4
    End Sub

    ''' <summary>
    ''' Places its label first, then the box; x advances by the box width plus a 12 pixel gap.
    ''' </summary>
    Private Function AddText(ByVal PI_Parent As Control, ByVal PI_Name As String, ByVal PI_Label As String, ByRef x As Integer, ByVal y As Integer, ByVal w As Integer) As GcTextBox
        AddLabel(PI_Parent, PI_Label, x, y)
        Dim c As New GcTextBox With {.Name = PI_Name, .Location = New Point(x, y), .Size = New Size(w, 24)}
        AddHandler c.KeyDown, AddressOf Joken_KeyDown
        PI_Parent.Controls.Add(c)
        x += w + 12
        Return c
    End Function

    ''' <summary>
    ''' Date boxes have a fixed 110 width, and x advances by 116, leaving a 6 pixel gap.
    ''' </summary>
    Private Function AddDate(ByVal PI_Parent As Control, ByVal PI_Name As String, ByRef x As Integer, ByVal y As Integer) As GcDate
        Dim c As New GcDate With {.Name = PI_Name, .Location = New Point(x, y), .Size = New Size(110, 24)}
        AddHandler c.KeyDown, AddressOf Joken_KeyDown
        PI_Parent.Controls.Add(c)
        x += 116
        Return c
    End Function
#End Region

End Class
