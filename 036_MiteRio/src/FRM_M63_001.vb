''' <summary>
''' 請求先残高登録: the main screen of M63 (not in the first commit, written in its plainest form): it
''' lists the billing customers' opening balances (CLS_M32_Toksk.GetSeqskZan) and opens the import
''' dialog FRM_M63_003 with F8 インポート, then reads the list again. F12 closes it.
''' </summary>
Public Class FRM_M63_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Read-only grid that ShowZan clears and refills on every read, so edits are never made here.
    ''' </summary>
    Private ReadOnly grdZan As New DataGridView

    Public Sub New()
        MyBase.New()
        Me.Name = "FRM_M63_001"
        lblFrmTitle.Text = C_MSGBOX_TITLE
        btnF8.Text = "インポート"
        btnF12.Text = "終了"
        grdZan.Name = "grdZan"
        grdZan.Dock = DockStyle.Fill
        grdZan.ReadOnly = True
        grdZan.AllowUserToAddRows = False
        grdZan.RowHeadersVisible = False
        grdZan.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        For Each col As String() In {New String() {"CD", "請求先コード"}, New String() {"RM", "請求先略称"}, New String() {"URZN_YMD", "売掛残高日"},
                                     New String() {"URZN_KIN", "売掛残高"}, New String() {"SEZN_YMD", "請求残高日"}, New String() {"SEZN_KIN", "請求残高"}}
            grdZan.Columns.Add(col(0), col(1))
            grdZan.Columns(col(0)).Width = 120
        Next
        grdZan.Columns("URZN_KIN").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdZan.Columns("SEZN_KIN").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        pnl1.Controls.Add(grdZan)
        ' Every function key except F8 and F12 is disabled and blanked.
        For Each idx As SyoriBtnIdxCom In {SyoriBtnIdxCom.F5, SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
            GetSyoriBtn(idx).Text = ""
        Next
        ' m_clsToksk is the module-level field shared with the import side, where FncKousinZan
        ' reads m_zanTrkSiji from it; it must exist before Load calls ShowZan.
        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
    End Sub

    Private Sub FRM_M63_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
        ShowZan()
    End Sub

    ''' <summary>請求先残高の一覧を読む</summary>
    Private Sub ShowZan()
        Dim strMsg As String = ""
        ' Rows are cleared before the read, so a failed read leaves an empty grid and no stale
        ' rows.
        grdZan.Rows.Clear()
        If m_clsToksk.GetSeqskZan("", "", CLS_M32_Toksk.enmTokskType.Seqsk, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        For Each zan As CLS_M32_Toksk.gtypSeqskZan In m_clsToksk.m_SeqskZan
            ' Amounts are added as text in "#,##0" form, for example 1234567 shows as "1,234,567".
            grdZan.Rows.Add(zan.CD, zan.RM, Com06_99toDD(zan.ST_URZN_YMD), zan.ST_URZN_KIN.ToString("#,##0"), Com06_99toDD(zan.ST_SEZN_YMD), zan.ST_SEZN_KIN.ToString("#,##0"))
        Next
    End Sub

    ''' <summary>インポート</summary>
    Protected Overrides Sub SubF8Syori()
        Using dlg As New FRM_M63_003
            dlg.ShowDialog(Me)
        End Using
        ' Runs after the modal dialog closes, whether or not anything was imported.
        ShowZan()
    End Sub

End Class
