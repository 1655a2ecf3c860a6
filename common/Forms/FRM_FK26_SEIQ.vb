''' <summary>
''' 請求明細: the lines behind one row of the billing customers' list (gdtFK26_Seqsk), shown by the
''' invoice programs (DL18 F6 / double-click). The heading shows the customer and the totals of the
''' row; the grid lists the sales lines (D11/D12, posted) and the receipt lines (D71/D72) of that
''' billing customer in the closing date gusrFK26_Joken.SimeYmd, in date order. 閉じる / Esc closes.
''' </summary>
Public Class FRM_FK26_SEIQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The row must hold SEQSK_CD, both name columns and the five amount columns read below;
    ''' SEQSK_CD also filters the query.
    ''' </summary>
    Private ReadOnly m_dr As DataRow
    Friend WithEvents lblHead As New Label With {.Name = "lblHead", .Dock = DockStyle.Top, .Height = 48}
    Friend WithEvents grdMeisai As New DataGridView With {.Name = "grdMeisai", .Dock = DockStyle.Fill, .ReadOnly = True,
        .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend WithEvents btnClose As New Button With {.Name = "btnClose", .Text = "閉じる", .Dock = DockStyle.Bottom, .Height = 30}

    Public Sub New(ByVal PI_dr As DataRow)
        MyBase.New()
        m_dr = PI_dr
        Me.Name = "FRM_FK26_SEIQ"
        Me.Text = "請求明細"
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        Me.CancelButton = btnClose
        ' Docking is laid out from the last-added control back, so btnClose takes the bottom,
        ' lblHead the top, and the Fill grid, added first, gets what is left.
        Controls.AddRange(New Control() {grdMeisai, lblHead, btnClose})
        lblHead.Text = CStr(m_dr("SEQSK_CD")) & "  " & CStr(m_dr("SEQSK_NM1")) & " " & CStr(m_dr("SEQSK_NM2")) & vbCrLf &
            "締切日 " & Com06.ToYMDFormat(gusrFK26_Joken.SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) &
            "  前回請求額 " & Com06.ToCurrency(CStr(m_dr("ZENZAN"))) & "  入金額 " & Com06.ToCurrency(CStr(m_dr("NYU_KIN"))) &
            "  繰越額 " & Com06.ToCurrency(CStr(m_dr("KURIKOSI"))) & "  売上額(税込) " & Com06.ToCurrency(CStr(m_dr("URI_KIN"))) &
            "  今回請求額 " & Com06.ToCurrency(CStr(m_dr("KONZAN")))

        ' The receipt SELECT pads the columns it has no value for with empty strings and zeros so
        ' that UNION ALL lines up; every column name comes from the sales aliases. ORDER BY 1, 2,
        ' 3 sorts by date, then 区分, then slip number. Only sales lines with KEIJO_FL = 1 are
        ' included.
        Dim strSQL As String =
            "SELECT H.DEN_YMD AS 日付, N'売上' AS 区分, H.DEN_NO AS 伝票No, H.TOKSK_NM1 AS 得意先, B.HIN_CD AS 商品コード, B.HIN_NM1 AS 品名, " &
            "B.SUR AS 数量, B.TANKA AS 単価, B.ZEIOFF AS 金額, B.IKKATUZEI AS 消費税 " &
            "FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO " &
            "WHERE H.KAISYA_CD = @p0 AND H.SEQSK_CD = @p1 AND H.SIME_YMD = @p2 AND H.KEIJO_FL = 1 " &
            "UNION ALL " &
            "SELECT H.DEN_YMD, N'入金', H.DEN_NO, '', '', B.BIKOU, 0, 0, B.KIN, 0 " &
            "FROM D71_NYUKN_HD H INNER JOIN D72_NYUKN_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO " &
            "WHERE H.KAISYA_CD = @p0 AND H.SEQSK_CD = @p1 AND H.SIME_YMD = @p2 " &
            "ORDER BY 1, 2, 3"
        Dim ds As New DataSet
        ' @p0, @p1 and @p2 take the company, the billing customer and the converted closing date,
        ' in that order. Any result other than Ok or Inv shows a message and leaves the grid
        ' empty, but the form still opens.
        Select Case gcnnMain.ExecuteAdapter(strSQL, ds, "Meisai", gstrKaiCd, CStr(m_dr("SEQSK_CD")), Com06.Com06_DDto99(gusrFK26_Joken.SimeYmd))
            Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                grdMeisai.DataSource = ds.Tables("Meisai")
            Case Else
                MessageBox.Show("請求明細の読み込みに失敗しました", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    ''' <summary>数量・単価・金額・消費税の列だけを桁区切りで表示する（伝票No はそのまま）</summary>
    Private Sub grdMeisai_ColumnAdded(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles grdMeisai.ColumnAdded
        ' Runs as binding creates each column, whose name is the SQL alias. For example, 1234.5
        ' shows as "1,234.5" and 1000 as "1,000".
        If Array.IndexOf(New String() {"数量", "単価", "金額", "消費税"}, e.Column.Name) >= 0 Then e.Column.DefaultCellStyle.Format = "#,##0.##"
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
