Option Strict Off
Option Explicit On

''' <summary>
''' 区分データ参照（担当者・部課・事業所・倉庫・地区・各分類・回収方法）
''' </summary>
''' <remarks>
''' The FK02 module sets genmFK02_Mode, gstrFK02_Sql (a complete SELECT of the company's rows),
''' gstrFK02_InitCd (the code to show first) and, for staff, departments and warehouses, the office
''' or department to narrow to in the mode's record; it resets gblnFK02_Select to False and shows
''' this dialog. OK (Enter, double click) copies the chosen row into the mode's record
''' gusrFK02_* the same way the module's direct read does and sets gblnFK02_Select to True;
''' Cancel (Esc) leaves it False. The text box narrows the list to codes or names containing it.
''' </remarks>
Public Class FRM_FK02_002
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    ''' <summary>
    ''' Title for messages raised while the list is being built; errors raised during selection use
    ''' C_MODULE_NAME instead.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "区分データ参照"
    Private Const C_MODULE_NAME As String = "FRM_FK02_002"
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Read once in the constructor from FK02.genmFK02_Mode. It decides the column names, the extra
    ''' grid column, the pre-filter and which global record SelectRow fills.
    ''' </summary>
    Private m_Mode As FK02.FK02Mode
    ''' <summary>
    ''' m_ds holds the rows returned by gstrFK02_Sql. m_dv is the sorted, filtered view over its
    ''' first table; it is the grid's data source, and SelectRow and SelectCode read rows from it by
    ''' grid row index.
    ''' </summary>
    Private m_ds As DataSet
    Private m_dv As DataView
    ''' <summary>コード・名称の列名（一覧と絞込みに使う）</summary>
    Private m_CdCol As String = "BNR_CD"
    Private m_NmCol As String = "BNR_NM"
    ''' <summary>呼出し元が指定した絞込み（列名と値）。チェックを外すと全件。</summary>
    Private m_PreFilterCol As String = ""
    Private m_PreFilterVal As String = ""

    ''' <summary>
    ''' These controls are created in InitializeComponent, and WithEvents lets the Handles clauses
    ''' below attach to them.
    ''' </summary>
    Private WithEvents pnlJoken As Panel
    Private WithEvents lblFilter As Label
    Private WithEvents txtFilter As TextBox
    Private WithEvents chkPreFilter As CheckBox
    Private WithEvents grdMain As DataGridView
    Private WithEvents pnlFoot As Panel
    Private WithEvents btnOk As Button
    Private WithEvents btnCancel As Button
#End Region

#Region "コンストラクタ"
    Public Sub New()
        InitializeComponent()

        Dim msgText As String = ""
        Try
            m_Mode = FK02.genmFK02_Mode

            Select Case m_Mode
                Case FK02.FK02Mode.Tanto
                    Me.Text = "担当者参照"
                    m_CdCol = "TAN_CD" : m_NmCol = "TAN_NM"
                    ' Staff records prefer the department over the office. With BUKA_CD "010 " and
                    ' JIGYOU_CD "01" both set, the pre-filter becomes BUKA_CD = '010' and the
                    ' office is ignored.
                    If Trim(FK02.gusrFK02_Tanto.BUKA_CD) <> "" Then
                        m_PreFilterCol = "BUKA_CD" : m_PreFilterVal = Trim(FK02.gusrFK02_Tanto.BUKA_CD)
                    ElseIf Trim(FK02.gusrFK02_Tanto.JIGYOU_CD) <> "" Then
                        m_PreFilterCol = "JIGYOU_CD" : m_PreFilterVal = Trim(FK02.gusrFK02_Tanto.JIGYOU_CD)
                    End If
                Case FK02.FK02Mode.Buka
                    Me.Text = "部課参照"
                    m_CdCol = "BUKA_CD" : m_NmCol = "BUKA_NM"
                    If Trim(FK02.gusrFK02_Buka.JIGYOU_CD) <> "" Then
                        m_PreFilterCol = "JIGYOU_CD" : m_PreFilterVal = Trim(FK02.gusrFK02_Buka.JIGYOU_CD)
                    End If
                Case FK02.FK02Mode.Jigyou
                    Me.Text = "事業所参照"
                    m_CdCol = "JIGYOU_CD" : m_NmCol = "JIGYOU_NM"
                Case FK02.FK02Mode.Souko
                    Me.Text = "倉庫参照"
                    m_CdCol = "SOUKO_CD" : m_NmCol = "SOUKO_NM"
                    If Trim(FK02.gusrFK02_Souko.JIGYOU_CD) <> "" Then
                        m_PreFilterCol = "JIGYOU_CD" : m_PreFilterVal = Trim(FK02.gusrFK02_Souko.JIGYOU_CD)
                    End If
                Case FK02.FK02Mode.Tiku
                    Me.Text = "地区参照"
                Case FK02.FK02Mode.TokskBnr
                    Me.Text = "得意先分類参照"
                Case FK02.FK02Mode.SirskBnr
                    Me.Text = "仕入先分類参照"
                Case FK02.FK02Mode.HinBnr1
                    Me.Text = "商品分類１参照"
                Case FK02.FK02Mode.HinBnr2
                    Me.Text = "商品分類２参照"
                Case FK02.FK02Mode.HinBnr3
                    Me.Text = "商品分類３参照"
                Case FK02.FK02Mode.SoukoBnr
                    Me.Text = "倉庫分類参照"
                Case FK02.FK02Mode.Kaisyu
                    Me.Text = "回収方法参照"
                ' An unknown mode skips loading entirely, so m_ds stays Nothing and the Finally
                ' block reports the mode.
                Case Else
                    msgText = "参照区分が正しくありません。（" & m_Mode.ToString & "）"
                    Exit Try
            End Select

            ' The check box is shown and checked only when the caller supplied a narrowing value,
            ' so the first list is narrowed; unchecking it shows every row the SQL returned.
            chkPreFilter.Visible = (m_PreFilterCol <> "")
            chkPreFilter.Checked = (m_PreFilterCol <> "")
            ' The department caption is used only for staff narrowed by department; every other
            ' pre-filter set above is by office.
            If m_PreFilterCol = "BUKA_CD" Then
                chkPreFilter.Text = "指定部課のみ"
            Else
                chkPreFilter.Text = "指定事業所のみ"
            End If

            '一覧の読込み
            m_ds = New DataSet
            ' Both Ok and Inv let setup continue; any other result ends setup with a read-failure
            ' message.
            Dim typComErr As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(FK02.gstrFK02_Sql, m_ds, "")
            If typComErr <> Com01Def.Com01Err.Ok AndAlso typComErr <> Com01Def.Com01Err.Inv Then
                ' The message is built from the caption minus 参照. For example, 倉庫参照 gives
                ' 倉庫の読み込みに失敗しました。
                msgText = Me.Text.Replace("参照", "") & "の読み込みに失敗しました。"
                Exit Try
            End If
            If m_ds.Tables.Count = 0 Then
                ' No rows: an empty table with the code and name columns keeps the grid usable.
                Dim tbl As New DataTable
                tbl.Columns.Add(m_CdCol, GetType(String))
                tbl.Columns.Add(m_NmCol, GetType(String))
                m_ds.Tables.Add(tbl)
            End If

            ' Sorting by the code column puts the initial list and the scan in SelectCode in code
            ' order.
            m_dv = New DataView(m_ds.Tables(0))
            m_dv.Sort = m_CdCol
            ' Columns must be added before DataSource is set, because AutoGenerateColumns is False
            ' and AddColumn checks m_ds.Tables(0) for each column.
            SetGridColumns()
            grdMain.DataSource = m_dv
            ' The pre-filter is applied before the initial selection, so SelectCode searches only
            ' visible rows. An initial code outside the narrowed set falls back to the first row.
            ApplyFilter()

            '初期表示コードの行を選ぶ
            SelectCode(Trim(FK02.gstrFK02_InitCd))

            ' Focus starts on the grid so that Enter picks the highlighted row straight away.
            Me.ActiveControl = grdMain

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this constructor, so the message names this class and
            ' method rather than the place where the exception arose.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' Every failure path above only fills msgText, so the single message and the Abort
            ' result both come from here.
            If msgText <> "" Then
                MessageBox.Show(msgText, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面部品の作成
    ''' </summary>
    Private Sub InitializeComponent()
        pnlJoken = New Panel
        lblFilter = New Label
        txtFilter = New TextBox
        chkPreFilter = New CheckBox
        grdMain = New DataGridView
        pnlFoot = New Panel
        btnOk = New Button
        btnCancel = New Button

        Me.SuspendLayout()

        pnlJoken.Dock = DockStyle.Top
        pnlJoken.Height = 36
        lblFilter.Text = "絞込み"
        lblFilter.AutoSize = True
        lblFilter.Location = New Point(8, 11)
        txtFilter.Location = New Point(60, 7)
        txtFilter.Width = 200
        txtFilter.ImeMode = ImeMode.Hiragana
        chkPreFilter.AutoSize = True
        chkPreFilter.Location = New Point(276, 9)
        pnlJoken.Controls.AddRange(New Control() {lblFilter, txtFilter, chkPreFilter})

        grdMain.Dock = DockStyle.Fill
        grdMain.AllowUserToAddRows = False
        grdMain.AllowUserToDeleteRows = False
        grdMain.AllowUserToResizeRows = False
        grdMain.ReadOnly = True
        grdMain.MultiSelect = False
        grdMain.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdMain.RowHeadersVisible = False
        grdMain.AutoGenerateColumns = False
        grdMain.StandardTab = True

        pnlFoot.Dock = DockStyle.Bottom
        pnlFoot.Height = 40
        btnOk.Text = "OK"
        btnOk.Size = New Size(90, 28)
        btnOk.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        btnCancel.Size = New Size(90, 28)
        btnCancel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        pnlFoot.Controls.AddRange(New Control() {btnOk, btnCancel})

        Me.Controls.Add(grdMain)
        Me.Controls.Add(pnlJoken)
        Me.Controls.Add(pnlFoot)

        Me.ClientSize = New Size(460, 420)
        btnOk.Location = New Point(Me.ClientSize.Width - 196, 6)
        btnCancel.Location = New Point(Me.ClientSize.Width - 100, 6)
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        Me.Name = "FRM_FK02_002"

        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' 一覧の列（コード・名称と、モードごとの補足列）
    ''' </summary>
    Private Sub SetGridColumns()
        ' Clearing first prevents a repeat call from duplicating columns. Columns are added in
        ' code, name, extra order, so Cells(0) in SelectCode is the code column.
        grdMain.Columns.Clear()
        AddColumn(m_CdCol, "ｺｰﾄﾞ", 90)
        AddColumn(m_NmCol, "名称", 220)
        ' Each mode gets at most one extra column, and only if the table has it: department short
        ' name for staff, staff short name for areas, office code for departments and warehouses.
        Select Case m_Mode
            Case FK02.FK02Mode.Tanto
                AddColumn("BUKA_RM", "部課", 100)
            Case FK02.FK02Mode.Tiku
                AddColumn("TAN_RM", "担当者", 100)
            Case FK02.FK02Mode.Buka, FK02.FK02Mode.Souko
                AddColumn("JIGYOU_CD", "事業所", 70)
        End Select
    End Sub

    Private Sub AddColumn(ByVal PI_DataCol As String, ByVal PI_Header As String, ByVal PI_Width As Integer)
        ' Columns missing from the query result are skipped. A SELECT without BUKA_RM therefore
        ' shows two columns instead of failing.
        If Not m_ds.Tables(0).Columns.Contains(PI_DataCol) Then Exit Sub
        Dim col As New DataGridViewTextBoxColumn
        col.DataPropertyName = PI_DataCol
        col.Name = PI_DataCol
        col.HeaderText = PI_Header
        col.Width = PI_Width
        ' With a DataView source, a header click changes the view's sort, so grid row i and
        ' m_dv(i) remain the same row.
        col.SortMode = DataGridViewColumnSortMode.Automatic
        grdMain.Columns.Add(col)
    End Sub
#End Region

#Region "絞込み・選択"
    ''' <summary>
    ''' 絞込み文字（コードか名称に含む）と呼出し元指定の絞込みを一覧に掛ける
    ''' </summary>
    Private Sub ApplyFilter()
        If m_dv Is Nothing Then Exit Sub
        ' The conditions are joined with AND. With no conditions RowFilter becomes "" and every
        ' row shows.
        Dim lstCond As New List(Of String)
        Dim strText As String = txtFilter.Text.Trim
        If strText <> "" Then
            Dim strLike As String = EscapeLike(strText)
            ' CONVERT lets LIKE work on non-string code columns, and the asterisks make it a
            ' "contains" match. For example, typing 01 in staff mode matches any TAN_CD or TAN_NM
            ' containing 01.
            lstCond.Add("(CONVERT(" & m_CdCol & ", 'System.String') LIKE '*" & strLike & "*' OR CONVERT(" & m_NmCol & ", 'System.String') LIKE '*" & strLike & "*')")
        End If
        ' The pre-filter applies only while the box is checked, so toggling it and typing both
        ' rebuild the full filter.
        If m_PreFilterCol <> "" AndAlso chkPreFilter.Checked AndAlso m_dv.Table.Columns.Contains(m_PreFilterCol) Then
            ' Single quotes are doubled so that a value like O'K stays one string literal.
            lstCond.Add("(" & m_PreFilterCol & " = '" & m_PreFilterVal.Replace("'", "''") & "')")
        End If
        m_dv.RowFilter = String.Join(" AND ", lstCond.ToArray())
        ' OK is disabled when nothing matches. Enter still calls SelectRow, which then finds no
        ' current row and does nothing.
        btnOk.Enabled = (m_dv.Count > 0)
    End Sub

    ''' <summary>
    ''' DataView の LIKE で特別な意味を持つ文字を括る
    ''' </summary>
    Private Function EscapeLike(ByVal PI_Text As String) As String
        ' In DataView LIKE, * and % are wildcards and brackets are special, so each is wrapped in
        ' brackets to make it literal. For example, A*B becomes A[*]B; single quotes are doubled
        ' for the literal.
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In PI_Text
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' コードの行を選ぶ（なければ先頭行）
    ''' </summary>
    Private Sub SelectCode(ByVal PI_Cd As String)
        ' Grid rows equal view rows because AllowUserToAddRows is False, so zero means the filter
        ' left nothing to select.
        If grdMain.Rows.Count = 0 Then Exit Sub
        Dim intRow As Integer = 0
        If PI_Cd <> "" Then
            ' This is a linear scan comparing trimmed code text with the trimmed argument. The
            ' first match wins; with no match, row 0 is kept.
            For i As Integer = 0 To m_dv.Count - 1
                If Trim(CStr(m_dv(i).Row.Item(m_CdCol))) = PI_Cd Then
                    intRow = i
                    Exit For
                End If
            Next
        End If
        ' Setting CurrentCell moves the current row, which SelectRow reads, and scrolls it into
        ' view; setting Selected only highlights the row.
        grdMain.CurrentCell = grdMain.Rows(intRow).Cells(0)
        grdMain.Rows(intRow).Selected = True
    End Sub

    ''' <summary>
    ''' 選択行を呼出し元の構造体に渡して閉じる
    ''' </summary>
    Private Sub SelectRow()
        Dim strMSG As String = ""
        Try
            ' With no current row, or an index past the filtered view, nothing is copied, the flag
            ' is left alone and the dialog stays open.
            If grdMain.CurrentRow Is Nothing OrElse grdMain.CurrentRow.Index < 0 OrElse grdMain.CurrentRow.Index >= m_dv.Count Then
                Exit Try
            End If
            Dim row As DataRow = m_dv(grdMain.CurrentRow.Index).Row

            ' Only the record belonging to the current mode is written; the records for the other
            ' modes keep what they held.
            Select Case m_Mode
                Case FK02.FK02Mode.Tanto
                    With FK02.gusrFK02_Tanto
                        .TAN_CD = ColStr(row, "TAN_CD")
                        .TAN_NM = ColStr(row, "TAN_NM")
                        .TAN_RM = ColStr(row, "TAN_RM")
                        .BUKA_CD = ColStr(row, "BUKA_CD")
                        .BUKA_RM = ColStr(row, "BUKA_RM")
                        .JIGYOU_CD = ColStr(row, "JIGYOU_CD")
                        .JIGYOU_NM = ColStr(row, "JIGYOU_NM")
                        .JIGYOU_RM = ColStr(row, "JIGYOU_RM")
                        .SOUKO_CD = ColStr(row, "SOUKO_CD")
                        .SOUKO_RM = ColStr(row, "SOUKO_RM")
                        ' SOUKO_KBN is read directly rather than through ColStr, so it must exist
                        ' and be non-NULL. Otherwise the exception reaches Catch, the flag stays
                        ' unset and the dialog stays open.
                        .SOUKO_KBN = CType(CInt(row.Item("SOUKO_KBN")), FKDef.genmSoukoKbn)
                        .PASS = ColStr(row, "PASS")
                    End With
                Case FK02.FK02Mode.Buka
                    With FK02.gusrFK02_Buka
                        .BUKA_CD = ColStr(row, "BUKA_CD")
                        .BUKA_RM = ColStr(row, "BUKA_RM")
                        .BUKA_NM = ColStr(row, "BUKA_NM")
                        .JIGYOU_CD = ColStr(row, "JIGYOU_CD")
                    End With
                Case FK02.FK02Mode.Jigyou
                    With FK02.gusrFK02_Jigyou
                        .JIGYOU_CD = ColStr(row, "JIGYOU_CD")
                        .JIGYOU_NM = ColStr(row, "JIGYOU_NM")
                        .JIGYOU_RM = ColStr(row, "JIGYOU_RM")
                    End With
                Case FK02.FK02Mode.Souko
                    With FK02.gusrFK02_Souko
                        .SOUKO_CD = ColStr(row, "SOUKO_CD")
                        .SOUKO_NM = ColStr(row, "SOUKO_NM")
                        .SOUKO_RM = ColStr(row, "SOUKO_RM")
                        .JIGYOU_CD = ColStr(row, "JIGYOU_CD")
                        .SOUKO_BNR_CD = ColStr(row, "SOUKO_BNR_CD")
                        .EIG_TNT_CD = ColStr(row, "EIG_TNT_CD")
                        .SOUKO_KBN = CType(CInt(row.Item("SOUKO_KBN")), FKDef.genmSoukoKbn)
                    End With
                Case FK02.FK02Mode.Tiku
                    With FK02.gusrFK02_Tiku
                        .BNR_CD = ColStr(row, "BNR_CD")
                        .BNR_NM = ColStr(row, "BNR_NM")
                        .TAN_CD = ColStr(row, "TAN_CD")
                        .TAN_NM = ColStr(row, "TAN_NM")
                        .TAN_RM = ColStr(row, "TAN_RM")
                    End With
                Case FK02.FK02Mode.TokskBnr
                    SetBnrRec(row, FK02.gusrFK02_TokskBnr, "")
                Case FK02.FK02Mode.SirskBnr
                    SetBnrRec(row, FK02.gusrFK02_SirskBnr, "")
                ' Product classifications record their level ("1" to "3") in BNR_KBN. The chosen
                ' code also fills its own level slot, and levels 2 and 3 take their parent codes
                ' from HIN_BNR_CD1/2, which are empty if those columns are absent.
                Case FK02.FK02Mode.HinBnr1
                    SetBnrRec(row, FK02.gusrFK02_HinBnr, "1")
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD1 = FK02.gusrFK02_HinBnr.BNR_CD
                Case FK02.FK02Mode.HinBnr2
                    SetBnrRec(row, FK02.gusrFK02_HinBnr, "2")
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD1 = ColStr(row, "HIN_BNR_CD1")
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD2 = FK02.gusrFK02_HinBnr.BNR_CD
                Case FK02.FK02Mode.HinBnr3
                    SetBnrRec(row, FK02.gusrFK02_HinBnr, "3")
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD1 = ColStr(row, "HIN_BNR_CD1")
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD2 = ColStr(row, "HIN_BNR_CD2")
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD3 = FK02.gusrFK02_HinBnr.BNR_CD
                Case FK02.FK02Mode.SoukoBnr
                    SetBnrRec(row, FK02.gusrFK02_SoukoBnr, "")
                Case FK02.FK02Mode.Kaisyu
                    SetBnrRec(row, FK02.gusrFK02_Kaisyu, "")
            End Select

            ' The flag is set only after the record is fully copied, so a caller that sees True
            ' has the new values.
            FK02.gblnFK02_Select = True
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMSG <> "" Then
                ' The module name is the caption here, unlike the constructor's messages.
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Because of ByRef, the assignments land in the FK02 global record variable that the caller
    ''' passed in.
    ''' </summary>
    Private Sub SetBnrRec(ByVal PI_Row As DataRow, ByRef PO_Rec As FK02.gtypBnr_Rec, ByVal PI_BnrKbn As String)
        PO_Rec.BNR_KBN = PI_BnrKbn
        PO_Rec.BNR_CD = ColStr(PI_Row, "BNR_CD")
        PO_Rec.BNR_NM = ColStr(PI_Row, "BNR_NM")
    End Sub

    ''' <summary>
    ''' 列の文字列（列がない・NULL は ""）
    ''' </summary>
    Private Function ColStr(ByVal PI_Row As DataRow, ByVal PI_Col As String) As String
        ' A missing column and DBNull both give "", and values are trimmed, so "01  " comes back
        ' as "01".
        If Not PI_Row.Table.Columns.Contains(PI_Col) OrElse IsDBNull(PI_Row.Item(PI_Col)) Then Return ""
        Return CStr(PI_Row.Item(PI_Col)).Trim
    End Function
#End Region

#Region "イベントプロシージャ"
    Private Sub FRM_FK02_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
    End Sub

    ''' <summary>
    ''' The list is refiltered on every keystroke, and the current row can change; a later Enter
    ''' picks whichever row is current in the new list.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ApplyFilter()
    End Sub

    Private Sub chkPreFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkPreFilter.CheckedChanged
        ApplyFilter()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        SelectRow()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Writing False here means Esc and the Cancel button always leave the flag False, whatever
        ' it held before.
        FK02.gblnFK02_Select = False
        Me.Close()
    End Sub

    Private Sub grdMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        ' A header double-click has RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        SelectRow()
    End Sub

    ''' <summary>
    ''' Enter=選択（絞込み欄では一覧へ）、Esc=キャンセル、↓（絞込み欄）=一覧へ
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' ProcessCmdKey sees keys before the focused control. Enter in the grid therefore selects
        ' instead of moving down a row, and Esc cancels from any control.
        Select Case keyData
            Case Keys.Return
                ' Enter in the filter box only moves focus to the grid; a second Enter then
                ' selects.
                If Me.ActiveControl Is txtFilter Then
                    Me.ActiveControl = grdMain
                Else
                    SelectRow()
                End If
                Return True
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
                Return True
            Case Keys.Down
                ' Down leaves the filter box only when rows exist; otherwise the key falls through
                ' to normal handling.
                If Me.ActiveControl Is txtFilter AndAlso grdMain.Rows.Count > 0 Then
                    Me.ActiveControl = grdMain
                    Return True
                End If
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub FRM_FK02_002_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' m_ds is Nothing when an unknown mode stopped setup before loading, hence the check.
        If m_ds IsNot Nothing Then m_ds.Dispose()
    End Sub
#End Region

End Class
