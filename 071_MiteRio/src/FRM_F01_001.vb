''' <summary>
''' マスタインポート: the screen of F01 (not in the first commit, written in its plainest form around the
''' import modules). The user chooses the master, the file, its character code and separator and the
''' line that holds the column IDs; the list shows the columns of the chosen master (SetList*Item) with
''' their IDs (the code columns, which no list offers, are named above it). 実行 (F5) reads the ID
''' line into m_arrID and runs Import_* with the progress window; the data lines follow the ID line.
''' F12 closes it.
''' </summary>
Public Class FRM_F01_001
    Inherits FRM_COM01_001

    ''' <summary>マスタの並び（cboMaster の順）</summary>
    Public Enum MasterKind As Integer
        ''' <summary>
        ''' Values 0 to 5 follow the item order of cboMaster and the index of C_KEY_ID;
        ''' SelectedIndex is cast straight to this enum, so the three must change together.
        ''' </summary>
        Toksk
        Sirsk
        Hin
        TokskTnk
        KikanTnk
        KouseiHin
    End Enum

    Friend WithEvents cboMaster As New ComboBox With {.Name = "cboMaster", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txtFilePath As New TextBox With {.Name = "txtFilePath"}
    Friend WithEvents btnSansyo As New Button With {.Name = "btnSansyo", .Text = "参照", .ForeColor = Color.Black}
    Friend WithEvents cboCharactorCode As New ComboBox With {.Name = "cboCharactorCode", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboSeparator As New ComboBox With {.Name = "cboSeparator", .DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' The minimum of 1 keeps the index that ReadIdLine computes, the line number minus one, at
    ''' zero or above.
    ''' </summary>
    Friend WithEvents nudIdLine As New NumericUpDown With {.Name = "nudIdLine", .Minimum = 1, .Maximum = 99999, .Value = 1}
    Friend WithEvents lblKey As New Label With {.Name = "lblKey", .AutoSize = True}
    Friend WithEvents lvwItem As New ListView With {.Name = "lvwItem", .View = View.Details, .FullRowSelect = True, .ShowItemToolTips = True}

    ''' <summary>各マスタのコード項目（一覧に出ない、ファイルに必ず置く項目）の項目ID</summary>
    Private Shared ReadOnly C_KEY_ID() As String = {"0:得意先コード", "0:仕入先コード", "0:商品コード", "0:得意先コード　1:商品コード",
                                                    "0:商品コード　1:行No　2:期間単価区分（0:掛率 1:単価）", "0:セット品コード　1:構成商品コード　2:構成数量"}

    Public Sub New()
        MyBase.New()
        Me.Name = "FRM_F01_001"
        lblFrmTitle.Text = C_MSGBOX_TITLE
        btnF5.Text = "実行"
        btnF12.Text = "終了"
        cboMaster.Items.AddRange(New Object() {"得意先", "仕入先", "商品", "得意先別単価", "期間単価", "構成品"})
        cboCharactorCode.Items.AddRange(New Object() {"Shift-JIS", "UTF-8"})
        cboSeparator.Items.AddRange(New Object() {"タブ", "カンマ"})
        Dim pnl As New Panel With {.Dock = DockStyle.Top, .Height = 124}
        Dim y As Integer = 8
        ' Three rows 30 pixels apart (y = 8, 38, 68); in each row the controls run left to right
        ' with 6 pixels between them, fixed-size labels 90 wide and combos 140, so cboMaster lands
        ' at x = 8 + 90 + 6 = 104.
        For Each row As Control() In {New Control() {New Label With {.Text = "マスタ"}, cboMaster, New Label With {.Text = "文字コード"}, cboCharactorCode, New Label With {.Text = "区切り文字"}, cboSeparator},
                                      New Control() {New Label With {.Text = "ファイル"}, txtFilePath, btnSansyo},
                                      New Control() {New Label With {.Text = "項目ID行"}, nudIdLine, New Label With {.Text = "行目（項目IDを並べた行。データはその次の行から）", .AutoSize = True}}}
            Dim x As Integer = 8
            For Each c As Control In row
                c.Location = New Point(x, y)
                If TypeOf c Is Label AndAlso Not c.AutoSize Then c.Width = 90
                If TypeOf c Is ComboBox Then c.Width = 140
                If c Is txtFilePath Then c.Width = 560
                If c Is nudIdLine Then c.Width = 80
                x += c.Width + 6
                pnl.Controls.Add(c)
            Next
            y += 30
        Next
        ' After the loop y is 98, so the code-column note sits below the third row, inside the
        ' 124-pixel panel.
        lblKey.Location = New Point(8, y)
        pnl.Controls.Add(lblKey)
        lvwItem.Columns.Add("項目", 320)
        lvwItem.Columns.Add("ID", 60)
        lvwItem.Dock = DockStyle.Fill
        ' The Fill list is added before the Top panel, so the panel keeps the top edge and the
        ' list fills the rest.
        pnl1.Controls.AddRange(New Control() {lvwItem, pnl})
        For Each idx As SyoriBtnIdxCom In {SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
            GetSyoriBtn(idx).Text = ""
        Next
    End Sub

    Private Sub FRM_F01_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
        cboCharactorCode.SelectedIndex = 0
        cboSeparator.SelectedIndex = 0
        ' cboMaster is set last; moving it from no selection to 0 raises SelectedIndexChanged,
        ' which fills the list for the first master.
        cboMaster.SelectedIndex = 0
    End Sub

    ''' <summary>選んだマスタのインポート項目を一覧に出す（構成品の項目一覧はモジュールにない）</summary>
    Private Sub cboMaster_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboMaster.SelectedIndexChanged
        Dim strMsg As String = ""
        Dim rtn As Integer = 0
        lvwItem.Items.Clear()
        ' C_KEY_ID is read at the same position, so this text names the code columns that the list
        ' does not show.
        lblKey.Text = "コード項目の項目ID　" & C_KEY_ID(cboMaster.SelectedIndex)
        ' 構成品 has no case here, so rtn stays 0 and the list stays empty apart from the note above
        ' it.
        Select Case CType(cboMaster.SelectedIndex, MasterKind)
            Case MasterKind.Toksk : rtn = SetListTokskItem(lvwItem, strMsg)
            Case MasterKind.Sirsk : rtn = SetListSirskItem(lvwItem, strMsg)
            Case MasterKind.Hin : rtn = SetListHinItem(lvwItem, strMsg)
            Case MasterKind.TokskTnk : rtn = SetListTokskTnkItem(lvwItem, strMsg)
            Case MasterKind.KikanTnk : rtn = SetListKikanTnkItem(lvwItem, strMsg)
        End Select
        If rtn <> 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Each item's Tag, as SetList*Item left it, becomes the text of the ID column.
        For Each itm As ListViewItem In lvwItem.Items
            itm.SubItems.Add(CStr(itm.Tag))
        Next
    End Sub

    Private Sub btnSansyo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSansyo.Click
        Using ofd As New OpenFileDialog With {.Filter = "テキストファイル (*.txt;*.csv;*.tsv)|*.txt;*.csv;*.tsv|すべてのファイル (*.*)|*.*"}
            If ofd.ShowDialog(Me) = DialogResult.OK Then txtFilePath.Text = ofd.FileName
        End Using
    End Sub

    ''' <summary>実行: 項目ID行を読み、選んだマスタをインポートする</summary>
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        Dim rtn As Integer = -255
        Dim kind As MasterKind = CType(cboMaster.SelectedIndex, MasterKind)
        Dim strPath As String = txtFilePath.Text.Trim
        Dim idLineNo As Integer = CInt(nudIdLine.Value)
        ' The module fields are set first because ReadIdLine and the Import_* functions take the
        ' encoding and separator from them.
        m_txtCharactorCode = cboCharactorCode.SelectedIndex
        m_txtSeparator = cboSeparator.SelectedIndex
        ' Cleared on every run, so IDs from an earlier file or a failed read do not carry over.
        m_arrID.Clear()
        Try
            ' When ReadIdLine fails, rtn keeps its starting -255 and the message it set is shown
            ' after Finally; an exception, such as a missing file, takes the same route with
            ' ex.Message.
            If strPath <> "" AndAlso ReadIdLine(strPath, idLineNo, strMsg) <> 0 Then Exit Try
            m_frmSyori = New FRM_COM09_001(Me, True, "ファイル読込み", "マスタ読込み", "項目チェック", "マスタ更新")
            Select Case kind
                Case MasterKind.Toksk : rtn = Import_Toksk(strPath, idLineNo, strMsg)
                Case MasterKind.Sirsk : rtn = Import_Sirsk(strPath, idLineNo, strMsg)
                Case MasterKind.Hin : rtn = Import_Hin(strPath, idLineNo, strMsg)
                Case MasterKind.TokskTnk : rtn = Import_TokskTnk(strPath, idLineNo, strMsg)
                Case MasterKind.KikanTnk : rtn = Import_KikanTnk(strPath, idLineNo, strMsg)
                Case MasterKind.KouseiHin : rtn = Import_KouseiHin(strPath, idLineNo, strMsg)
            End Select
        Catch ex As Exception
            strMsg = ex.Message
        Finally
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori.Dispose()
                m_frmSyori = Nothing
            End If
        End Try
        ' Success logs the master's name and reports the counts Import_* left in m_insCnt and
        ' m_updCnt; a failure with an empty message shows nothing.
        If rtn = 0 Then
            FK01_WriteOpeLog("インポート", cboMaster.Text)
            MessageBox.Show(cboMaster.Text & "マスタのインポートが終了しました" & vbCrLf & "追加 " & m_insCnt & " 件、更新 " & m_updCnt & " 件",
                            C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' ファイルの PI_IdLineNo 行目（項目ID行）を区切り文字で分け、項目IDを m_arrID に入れる。
    ''' </summary>
    Private Function ReadIdLine(ByVal PI_Path As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Reads the whole file in code page 932 (Shift-JIS) or 65001 (UTF-8), by the same index as
        ' cboCharactorCode.
        Dim arrLine() As String = System.IO.File.ReadAllLines(PI_Path, System.Text.Encoding.GetEncoding(If(m_txtCharactorCode = 0, 932, 65001)))
        ' Line numbers count from 1: in a 3-line file, 3 reads the last line and 4 fails here.
        If PI_IdLineNo > arrLine.Length Then
            PO_ErrMsg = "項目ID行（" & PI_IdLineNo & "行目）がファイルにありません"
            Return -1
        End If
        ' Splits on tab or comma by m_txtSeparator; an empty field, such as one left by a trailing
        ' separator, fails the parse below.
        For Each strId As String In arrLine(PI_IdLineNo - 1).Split(If(m_txtSeparator = 0, ControlChars.Tab, ","c))
            Dim id As Integer
            ' Spaces and then surrounding double quotes are trimmed, so a field written as "12"
            ' with spaces around it parses as 12.
            If Not Integer.TryParse(strId.Trim.Trim(""""c), id) Then
                PO_ErrMsg = "項目ID行に数値でない項目IDがあります     値 = " & strId
                Return -1
            End If
            ' IDs keep the left-to-right order of the line; on a bad ID the ones already added
            ' stay, and the caller stops before importing.
            m_arrID.Add(id)
        Next
        Return 0
    End Function

End Class
