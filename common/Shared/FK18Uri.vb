Option Explicit On

''' <summary>
''' 売上単価参照：得意先にその商品を売った過去の単価（売上明細）を新しい順に一覧し、選んだ単価を返す。
''' </summary>
Public Module FK18Uri

    ''' <summary>
    ''' 単価参照画面を表示する
    ''' </summary>
    ''' <param name="PI_OwnerForm">呼出元</param>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PI_HinSyuCd">品種コード（表示のみ）</param>
    ''' <param name="PI_HinSyuRm">品種名（表示のみ）</param>
    ''' <param name="PI_HinSyuBnr">品種分類（表示のみ）</param>
    ''' <param name="PO_UriTnk">選んだ単価</param>
    ''' <returns>0:選択　100:選択なし・対象なし　-255:エラー</returns>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByVal PI_TokskCd As String,
                               ByVal PI_HinCd As String,
                               ByVal PI_HinSyuCd As String,
                               ByVal PI_HinSyuRm As String,
                               ByVal PI_HinSyuBnr As FKDef.genmHinSyuBnr,
                               ByRef PO_UriTnk As Decimal) As Integer
        ' Disposed by the Finally on every path, including the early returns.
        Dim ds As New DataSet
        Try
            ' Newest first: rows are sorted by slip date descending, then by DATA_NO descending,
            ' so of two slips on the same day the one with the higher data number comes first.
            ' Only the first 50 rows are kept.
            Dim strSql As String =
                "SELECT TOP 50 D11.DEN_YMD, D11.DEN_NO, D12.HIN_NM1, D12.SUR, D12.TANKA " &
                "FROM D12_URI_BD D12 INNER JOIN D11_URI_HD D11 ON D11.KAISYA_CD = D12.KAISYA_CD AND D11.DATA_NO = D12.DATA_NO " &
                "WHERE D12.KAISYA_CD = @p0 AND D11.TOKSK_CD = @p1 AND D12.HIN_CD = @p2 " &
                "ORDER BY D11.DEN_YMD DESC, D11.DATA_NO DESC"
            ' @p0 is the company, @p1 the trimmed customer code and @p2 the trimmed product code;
            ' Inv means there are no past sales and returns 100.
            Select Case FK01.gcnnMain.ExecuteAdapter(strSql, ds, "", FK01.gstrKaiCd, PI_TokskCd.Trim, PI_HinCd.Trim)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    MessageBox.Show("この得意先・商品の売上単価はありません。", "売上単価参照", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return 100
                Case Else
                    MessageBox.Show("売上単価の読み込みに失敗しました。", "売上単価参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return -255
            End Select

            ' Using disposes the form and its controls when the block is left, also through the
            ' Return 100 inside it.
            Using frm As New Form, grd As New DataGridView, btnOk As New Button, btnCancel As New Button
                ' The title joins the trimmed product code and 品種名, so the dialog shows which
                ' product the history belongs to.
                frm.Text = "売上単価参照　" & PI_HinCd.Trim & " " & PI_HinSyuRm.Trim
                frm.ClientSize = New Size(560, 330)
                frm.StartPosition = FormStartPosition.CenterParent
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.MinimizeBox = False : frm.MaximizeBox = False
                grd.Name = "grdTnk"
                grd.ReadOnly = True : grd.AllowUserToAddRows = False : grd.MultiSelect = False
                grd.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                grd.Location = New Point(8, 8) : grd.Size = New Size(544, 276)
                grd.DataSource = ds.Tables(0)
                btnOk.Text = "選択" : btnOk.Name = "btnOk" : btnOk.DialogResult = DialogResult.OK
                btnOk.Location = New Point(366, 292) : btnOk.Size = New Size(90, 28)
                btnCancel.Text = "閉じる" : btnCancel.Name = "btnCancel" : btnCancel.DialogResult = DialogResult.Cancel
                btnCancel.Location = New Point(462, 292) : btnCancel.Size = New Size(90, 28)
                ' A double click on a data row closes the dialog as OK, like the 選択 button;
                ' RowIndex -1 is the header row.
                AddHandler grd.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then frm.DialogResult = DialogResult.OK
                frm.Controls.AddRange(New Control() {grd, btnOk, btnCancel})
                frm.AcceptButton = btnOk : frm.CancelButton = btnCancel
                ' On cancel, or with no current row, PO_UriTnk is left unchanged and 100 is
                ' returned.
                If frm.ShowDialog(PI_OwnerForm) <> DialogResult.OK OrElse grd.CurrentRow Is Nothing Then
                    Return 100
                End If
                ' Only TANKA is passed back; a NULL there makes CDec throw, which the Catch turns
                ' into a message and -255.
                PO_UriTnk = CDec(ds.Tables(0).Rows(grd.CurrentRow.Index)("TANKA"))
            End Using
            ' Reached only after a row was chosen and its unit price stored.
            Return 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "売上単価参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

End Module
