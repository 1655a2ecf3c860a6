''' <summary>
''' F21 弥生会計連携設定：条件を指定して弥生仕訳データ（売上・入金・仕入・支払のワーク）を作成し、
''' 売上の仕訳を一覧に、各ワークの件数を出す。
''' </summary>
Public Class FRM_F21_001
    Inherits Form

    ''' <summary>
    ''' The selected index is cast straight to genmOutKbn in btnF5_Click, so the order of this
    ''' combo's items must match that enum's values.
    ''' </summary>
    Friend cboOutKbn As New ComboBox With {.Name = "cboOutKbn"}
    Friend cboSyutuKjn As New ComboBox With {.Name = "cboSyutuKjn"}
    Friend txtDenYmdFr As New Ctl_GcColorDate With {.Name = "txtDenYmdFr"}
    Friend txtDenYmdTo As New Ctl_GcColorDate With {.Name = "txtDenYmdTo"}
    ''' <summary>
    ''' btnF5_Click adds 1 to this index before casting to genmTenkiKbn, so the first item, 伝票単位,
    ''' maps to value 1. The one choice is copied to the sales, receipt, purchase and payment
    ''' posting kinds.
    ''' </summary>
    Friend cboTenkiKbn As New ComboBox With {.Name = "cboTenkiKbn"}
    Friend cboTekiyou As New ComboBox With {.Name = "cboTekiyou"}
    Friend WithEvents btnF5 As New Button With {.Name = "btnF5", .Text = "実行(F5)"}
    Friend WithEvents btnF12 As New Button With {.Name = "btnF12", .Text = "終了(F12)"}
    Friend dgvSiwake As New DataGridView With {.Name = "dgvSiwake"}
    Friend lblMsg As New Label With {.Name = "lblMsg"}

    Public Sub New()
        Me.Name = "FRM_F21_001"
        Me.Text = C_MSGBOX_TITLE
        Me.ClientSize = New Size(1000, 600)
        ' KeyPreview lets the form's KeyDown handler see F5 and F12 even when an input control has
        ' focus.
        Me.KeyPreview = True
        ' AddRow takes y ByRef and moves it down 32 per row. After the five rows, y is 12 + 5 × 32
        ' = 172, which places the message label and the grid below them.
        Dim y As Integer = 12
        AddRow("出力区分", cboOutKbn, y, "未転送", "転送済み（再出力）")
        AddRow("出力基準", cboSyutuKjn, y, "伝票日付", "締日")
        AddRow("伝票日付／締日", txtDenYmdFr, y)
        ' The end date shares the start date's row without advancing y, so this line must come
        ' after AddRow has positioned txtDenYmdFr.
        txtDenYmdTo.SetBounds(txtDenYmdFr.Right + 20, txtDenYmdFr.Top, 120, 24)
        Me.Controls.Add(txtDenYmdTo)
        AddRow("転記方法", cboTenkiKbn, y, "伝票単位", "日単位", "得意先単位", "合計")
        AddRow("摘要", cboTekiyou, y, "摘要名", "データNo")
        btnF5.SetBounds(460, 12, 120, 30)
        btnF12.SetBounds(460, 48, 120, 30)
        lblMsg.SetBounds(12, y, 960, 24)
        ' With y at 172, the grid starts at 200 and is 600 − 172 − 40 = 388 high. The anchors then
        ' resize it with the form.
        dgvSiwake.SetBounds(12, y + 28, 976, Me.ClientSize.Height - y - 40)
        dgvSiwake.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvSiwake.ReadOnly = True
        dgvSiwake.AllowUserToAddRows = False
        For Each col As String In New String() {"識別", "伝票日付", "伝票No", "データNo", "借方科目", "借方補助", "借方部門", "借方税区分", "借方金額", "借方税額",
                                                "貸方科目", "貸方補助", "貸方部門", "貸方税区分", "貸方金額", "貸方税額", "摘要"}
            dgvSiwake.Columns.Add(col, col)
        Next
        For Each col As String In New String() {"借方金額", "借方税額", "貸方金額", "貸方税額"}
            ' The "#,0" format shows a numeric 1100 as 1,100.
            dgvSiwake.Columns(col).DefaultCellStyle.Format = "#,0"
        Next
        Me.Controls.AddRange(New Control() {btnF5, btnF12, lblMsg, dgvSiwake})
    End Sub

    ''' <summary>
    ''' PI_Items is used only when the control is a ComboBox; other controls get just the caption
    ''' and position.
    ''' </summary>
    Private Sub AddRow(ByVal PI_Caption As String, ByVal PI_Ctl As Control, ByRef P_Y As Integer, ByVal ParamArray PI_Items() As String)
        Dim lbl As New Label With {.Text = PI_Caption}
        lbl.SetBounds(12, P_Y + 4, 130, 20)
        PI_Ctl.SetBounds(150, P_Y, 120, 24)
        If TypeOf PI_Ctl Is ComboBox Then
            Dim cbo As ComboBox = DirectCast(PI_Ctl, ComboBox)
            cbo.DropDownStyle = ComboBoxStyle.DropDownList
            cbo.Items.AddRange(PI_Items)
            ' Selecting the first item means btnF5_Click reads an index from the items rather than
            ' −1 when the user changes nothing.
            cbo.SelectedIndex = 0
            ' This width overrides the 120 set by SetBounds above, so combo boxes are 200 wide
            ' while the date box stays 120.
            cbo.Width = 200
        End If
        Me.Controls.Add(lbl)
        Me.Controls.Add(PI_Ctl)
        P_Y += 32
    End Sub

    Private Sub FRM_F21_001_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '画面表示の登録
        Dim strMsg As String = ""
        FK01_UpdateActivePG(C_PG_ID, Me.Handle, strMsg)
    End Sub

    Private Sub FRM_F21_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            btnF5.PerformClick()
        ElseIf e.KeyCode = Keys.F12 Then
            btnF12.PerformClick()
        End If
    End Sub

    Private Sub btnF12_Click(sender As Object, e As EventArgs) Handles btnF12.Click
        Me.Close()
    End Sub

    ''' <summary>条件を設定して仕訳を作成し、一覧と件数を出す</summary>
    Private Sub btnF5_Click(sender As Object, e As EventArgs) Handles btnF5.Click
        Dim strErrMsg As String = ""
        Dim nRet As Integer
        g_nOutKbn = CType(cboOutKbn.SelectedIndex, genmOutKbn)
        g_nSyutuKjn = CType(cboSyutuKjn.SelectedIndex, genmSyutuKjn)
        g_sDenYmdFr = txtDenYmdFr.Text
        g_sDenYmdTo = txtDenYmdTo.Text
        g_nUriTenkiKbn = CType(cboTenkiKbn.SelectedIndex + 1, genmTenkiKbn)
        g_nNykTenkiKbn = g_nUriTenkiKbn
        g_nSirTenkiKbn = g_nUriTenkiKbn
        g_nShaTenkiKbn = g_nUriTenkiKbn
        g_nUriTekiyou = CType(cboTekiyou.SelectedIndex, genmTekiyou)
        dgvSiwake.Rows.Clear()
        lblMsg.Text = ""
        ' The form stays disabled while MakeSiwake runs. The Finally block closes the progress
        ' window and re-enables the form even if MakeSiwake throws.
        Me.Enabled = False
        Dim frmSyori As New FRM_COM09_001(Me, True, "弥生仕訳ワーク作成中", "金額設定中", "弥生仕訳ワーク読込中")
        Try
            nRet = MakeSiwake(frmSyori, strErrMsg)
        Finally
            frmSyori.Close()
            Me.Enabled = True
            Me.Activate()
        End Try
        ' The result is logged before it is checked, so failed runs are logged too.
        FK01_WriteOpeLog("実行", "結果=" & nRet)
        ' A result of 15 is treated as "no sales data", not an error, and the work-table counts
        ' are still shown.
        If nRet <> 0 AndAlso nRet <> 15 Then
            MessageBox.Show(Me, strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The grid is filled only from g_UriSiwake, the sales entries; the other three kinds
        ' appear only as counts.
        For Each r As gtypSiwakeRec In g_UriSiwake
            dgvSiwake.Rows.Add(r.SIKIBETU_FL, r.DENPYO_YMD, r.DENPYO_NO, r.DATA_NO, r.KARI_KMK, r.KARI_HJO, r.KARI_BMN, r.KARI_ZEIKBN, r.KARI_GAK, r.KARI_ZEI,
                               r.KASI_KMK, r.KASI_HJO, r.KASI_BMN, r.KASI_ZEIKBN, r.KASI_GAK, r.KASI_ZEI, r.TEKIYOU)
        Next
        Dim counts As New List(Of String)
        For Each kv As String() In New String()() {New String() {"売上", "WF21_SIWAKE_URI"}, New String() {"入金", "WF21_SIWAKE_NYK"}, New String() {"仕入", "WF21_SIWAKE_SIR"}, New String() {"支払", "WF21_SIWAKE_SHA"}}
            Dim ds As New DataSet
            ' Each count is read back from its work table with no condition, so it counts every
            ' row the table holds.
            gcnnMain.ExecuteAdapter("SELECT COUNT(*) AS CNT FROM " & kv(1), ds, "")
            counts.Add(kv(0) & " " & CInt(ds.Tables(0).Rows(0)("CNT")) & " 件")
        Next
        ' For example, 3 sales entries give "3 件の売上仕訳を作成しました。" followed by the four table counts.
        lblMsg.Text = If(nRet = 15, "売上の出力対象のデータがありません。", g_UriSiwake.Length & " 件の売上仕訳を作成しました。") & "（ワーク：" & String.Join("、", counts) & "）"
    End Sub

End Class
