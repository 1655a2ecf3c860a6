Imports System.IO

''' <summary>
''' マスタ一覧出力の項目選択（エクセル／テキスト）: the caller fills m_List with the columns that can
''' be written (checked ones start ticked), the person ticks the columns, names the output file and,
''' for text, the heading line, separator and quoting. OK leaves them in m_SelCol (list order),
''' m_FileName, m_ColTitle, m_Kugiri and m_Kakomi; the file folder is kept in the program's ini file.
''' </summary>
Public Class FRM_FK09_001
    Inherits System.Windows.Forms.Form

    ''' <summary>出力できる項目（呼び出し側が設定する）</summary>
    Public m_List As New List(Of MstDef.gtypMstListKoumoku)
    ''' <summary>選択された項目</summary>
    Public m_SelCol As New List(Of MstDef.gtypMstListKoumoku)
    ''' <summary>出力ファイル（フルパス）</summary>
    Public m_FileName As String = ""
    ''' <summary>テキスト：１行目に項目名を出力する</summary>
    Public m_ColTitle As Boolean = True
    ''' <summary>テキスト：区切り文字</summary>
    Public m_Kugiri As String = ","
    ''' <summary>テキスト：囲み文字</summary>
    Public m_Kakomi As String = """"

    ''' <summary>
    ''' Fixed when the dialog is made, this type decides the title, the default extension, the
    ''' Browse filter and whether the text-only options are shown.
    ''' </summary>
    Private ReadOnly m_Type As MstDef.defMstOutListType
    ''' <summary>
    ''' Used in the title and in the default file name "&lt;master name&gt;一覧&lt;ext&gt;".
    ''' </summary>
    Private ReadOnly m_MstNm As String

    Friend WithEvents lstKoumoku As CheckedListBox
    Friend WithEvents btnAll As Button
    Friend WithEvents btnNone As Button
    Friend WithEvents lblFile As Label
    Friend WithEvents txtFileName As TextBox
    Friend WithEvents btnSansyo As Button
    Friend WithEvents chkColTitle As CheckBox
    Friend WithEvents lblKugiri As Label
    Friend WithEvents cboKugiri As ComboBox
    Friend WithEvents lblKakomi As Label
    Friend WithEvents cboKakomi As ComboBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    ''' <param name="PI_Type">エクセル／テキスト</param>
    ''' <param name="PI_MstNm">マスタ名（既定のファイル名、タイトル）</param>
    Public Sub New(ByVal PI_Type As MstDef.defMstOutListType, ByVal PI_MstNm As String)
        m_Type = PI_Type
        m_MstNm = PI_MstNm
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lstKoumoku = New CheckedListBox()
        Me.btnAll = New Button()
        Me.btnNone = New Button()
        Me.lblFile = New Label()
        Me.txtFileName = New TextBox()
        Me.btnSansyo = New Button()
        Me.chkColTitle = New CheckBox()
        Me.lblKugiri = New Label()
        Me.cboKugiri = New ComboBox()
        Me.lblKakomi = New Label()
        Me.cboKakomi = New ComboBox()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.lstKoumoku.CheckOnClick = True
        Me.lstKoumoku.Location = New Point(12, 12)
        Me.lstKoumoku.Size = New Size(260, 320)
        Me.lstKoumoku.Name = "lstKoumoku"
        Me.btnAll.Location = New Point(280, 12)
        Me.btnAll.Size = New Size(80, 26)
        Me.btnAll.Text = "全選択"
        Me.btnAll.Name = "btnAll"
        Me.btnNone.Location = New Point(280, 44)
        Me.btnNone.Size = New Size(80, 26)
        Me.btnNone.Text = "全解除"
        Me.btnNone.Name = "btnNone"
        Me.lblFile.Location = New Point(12, 342)
        Me.lblFile.Size = New Size(70, 20)
        Me.lblFile.Text = "出力ファイル"
        Me.txtFileName.Location = New Point(84, 340)
        Me.txtFileName.Size = New Size(240, 20)
        Me.txtFileName.Name = "txtFileName"
        Me.btnSansyo.Location = New Point(328, 338)
        Me.btnSansyo.Size = New Size(32, 24)
        Me.btnSansyo.Text = "..."
        Me.btnSansyo.Name = "btnSansyo"
        Me.chkColTitle.Location = New Point(12, 370)
        Me.chkColTitle.Size = New Size(160, 20)
        Me.chkColTitle.Text = "項目名を出力する"
        Me.chkColTitle.Checked = True
        Me.chkColTitle.Name = "chkColTitle"
        Me.lblKugiri.Location = New Point(12, 398)
        Me.lblKugiri.Size = New Size(70, 20)
        Me.lblKugiri.Text = "区切り"
        Me.cboKugiri.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboKugiri.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.cboKugiri.Location = New Point(84, 396)
        Me.cboKugiri.Size = New Size(90, 20)
        Me.cboKugiri.Name = "cboKugiri"
        Me.lblKakomi.Location = New Point(184, 398)
        Me.lblKakomi.Size = New Size(50, 20)
        Me.lblKakomi.Text = "囲み"
        Me.cboKakomi.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboKakomi.Items.AddRange(New Object() {"""", "なし"})
        Me.cboKakomi.Location = New Point(236, 396)
        Me.cboKakomi.Size = New Size(90, 20)
        Me.cboKakomi.Name = "cboKakomi"
        Me.btnOk.Location = New Point(192, 430)
        Me.btnOk.Size = New Size(80, 28)
        Me.btnOk.Text = "OK"
        Me.btnOk.Name = "btnOk"
        Me.btnCancel.Location = New Point(280, 430)
        Me.btnCancel.Size = New Size(80, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.Name = "btnCancel"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(372, 470)
        Me.Controls.AddRange(New Control() {Me.lstKoumoku, Me.btnAll, Me.btnNone, Me.lblFile, Me.txtFileName, Me.btnSansyo,
                                            Me.chkColTitle, Me.lblKugiri, Me.cboKugiri, Me.lblKakomi, Me.cboKakomi, Me.btnOk, Me.btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK09_001"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Any type other than Excel gets ".txt", but only for the default name; the Browse dialog can
    ''' still return a .csv file.
    ''' </summary>
    Private ReadOnly Property Ext As String
        Get
            Return If(m_Type = MstDef.defMstOutListType.Excel, ".xlsx", ".txt")
        End Get
    End Property

    ''' <summary>
    ''' Runs when the dialog is shown, so the caller must fill m_List before ShowDialog. Items are
    ''' added in m_List order, and btnOk_Click relies on list index i matching m_List(i).
    ''' </summary>
    Private Sub FRM_FK09_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strDir As String = ""
        Me.Text = m_MstNm & If(m_Type = MstDef.defMstOutListType.Excel, "一覧エクセル出力", "一覧テキスト出力")
        lstKoumoku.Items.Clear()
        For Each typ As MstDef.gtypMstListKoumoku In m_List
            lstKoumoku.Items.Add(typ.JpnColNm, typ.checked)
        Next
        ' A non-zero result from the ini read, or an empty folder, falls back to
        ' FK01.gstrRepDirNm. For a master named 得意先 and a text run, the box then shows that folder
        ' joined with "得意先一覧.txt".
        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "OutDir", strDir) <> 0 OrElse strDir = "" Then strDir = FK01.gstrRepDirNm
        txtFileName.Text = Path.Combine(strDir, m_MstNm & "一覧" & Ext)
        ' Index 0 is カンマ and the double quote, the same as the defaults of m_Kugiri and m_Kakomi.
        cboKugiri.SelectedIndex = 0
        cboKakomi.SelectedIndex = 0
        ' The text options mean nothing for an Excel file.
        chkColTitle.Visible = (m_Type = MstDef.defMstOutListType.Text)
        lblKugiri.Visible = chkColTitle.Visible
        cboKugiri.Visible = chkColTitle.Visible
        lblKakomi.Visible = chkColTitle.Visible
        cboKakomi.Visible = chkColTitle.Visible
    End Sub

    ''' <summary>
    ''' Both buttons share this handler: sender Is btnAll ticks every item for 全選択 and gives False,
    ''' clearing them all, for 全解除.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAll.Click, btnNone.Click
        For i As Integer = 0 To lstKoumoku.Items.Count - 1
            lstKoumoku.SetItemChecked(i, sender Is btnAll)
        Next
    End Sub

    Private Sub btnSansyo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSansyo.Click
        Using dlg As New SaveFileDialog()
            dlg.Filter = If(m_Type = MstDef.defMstOutListType.Excel, "Excel ファイル (*.xlsx)|*.xlsx", "テキスト ファイル (*.txt;*.csv)|*.txt;*.csv")
            ' Only the file name is passed to the dialog; the folder part of the text box is not
            ' handed over.
            dlg.FileName = Path.GetFileName(txtFileName.Text)
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFileName.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' The checks run in order (columns, file name, folder). A failed check keeps the dialog
        ' open and leaves every public result field as it was.
        If lstKoumoku.CheckedIndices.Count = 0 Then
            MessageBox.Show("出力する項目を選択してください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim strFile As String = txtFileName.Text.Trim
        ' GetFileName is empty for a path ending in a separator, so a folder alone is refused
        ' here.
        If strFile = "" OrElse Path.GetFileName(strFile) = "" Then
            MessageBox.Show("出力ファイルを指定してください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' A relative name is resolved against the current directory before its folder is checked.
        Dim strDir As String = Path.GetDirectoryName(Path.GetFullPath(strFile))
        If Not Directory.Exists(strDir) Then
            MessageBox.Show("出力先のフォルダがありません" & vbCrLf & "(" & strDir & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Rebuilt on each OK so that m_SelCol follows list order, not the order in which items
        ' were ticked. Each item is also written back into m_List, so the caller's list keeps the
        ' new ticks for the next run.
        m_SelCol = New List(Of MstDef.gtypMstListKoumoku)
        For i As Integer = 0 To m_List.Count - 1
            Dim typ As MstDef.gtypMstListKoumoku = m_List(i)
            typ.checked = lstKoumoku.GetItemChecked(i)
            m_List(i) = typ
            If typ.checked Then m_SelCol.Add(typ)
        Next
        m_FileName = Path.GetFullPath(strFile)
        m_ColTitle = chkColTitle.Checked
        ' Index 1 is タブ for the separator and なし (no quoting) for the enclosure.
        m_Kugiri = If(cboKugiri.SelectedIndex = 1, vbTab, ",")
        m_Kakomi = If(cboKakomi.SelectedIndex = 1, "", """")
        ' Saved under this form's section and the key OutDir, the same pair that the Load handler
        ' reads, so the next run opens in this folder.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "OutDir", strDir)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
