''' <summary>
''' 開始在庫登録: 倉庫・商品を指定して開始在庫（R31_SOUKO_HIN の DEN_BNR_CD='' / DATA_NO=0 の行）を
''' 表示し（F5）、数量を入力して登録する（F9、数量 0 は削除）。
''' </summary>
Public Class FRM_F02_001

    ''' <summary>表示中の開始在庫（ReadZaikoData の結果）</summary>
    Private m_dsZaiko As DataSet
    ''' <summary>入力チェック用: 在庫管理する商品、倉庫</summary>
    Private m_dsHin As DataSet
    ''' <summary>
    ''' Loaded once in the constructor and searched by CdAri on each F5.
    ''' </summary>
    Private m_dsSouko As DataSet

    Public Sub New()
        InitializeComponent()

        Dim wstrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.BringToFront()
            dgvZaiko.BringToFront()
            m_Joken.Initialize()

            '入力チェック用のリストを読み込む
            m_dsHin = New DataSet
            ' If either list fails to load, the message is shown and the form is marked Abort.
            If Read_M52_HIN(m_dsHin, wstrMsg) <> 0 Then Exit Try
            m_dsSouko = New DataSet
            If Read_M50_SOUKO(m_dsSouko, wstrMsg) <> 0 Then Exit Try

            ' F9 stays off until SubF5Syori has shown data.
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        Catch ex As Exception
            wstrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_F02_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wstrMsg As String = ""
        If 0 > FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, wstrMsg) Then
            MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub FRM_F02_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
    End Sub

    ''' <summary>コードがリストの表にあるか（空のコードは条件なしで可）</summary>
    Private Shared Function CdAri(ByVal PI_ds As DataSet, ByVal PI_Col As String, ByVal PI_Cd As String) As Boolean
        ' An empty code means no condition, so it passes. Otherwise each row's column is trimmed
        ' and compared exactly with the code, and the first match returns True.
        If PI_Cd = "" Then Return True
        For Each wdr As DataRow In PI_ds.Tables(0).Rows
            If CStr(wdr(PI_Col)).Trim = PI_Cd Then Return True
        Next
        Return False
    End Function

    ''' <summary>F5 表示: 条件を m_Joken に入れて開始在庫を読み込み、一覧に表示する。</summary>
    Protected Overrides Sub SubF5Syori()
        Dim wstrMsg As String = ""
        Dim wstrSoukoCd As String = txtSoukoCd.Text.Trim
        Dim wstrHinCd As String = txtHinCd.Text.Trim

        ' Both codes are checked before m_Joken changes, so a rejected code keeps the previous
        ' conditions.
        If Not CdAri(m_dsSouko, "SOUKO_CD", wstrSoukoCd) Then
            MessageBox.Show("入力された倉庫コードは存在しません。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSoukoCd.Focus()
            Exit Sub
        End If
        If Not CdAri(m_dsHin, "HIN_CD", wstrHinCd) Then
            MessageBox.Show("入力された商品コードは在庫管理する商品にありません。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtHinCd.Focus()
            Exit Sub
        End If

        m_Joken.SoukoCd = wstrSoukoCd
        m_Joken.HinCd = wstrHinCd
        m_Joken.OnlyDataAri = chkOnlyDataAri.Checked

        ' The grid is unbound and F9 disabled before the read, so a failed or empty read leaves
        ' nothing on screen that F9 could write.
        dgvZaiko.DataSource = Nothing
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        m_dsZaiko = New DataSet
        Select Case ReadZaikoData(m_dsZaiko, wstrMsg)
            Case 0
            ' A result of 15 is treated as no data and gets an information message instead of the
            ' error text.
            Case 15
                MessageBox.Show("該当するデータがありません。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Case Else
                MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
        End Select

        ' The last table in the DataSet is the one bound here and later written by SubF9Syori.
        Dim wdt As DataTable = m_dsZaiko.Tables(m_dsZaiko.Tables.Count - 1)
        dgvZaiko.DataSource = wdt
        For Each wcol As DataGridViewColumn In dgvZaiko.Columns
            ' Only the SUR column can be edited; every other bound column is read-only.
            wcol.ReadOnly = (wcol.DataPropertyName <> "SUR")
        Next
        dgvZaiko.Columns("ZEIOFF").Visible = False
        dgvZaiko.Columns("SOUKO_CD").HeaderText = "倉庫"
        dgvZaiko.Columns("SOUKO_NM").HeaderText = "倉庫名"
        dgvZaiko.Columns("HIN_CD").HeaderText = "商品コード"
        dgvZaiko.Columns("HIN_NM").HeaderText = "商品名"
        dgvZaiko.Columns("HIN_BNR_NM").HeaderText = "商品分類"
        dgvZaiko.Columns("SUR").HeaderText = "開始在庫数"
        ' Shows digit grouping with up to two decimals, for example 1234.5 as 1,234.5 and 10 as
        ' 10.
        dgvZaiko.Columns("SUR").DefaultCellStyle.Format = "#,##0.##"
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
        '先頭行の数量から入力する
        dgvZaiko.Focus()
        dgvZaiko.CurrentCell = dgvZaiko.Rows(0).Cells("SUR")
        FK01.FK01_WriteOpeLog("表示", "倉庫コード: " & wstrSoukoCd & ", 商品コード: " & wstrHinCd)
    End Sub

    ''' <summary>F9 登録: 数量を変えた行の開始在庫を書き込む（数量 0 は削除）。</summary>
    Protected Overrides Sub SubF9Syori()
        Dim wstrMsg As String = ""
        If m_dsZaiko Is Nothing OrElse dgvZaiko.DataSource Is Nothing Then Exit Sub
        ' EndEdit commits the cell being typed in, and EndCurrentEdit pushes it into the DataRow.
        ' Without both, the last edit would be missing from GetChanges.
        If Not dgvZaiko.EndEdit() Then Exit Sub
        Me.BindingContext(dgvZaiko.DataSource).EndCurrentEdit()

        Dim wdt As DataTable = m_dsZaiko.Tables(m_dsZaiko.Tables.Count - 1)
        ' Only rows in the Modified state are sent. GetChanges returns Nothing when no row
        ' changed, which the next check turns into a message.
        Dim wdtNew As DataTable = wdt.GetChanges(DataRowState.Modified)
        If wdtNew Is Nothing Then
            MessageBox.Show("変更されたデータがありません。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The default button is No, so pressing Enter alone does not register.
        If MessageBox.Show("登録してよろしいですか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
        Try
            ' On a failed write, the rows keep their Modified state, so the same edits can be sent
            ' again.
            If Write_R31_SOUKO_HIN(wdtNew, wstrMsg) <> 0 Then
                MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' AcceptChanges marks the rows as unchanged, so the next F9 sends only later edits.
            wdt.AcceptChanges()
            FK01.FK01_WriteOpeLog("更新", "倉庫コード: " & m_Joken.SoukoCd & ", 件数: " & wdtNew.Rows.Count)
            MessageBox.Show("登録しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' This also runs after the early Exit Sub on a failed write, so F9 is returned to
            ' CanUse on every path.
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
        End Try
    End Sub

    ''' <summary>数量に数値でないものが入力されたとき</summary>
    Private Sub dgvZaiko_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgvZaiko.DataError
        MessageBox.Show("数量は数値で入力して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ' Cancelling keeps the non-numeric text from being pushed into the bound row.
        e.Cancel = True
    End Sub

End Class
