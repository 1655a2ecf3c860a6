Option Strict Off
Option Explicit On

''' <summary>
''' 伝票参照（売上・受注・発注・仕入）の共通画面
''' </summary>
''' <remarks>
''' The FK03 modules (FK03Uri, FK03Jyu, FK03Htu, FK03Sir) build one of the derived forms once in
''' ShowSansyo and show it again on every call, then read their m_SansyoInfo. The form lists the
''' slips of the company by slip date, number, partner and state (and, when the caller allows it,
''' the deleted slips kept in the log table); "選択" hands the picked slips to m_SansyoInfo
''' through the module's GetOneDenpyoWithLog and closes. A closed dialog is only hidden (ShowDialog
''' leaves it undisposed), so the module shows it again until its EndSansyo sets LetFormClose.
''' The list, its SQL (slip table and log table, common conditions, partner's short name) and
''' the "no such slip" message are here; a derived form gives its captions, tables and columns in
''' typSansyoDef and adds only its own columns (ListColsSql), its state condition (ListWhereSql)
''' and the module's selection list (AddDenpyo, ClearSelected, ...).
''' </remarks>
Public MustInherit Class FRM_FK03_Base
    Inherits System.Windows.Forms.Form

#Region "派生画面が決める内容"
    ''' <summary>一覧の1列</summary>
    Protected Structure typListCol
        ''' <summary>
        ''' DataCol is both the grid column's Name and its DataPropertyName, so it must match a
        ''' column alias produced by the SELECT; the cell formatting finds the date column by the
        ''' name "DEN_YMD".
        ''' </summary>
        Public DataCol As String
        Public Header As String
        Public Width As Integer
        Public Sub New(ByVal PI_DataCol As String, ByVal PI_Header As String, ByVal PI_Width As Integer)
            DataCol = PI_DataCol
            Header = PI_Header
            Width = PI_Width
        End Sub
    End Structure

    ''' <summary>検索条件</summary>
    Protected Structure typJoken
        ''' <summary>
        ''' SearchData rewrites both dates as zero-padded yyyy/MM/dd, so comparing them as strings
        ''' orders them as dates; MakeWhereCommon drops the slashes before binding them against
        ''' DEN_YMD.
        ''' </summary>
        Public DenYmdFr As String       '伝票日付（yyyy/MM/dd、""=指定なし）
        Public DenYmdTo As String
        Public DenNo As String          '伝票番号（""=指定なし）
        Public ToriskCd As String       '取引先コード（""=指定なし）
        ''' <summary>
        ''' Index into StateItems, where 0 is the first item; KeijoWhereSql adds a condition only
        ''' for 1 and 2.
        ''' </summary>
        Public StateIdx As Integer      '状態（StateItems の番号）
        ''' <summary>
        ''' True only when the form was set up with m_LogUsable and the check box is ticked; it
        ''' makes MakeListSql append the log table's SELECT.
        ''' </summary>
        Public WithLog As Boolean       '削除済み（履歴）伝票を含む
    End Structure

    ''' <summary>
    ''' 画面と一覧の定義。一覧の各行はキー列・伝票番号・伝票日付・取引先コード・取引先略称、
    ''' 派生画面の列（ListColsSql）、LOG_FL・LOG_NM（削除伝票）の順。
    ''' </summary>
    Protected Structure typSansyoDef
        Public GamenNm As String            '画面タイトル（"売上参照" 等。"参照" を除いた名前がメッセージのデータ名）
        Public ToriskNm As String           '取引先の見出し（"得意先" 等）
        Public StateNm As String            '状態の見出し（"計上" 等）
        Public StateItems() As String       '状態の選択肢（先頭は "全て"）
        Public ListCols() As typListCol     '一覧の列
        Public TableNm As String            '伝票（ヘッダ）のテーブル（"D11_URI_HD" 等）
        Public LogTableNm As String         '削除伝票（履歴）のテーブル（"DR11_URI_HD_LOG" 等）
        Public TableAlias As String         'SQL の別名（"UH" 等。履歴は末尾 "L"、全体は末尾 "A" を足す）
        Public KeyCol As String             'キー列（データNO、"DATA_NO" 等）
        Public NoCol As String              '伝票番号の列（"DEN_NO" 等）
        Public ToriskCol As String          '取引先コードの列（"TOKSK_CD" / "SIRSK_CD"）
        Public ToriskTableNm As String      '取引先のマスタ（"M32_TOKSK" / "M42_SIRSK"、略称は ToriskCol の _CD を _RM にした列）
    End Structure

    ''' <summary>
    ''' 一覧の、取引先略称に続く派生画面の列（別名 PI_Alias の伝票から。各列の後に ", "）
    ''' </summary>
    Protected MustOverride Function ListColsSql(ByVal PI_Alias As String) As String
    ''' <summary>
    ''' 派生画面の条件（状態等、" AND ..." の形。なければ ""）
    ''' </summary>
    Protected MustOverride Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
    ''' <summary>
    ''' 伝票をモジュールの GetOneDenpyoWithLog で読み、選択リストに加える（その結果を返す。0=正常、15=なし）
    ''' </summary>
    Protected MustOverride Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
    ''' <summary>選択リストを空にする</summary>
    Protected MustOverride Sub ClearSelected()
    ''' <summary>選択リストの件数</summary>
    Protected MustOverride Function SelectedCount() As Integer
    ''' <summary>選択済みにする</summary>
    Protected MustOverride Sub SetIsSelected()
    ''' <summary>モジュールが閉じることを指示したか</summary>
    Protected MustOverride Function LetFormClose() As Boolean
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Given by the derived form through InitSansyo; every caption, grid column and SQL fragment is
    ''' built from it, so InitSansyo must run before the form is shown or searched.
    ''' </summary>
    Private m_Def As typSansyoDef
    ''' <summary>
    ''' When false the grid allows one row, the bulk buttons are hidden and SelectData hands over
    ''' only the current row.
    ''' </summary>
    Private m_CanMultiSelect As Boolean
    ''' <summary>
    ''' Kept apart from the check box so that SearchData can refuse log rows even if the hidden
    ''' check box were ticked.
    ''' </summary>
    Private m_LogUsable As Boolean
    ''' <summary>
    ''' Result of the last successful search and the grid's data source; it is replaced, and the old
    ''' one disposed, only after a new query succeeds, so a failed search leaves the previous list
    ''' in place.
    ''' </summary>
    Private m_ds As DataSet

    Private WithEvents pnlJoken As Panel
    Private WithEvents lblDenYmd As Label
    Private WithEvents txtDenYmdFr As TextBox
    Private WithEvents lblKara As Label
    Private WithEvents txtDenYmdTo As TextBox
    Private WithEvents lblDenNo As Label
    Private WithEvents txtDenNo As TextBox
    Private WithEvents lblTorisk As Label
    Private WithEvents txtToriskCd As TextBox
    Private WithEvents lblState As Label
    Private WithEvents cboState As ComboBox
    Private WithEvents chkLog As CheckBox
    Private WithEvents btnSearch As Button
    Private WithEvents grdMain As DataGridView
    Private WithEvents pnlFoot As Panel
    Private WithEvents lblCount As Label
    Private WithEvents btnAll As Button
    Private WithEvents btnNone As Button
    Private WithEvents btnSelect As Button
    Private WithEvents btnCancel As Button
#End Region

#Region "初期化"
    ''' <summary>
    ''' 派生画面のコンストラクタから呼ぶ初期設定
    ''' </summary>
    ''' <param name="PI_Def">画面と一覧の定義</param>
    ''' <param name="PI_CanMultiSelect">複数選択可</param>
    ''' <param name="PI_StateIdx">状態の初期値（StateItems の番号）</param>
    ''' <param name="PI_StateLock">状態を変更不可にする</param>
    ''' <param name="PI_LogUsable">削除済み伝票を表示できる</param>
    ''' <param name="PI_LogCheck">削除済み伝票を含めるの初期値</param>
    Protected Sub InitSansyo(ByVal PI_Def As typSansyoDef, ByVal PI_CanMultiSelect As Boolean, ByVal PI_StateIdx As Integer, ByVal PI_StateLock As Boolean,
                             ByVal PI_LogUsable As Boolean, ByVal PI_LogCheck As Boolean)
        Dim msgText As String = ""
        Try
            m_Def = PI_Def
            InitializeComponent()

            m_CanMultiSelect = PI_CanMultiSelect
            m_LogUsable = PI_LogUsable

            ' The controls exist only after InitializeComponent, so every caption and setting
            ' below must follow that call.
            Me.Text = m_Def.GamenNm
            lblTorisk.Text = m_Def.ToriskNm
            lblState.Text = m_Def.StateNm
            cboState.Items.Clear()
            cboState.Items.AddRange(m_Def.StateItems)
            ' An out-of-range initial state, for example 5 with three items, falls back to 0.
            cboState.SelectedIndex = If(PI_StateIdx >= 0 AndAlso PI_StateIdx < cboState.Items.Count, PI_StateIdx, 0)
            ' A locked combo still holds the chosen index, and SearchData still reads it into the
            ' conditions.
            cboState.Enabled = Not PI_StateLock
            chkLog.Visible = PI_LogUsable
            ' The box can start ticked only when log rows are usable at all.
            chkLog.Checked = PI_LogUsable AndAlso PI_LogCheck
            grdMain.MultiSelect = PI_CanMultiSelect
            btnAll.Visible = PI_CanMultiSelect
            btnNone.Visible = PI_CanMultiSelect

            ' The first list covers the last month up to today, by the server's date.
            Dim strToday As String = FK01.gcnnMain.GetSvrTime(True)
            txtDenYmdTo.Text = strToday
            ' AddMonths keeps the day where it can and otherwise takes the last day of the earlier
            ' month; the invariant format keeps the slashes whatever the user's culture.
            txtDenYmdFr.Text = CDate(strToday).AddMonths(-1).ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)

            ' Columns come only from ListCols because AutoGenerateColumns is off; query columns
            ' not listed there, such as the key, stay in the DataTable unseen.
            grdMain.Columns.Clear()
            For Each col As typListCol In m_Def.ListCols
                Dim gcol As New DataGridViewTextBoxColumn
                gcol.DataPropertyName = col.DataCol
                gcol.Name = col.DataCol
                gcol.HeaderText = col.Header
                gcol.Width = col.Width
                grdMain.Columns.Add(gcol)
            Next

        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message names the class and method where
            ' the failure happened.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' An empty message means the setup finished; only a failure shows the box and marks
            ' the result.
            If msgText <> "" Then
                MessageBox.Show(msgText, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The module drops the form when it reports Abort after construction.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub InitializeComponent()
        pnlJoken = New Panel
        lblDenYmd = New Label
        txtDenYmdFr = New TextBox
        lblKara = New Label
        txtDenYmdTo = New TextBox
        lblDenNo = New Label
        txtDenNo = New TextBox
        lblTorisk = New Label
        txtToriskCd = New TextBox
        lblState = New Label
        cboState = New ComboBox
        chkLog = New CheckBox
        btnSearch = New Button
        grdMain = New DataGridView
        pnlFoot = New Panel
        lblCount = New Label
        btnAll = New Button
        btnNone = New Button
        btnSelect = New Button
        btnCancel = New Button

        Me.SuspendLayout()

        pnlJoken.Dock = DockStyle.Top
        pnlJoken.Height = 64
        lblDenYmd.Text = "伝票日付" : lblDenYmd.AutoSize = True : lblDenYmd.Location = New Point(8, 10)
        txtDenYmdFr.Location = New Point(72, 6) : txtDenYmdFr.Width = 90 : txtDenYmdFr.ImeMode = ImeMode.Disable
        lblKara.Text = "～" : lblKara.AutoSize = True : lblKara.Location = New Point(166, 10)
        txtDenYmdTo.Location = New Point(188, 6) : txtDenYmdTo.Width = 90 : txtDenYmdTo.ImeMode = ImeMode.Disable
        lblDenNo.Text = "伝票番号" : lblDenNo.AutoSize = True : lblDenNo.Location = New Point(296, 10)
        txtDenNo.Location = New Point(360, 6) : txtDenNo.Width = 100 : txtDenNo.ImeMode = ImeMode.Disable
        lblTorisk.AutoSize = True : lblTorisk.Location = New Point(8, 38)
        txtToriskCd.Location = New Point(72, 34) : txtToriskCd.Width = 120 : txtToriskCd.ImeMode = ImeMode.Disable
        lblState.AutoSize = True : lblState.Location = New Point(206, 38)
        cboState.DropDownStyle = ComboBoxStyle.DropDownList : cboState.Location = New Point(250, 34) : cboState.Width = 80
        chkLog.Text = "削除伝票を含む" : chkLog.AutoSize = True : chkLog.Location = New Point(340, 36)
        btnSearch.Text = "検索(F1)" : btnSearch.Size = New Size(90, 28) : btnSearch.Location = New Point(480, 18)
        pnlJoken.Controls.AddRange(New Control() {lblDenYmd, txtDenYmdFr, lblKara, txtDenYmdTo, lblDenNo, txtDenNo,
                                                  lblTorisk, txtToriskCd, lblState, cboState, chkLog, btnSearch})

        grdMain.Dock = DockStyle.Fill
        grdMain.AllowUserToAddRows = False
        grdMain.AllowUserToDeleteRows = False
        grdMain.AllowUserToResizeRows = False
        grdMain.ReadOnly = True
        grdMain.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdMain.RowHeadersVisible = False
        grdMain.AutoGenerateColumns = False
        grdMain.StandardTab = True

        pnlFoot.Dock = DockStyle.Bottom
        ' Its width is the form's from the start, so the buttons anchored to its right edge stay in view.
        pnlFoot.Size = New Size(820, 40)
        lblCount.AutoSize = True : lblCount.Location = New Point(8, 14)
        btnAll.Text = "全選択" : btnAll.Size = New Size(80, 28) : btnAll.Location = New Point(160, 6)
        btnNone.Text = "全解除" : btnNone.Size = New Size(80, 28) : btnNone.Location = New Point(244, 6)
        btnSelect.Text = "選択(F5)" : btnSelect.Size = New Size(90, 28) : btnSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnCancel.Text = "ｷｬﾝｾﾙ(Esc)" : btnCancel.Size = New Size(90, 28) : btnCancel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        pnlFoot.Controls.AddRange(New Control() {lblCount, btnAll, btnNone, btnSelect, btnCancel})

        Me.Controls.Add(grdMain)
        Me.Controls.Add(pnlJoken)
        Me.Controls.Add(pnlFoot)

        Me.ClientSize = New Size(820, 480)
        btnSelect.Location = New Point(pnlFoot.Width - 196, 6)
        btnCancel.Location = New Point(pnlFoot.Width - 100, 6)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True

        Me.ResumeLayout(False)
    End Sub
#End Region

#Region "検索・選択"
    ''' <summary>
    ''' 条件の確認と検索
    ''' </summary>
    Private Sub SearchData()
        ' Each validation failure sets strMSG and leaves through Exit Try, so nothing is queried
        ' and the Finally shows the message once.
        Dim strMSG As String = ""
        Dim joken As typJoken
        Try
            joken.DenYmdFr = ""
            joken.DenYmdTo = ""
            ' A blank box means no bound; a valid date is written back in yyyy/MM/dd so the user
            ' sees how it was read.
            If txtDenYmdFr.Text.Trim <> "" Then
                If Not IsDate(txtDenYmdFr.Text.Trim) Then
                    strMSG = "伝票日付（開始）が正しくありません。"
                    Me.ActiveControl = txtDenYmdFr
                    Exit Try
                End If
                joken.DenYmdFr = CDate(txtDenYmdFr.Text.Trim).ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)
                txtDenYmdFr.Text = joken.DenYmdFr
            End If
            If txtDenYmdTo.Text.Trim <> "" Then
                If Not IsDate(txtDenYmdTo.Text.Trim) Then
                    strMSG = "伝票日付（終了）が正しくありません。"
                    Me.ActiveControl = txtDenYmdTo
                    Exit Try
                End If
                joken.DenYmdTo = CDate(txtDenYmdTo.Text.Trim).ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)
                txtDenYmdTo.Text = joken.DenYmdTo
            End If
            ' The string comparison holds because both bounds are zero-padded yyyy/MM/dd; an empty
            ' bound skips the check.
            If joken.DenYmdFr <> "" AndAlso joken.DenYmdTo <> "" AndAlso joken.DenYmdFr > joken.DenYmdTo Then
                strMSG = "伝票日付の範囲が正しくありません。"
                Me.ActiveControl = txtDenYmdFr
                Exit Try
            End If
            joken.DenNo = txtDenNo.Text.Trim
            joken.ToriskCd = txtToriskCd.Text.Trim
            joken.StateIdx = cboState.SelectedIndex
            ' m_LogUsable is tested again, so a form set up without log rows cannot include them.
            joken.WithLog = m_LogUsable AndAlso chkLog.Checked

            Me.Cursor = Cursors.WaitCursor
            ' The company code goes in first and becomes @p0; MakeWhereCommon names each further
            ' parameter by the list's count when it adds the value, so names and values stay
            ' aligned across both SELECTs of a UNION.
            Dim lstValues As New List(Of Object)
            lstValues.Add(FK01.gstrKaiCd)
            Dim strSql As String = MakeListSql(joken, lstValues)

            Dim dsNew As New DataSet
            Dim typComErr As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql, dsNew, "", lstValues.ToArray())
            ' Any result other than Ok or Inv counts as a read failure: the new DataSet is
            ' disposed and the grid keeps the previous list.
            If typComErr <> Com01Def.Com01Err.Ok AndAlso typComErr <> Com01Def.Com01Err.Inv Then
                strMSG = m_Def.GamenNm.Replace("参照", "") & "データの読み込みに失敗しました。" & vbCrLf & FK01.gcnnMain.ErrorMessage
                dsNew.Dispose()
                Exit Try
            End If

            ' The grid is unbound before the old DataSet is disposed, so it never points at a
            ' disposed table.
            grdMain.DataSource = Nothing
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = dsNew
            ' With no table in the result the grid stays unbound, the count shows 0件 and 選択 is
            ' disabled.
            If m_ds.Tables.Count > 0 Then
                grdMain.DataSource = m_ds.Tables(0)
            End If
            ' The count comes from the grid rows; with AllowUserToAddRows off there is no extra
            ' new-row line.
            lblCount.Text = CStr(grdMain.Rows.Count) & "件"
            btnSelect.Enabled = (grdMain.Rows.Count > 0)
            ' Focus moves to the grid only when there is something to pick, so Enter then selects.
            If grdMain.Rows.Count > 0 Then Me.ActiveControl = grdMain

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Cursor = Cursors.Default
            If strMSG <> "" Then
                MessageBox.Show(strMSG, m_Def.GamenNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 選択行（複数選択可の場合は選択中の全行、一覧の順）を渡して閉じる
    ''' </summary>
    Private Sub SelectData()
        Dim strMSG As String = ""
        Try
            ' The module's list is emptied first, so a failed or empty selection never leaves
            ' slips from an earlier one.
            ClearSelected()
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse grdMain.Rows.Count = 0 Then Exit Try

            Dim lstRows As New List(Of Integer)
            If m_CanMultiSelect Then
                For Each r As DataGridViewRow In grdMain.SelectedRows
                    lstRows.Add(r.Index)
                Next
                ' Sorting hands the slips over in list order, whatever order the user picked the
                ' rows in.
                lstRows.Sort()
            End If
            ' In single-select mode, or when no row is highlighted, the current row is used; with
            ' neither, lstRows stays empty and the form stays open.
            If lstRows.Count = 0 AndAlso grdMain.CurrentRow IsNot Nothing Then
                lstRows.Add(grdMain.CurrentRow.Index)
            End If

            ' A slip number can appear twice (its current row and a deleted version); it is handed
            ' over once.
            Dim lstDone As New List(Of Integer)
            For Each intRow As Integer In lstRows
                ' The grid is bound to a DataTable, so DataBoundItem is a DataRowView whose Row
                ' also holds columns the grid does not show, such as KeyCol.
                Dim dr As DataRow = CType(grdMain.Rows(intRow).DataBoundItem, DataRowView).Row
                Dim intDataNo As Integer = CInt(dr.Item(m_Def.KeyCol))
                ' Example: with the current and the deleted row of key 12 both selected, the
                ' second is skipped.
                If lstDone.Contains(intDataNo) Then Continue For
                lstDone.Add(intDataNo)
                ' One failure empties the whole list and shows its message, so a selection is
                ' handed over completely or not at all.
                If AddSelected(intDataNo, strMSG) <> 0 Then
                    ClearSelected()
                    Exit Try
                End If
            Next

            ' The form closes only when at least one slip went over; SetIsSelected precedes Close
            ' so the module finds the flag once the dialog returns.
            If SelectedCount() > 0 Then
                SetIsSelected()
                Me.Close()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, m_Def.GamenNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一覧の SELECT（伝票、削除伝票を含む時は履歴テーブルとの UNION ALL）。伝票日付・番号の新しい順、
    ''' 同じ番号では現行が先。値は @p0（会社コード）からの順で PO_Values に入れる。
    ''' </summary>
    Private Function MakeListSql(ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        ' Example: with alias "UH" the current part uses UH, the log part UHL and the outer SELECT
        ' UHA.
        Dim a As String = m_Def.TableAlias
        Dim strSql As String = MakeOneSql(m_Def.TableNm, a, False, PI_Joken, PO_Values)
        If PI_Joken.WithLog Then
            ' UNION ALL needs both parts to give the same columns in the same order, which is why
            ' MakeOneSql emits LOG_FL and LOG_NM in both, as constants for the current table.
            strSql &= " UNION ALL " & MakeOneSql(m_Def.LogTableNm, a & "L", True, PI_Joken, PO_Values)
        End If
        ' Within one date and number, rows are ordered by LOG_FL, which is 0 for every row from
        ' the current table.
        Return "SELECT * FROM (" & strSql & ") AS " & a & "A ORDER BY " & a & "A.DEN_YMD DESC, " & a & "A." & m_Def.NoCol & " DESC, " & a & "A.LOG_FL"
    End Function

    ''' <summary>
    ''' 現行テーブルまたは履歴テーブル（削除伝票 LOG_FL=Delete）の SELECT
    ''' </summary>
    Private Function MakeOneSql(ByVal PI_Table As String, ByVal PI_Alias As String, ByVal PI_IsLog As Boolean,
                                ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim a As String = PI_Alias
        ' Example: "TOKSK_CD" gives the short-name column "TOKSK_RM".
        Dim strRmCol As String = m_Def.ToriskCol.Replace("_CD", "_RM")
        ' ISNULL gives an empty short name when the LEFT JOIN finds no partner, so such slips
        ' still appear; ListColsSql must end with ", " because LOG_FL follows directly.
        Dim strSql As String = "SELECT " & a & "." & m_Def.KeyCol & ", " & a & "." & m_Def.NoCol & ", " & a & ".DEN_YMD, " & a & "." & m_Def.ToriskCol & ", " &
            " ISNULL(TK." & strRmCol & ", '') AS " & strRmCol & ", " & ListColsSql(a)
        If PI_IsLog Then
            strSql &= a & ".LOG_FL AS LOG_FL, '削除' AS LOG_NM "
        Else
            strSql &= "0 AS LOG_FL, '' AS LOG_NM "
        End If
        ' TK is the same alias in both parts; the master is matched on company as well as code.
        strSql &= "FROM " & PI_Table & " AS " & a & " " &
            " LEFT JOIN " & m_Def.ToriskTableNm & " AS TK ON TK.KAISYA_CD = " & a & ".KAISYA_CD AND TK." & m_Def.ToriskCol & " = " & a & "." & m_Def.ToriskCol & " " &
            "WHERE " & MakeWhereCommon(a, PI_Joken, PO_Values) & ListWhereSql(a, PI_Joken)
        If PI_IsLog Then
            ' From the log table only rows of the delete kind are listed.
            strSql &= " AND " & a & ".LOG_FL = " & CInt(FKDef.genmLogKbn.Delete) & " "
        End If
        Return strSql
    End Function

    ''' <summary>
    ''' 共通の伝票条件（会社・日付・番号・取引先）。値は PO_Values の後ろに足す。
    ''' </summary>
    Private Function MakeWhereCommon(ByVal PI_Alias As String, ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        ' @p0 is shared by both parts of a UNION, because SearchData puts the company code into
        ' the list before any SQL is built.
        Dim strWhere As String = " " & PI_Alias & ".KAISYA_CD = @p0 "
        If PI_Joken.DenYmdFr <> "" Then
            ' Example: with only the company code in the list the start date becomes @p1; in the
            ' log part of a UNION the same date is added again under a higher number.
            strWhere &= " AND " & PI_Alias & ".DEN_YMD >= @p" & PO_Values.Count & " "
            PO_Values.Add(PI_Joken.DenYmdFr.Replace("/", ""))   'DEN_YMD は yyyyMMdd
        End If
        If PI_Joken.DenYmdTo <> "" Then
            strWhere &= " AND " & PI_Alias & ".DEN_YMD <= @p" & PO_Values.Count & " "
            PO_Values.Add(PI_Joken.DenYmdTo.Replace("/", ""))
        End If
        If PI_Joken.DenNo <> "" Then
            ' Slip numbers are numbers for sales and purchases and text for orders.
            strWhere &= " AND LTRIM(RTRIM(CAST(" & PI_Alias & "." & m_Def.NoCol & " AS VARCHAR(20)))) = @p" & PO_Values.Count & " "
            PO_Values.Add(PI_Joken.DenNo)
        End If
        If PI_Joken.ToriskCd <> "" Then
            strWhere &= " AND " & PI_Alias & "." & m_Def.ToriskCol & " = @p" & PO_Values.Count & " "
            PO_Values.Add(PI_Joken.ToriskCd)
        End If
        Return strWhere
    End Function

    ''' <summary>
    ''' 計上区分の列（売上・仕入の ListColsSql）："計上済" / "未計上"
    ''' </summary>
    Protected Shared Function KeijoColSql(ByVal PI_Alias As String) As String
        ' The trailing ", " lets a derived ListColsSql return it as its last column before LOG_FL;
        ' any KEIJO_FL other than Sumi shows as 未計上.
        Return " CASE " & PI_Alias & ".KEIJO_FL WHEN " & CInt(FKDef.genmKeijoFl.Sumi) & " THEN '計上済' ELSE '未計上' END AS KEIJO_NM, "
    End Function

    ''' <summary>
    ''' 計上区分の条件（売上・仕入の ListWhereSql）：状態 1=未計上 2=計上済
    ''' </summary>
    Protected Shared Function KeijoWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        ' Index 0 and any index other than 1 or 2 add no condition.
        Select Case PI_Joken.StateIdx
            Case 1
                Return " AND " & PI_Alias & ".KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Mi) & " "
            Case 2
                Return " AND " & PI_Alias & ".KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " "
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' 伝票を選択リストに加える。ない時のメッセージは "（データ名）データがありません。（データNO=n）"。
    ''' </summary>
    Private Function AddSelected(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Only code 15 gets this message, replacing whatever AddDenpyo wrote; other non-zero codes
        ' keep the derived form's text. Example: GamenNm "売上参照" gives "売上データがありません。（データNO=12）".
        Dim intRtn As Integer = AddDenpyo(PI_DataNo, PO_ErrMsg)
        If intRtn = 15 Then
            PO_ErrMsg = m_Def.GamenNm.Replace("参照", "") & "データがありません。（データNO=" & PI_DataNo & "）"
        End If
        Return intRtn
    End Function
#End Region

#Region "イベントプロシージャ"
    Private Sub FRM_FK03_Base_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Centred on a caller lower than itself, the form keeps its search conditions on the screen.
        Dim rcArea As Rectangle = Screen.FromControl(Me).WorkingArea
        ' Only the top and left edges are pulled back inside the working area; the form may still
        ' reach past the bottom or right.
        If Me.Top < rcArea.Top Then Me.Top = rcArea.Top
        If Me.Left < rcArea.Left Then Me.Left = rcArea.Left
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        grdMain.SelectAll()
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        grdMain.ClearSelection()
    End Sub

    Private Sub grdMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        ' Header clicks come with RowIndex -1 and are ignored; the selection is cut to the clicked
        ' row so only that slip goes over, even in multi-select mode.
        If e.RowIndex < 0 Then Exit Sub
        grdMain.ClearSelection()
        grdMain.Rows(e.RowIndex).Selected = True
        SelectData()
    End Sub

    ''' <summary>伝票日付は他の一覧と同じく yyyy/MM/dd で表示する（データは yyyyMMdd のまま）</summary>
    Private Sub grdMain_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdMain.CellFormatting
        ' Only string values are reformatted, so DBNull or other types are left to the grid's own
        ' formatting.
        If grdMain.Columns(e.ColumnIndex).Name <> "DEN_YMD" OrElse TypeOf e.Value IsNot String Then Exit Sub
        e.Value = Com06.ToYMDFormat(CStr(e.Value), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
        e.FormattingApplied = True
    End Sub

    ''' <summary>
    ''' F1=検索、F5=選択、Enter=（一覧で）選択・（条件で）次へ、Esc=キャンセル
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' ProcessCmdKey sees these keys before the focused control; returning True keeps, for
        ' example, Enter from also moving the grid to the next row.
        Select Case keyData
            Case Keys.F1
                SearchData()
                Return True
            Case Keys.F5
                SelectData()
                Return True
            Case Keys.Escape
                Me.Close()
                Return True
            Case Keys.Return
                If Me.ActiveControl Is grdMain Then
                    SelectData()
                Else
                    ' In the conditions Enter moves focus forward, wrapping like Tab; it does not
                    ' start a search.
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' 閉じる操作では隠すだけ（モジュールの EndSansyo 後に本当に閉じる）。ShowDialog 中は閉じさせる：
    ''' モーダル画面は閉じても隠れるだけで破棄されず、閉じて初めて呼出元が使えるようになる。
    ''' </summary>
    Private Sub FRM_FK03_Base_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the system or by an owner goes ahead unchanged, so shutdown is not blocked.
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
                Exit Sub
        End Select
        ' While shown modally the close must go ahead for ShowDialog to return.
        If Me.Modal Then Exit Sub
        ' Otherwise the close is cancelled and the form hidden, keeping its conditions and DataSet
        ' for the next show until the module allows closing.
        If Not LetFormClose() Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' 表示の度に前回の条件で検索し直す（前回から削除・追加された伝票を出す）。
    ''' 隠れたら呼出元の入力中の項目にフォーカスを戻す（呼出元のメッセージループで、使えるようになってから）
    ''' </summary>
    Private Sub FRM_FK03_Base_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Each show repeats the search with the conditions on screen, so the first show lists the
        ' initial month and later shows pick up added or deleted slips.
        If Me.Visible Then
            SearchData()
            Exit Sub
        End If
        Com09.COM09_FocusOwnerLater(Me)
    End Sub

    ''' <summary>
    ''' Disposal releases the last DataSet, which the hide-only closing otherwise keeps alive
    ''' between shows.
    ''' </summary>
    Private Sub FRM_FK03_Base_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If m_ds IsNot Nothing Then
            m_ds.Dispose()
            m_ds = Nothing
        End If
    End Sub
#End Region

End Class
