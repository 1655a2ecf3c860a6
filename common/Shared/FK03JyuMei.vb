Option Explicit On

''' <summary>
''' 受注明細参照：受注明細を一覧し、選んだ明細の受注データNo・明細SEQを返す（売上入力の受注行No の F4）。
''' </summary>
Public Module FK03JyuMei

    ''' <summary>一覧から除く明細の状態（ビットの組合せ）</summary>
    <Flags()>
    Public Enum genmFK03JyuMei_SyukkaFlBit As Integer
        ''' <summary>出荷済（SYUKKA_FL＝全出荷）の明細を除く</summary>
        JDATA_FL_SHUKKA_ZUMI = 1
        ''' <summary>売上明細に計上済の明細を除く</summary>
        JDATA_FL_SHUKKA_NG = 2
    End Enum

    ''' <summary>選んだ受注明細</summary>
    Public Structure gtypFK03JyuMei
        ''' <summary>
        ''' JDATA_NO and JMEI_SEQ identify the chosen line in D07_JYU_BD; the other fields are
        ''' copied from the same query row so the caller can show the line without reading it again.
        ''' </summary>
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim JMEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim SUR As Decimal
    End Structure

    ''' <summary>
    ''' Set only while ShowSansyo has its dialog open, so that EndSansyo can close it from outside;
    ''' the inner Finally of ShowSansyo clears it whether the dialog ended by choice, by cancel or
    ''' by an exception.
    ''' </summary>
    Private m_SansyoForm As Form

    ''' <summary>
    ''' 受注明細参照画面を表示する
    ''' </summary>
    ''' <param name="PI_OwnerForm">呼出元</param>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PI_TokskOnly">True:この得意先の受注だけを一覧する</param>
    ''' <param name="PI_JogaiBit">一覧から除く明細の状態</param>
    ''' <param name="PO_Ret">選んだ明細</param>
    ''' <param name="PI_CanUseDenpyoHyouji">受注伝票表示を使えるか（この画面では使わない）</param>
    ''' <returns>0:選択　100:選択なし・対象なし　-255:エラー</returns>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByVal PI_TokskCd As String,
                               ByVal PI_TokskOnly As Boolean,
                               ByVal PI_JogaiBit As genmFK03JyuMei_SyukkaFlBit,
                               ByRef PO_Ret As gtypFK03JyuMei,
                               Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False) As Integer
        ' The outer Finally disposes this DataSet on every path, including the early returns after
        ' the query.
        Dim ds As New DataSet
        Try
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("SELECT D06.JYU_NO, D07.LINE_NO, D06.DEN_YMD, D06.TOKSK_CD, D07.HIN_CD, D07.HIN_NM1, D07.SUR, D07.TANKA, D07.KIN, D07.JDATA_NO, D07.JMEI_SEQ")
            sb.AppendLine("FROM D07_JYU_BD D07 INNER JOIN D06_JYU_HD D06 ON D06.KAISYA_CD = D07.KAISYA_CD AND D06.JDATA_NO = D07.JDATA_NO")
            sb.AppendLine("WHERE D07.KAISYA_CD = @p0")
            If PI_TokskOnly Then sb.AppendLine(" AND D06.TOKSK_CD = @p1")
            ' The bits are tested separately: PI_JogaiBit = 3 adds both the SYUKKA_FL condition
            ' and the NOT EXISTS condition, while 0 adds neither and lists every line of the
            ' company.
            If (PI_JogaiBit And genmFK03JyuMei_SyukkaFlBit.JDATA_FL_SHUKKA_ZUMI) <> 0 Then
                sb.AppendLine(" AND D07.SYUKKA_FL <> @p2")
            End If
            If (PI_JogaiBit And genmFK03JyuMei_SyukkaFlBit.JDATA_FL_SHUKKA_NG) <> 0 Then
                ' A receipt line is dropped when any sales detail row of the same company carries
                ' its JDATA_NO and JMEI_SEQ.
                sb.AppendLine(" AND NOT EXISTS (SELECT 1 FROM D12_URI_BD D12 WHERE D12.KAISYA_CD = D07.KAISYA_CD AND D12.JDATA_NO = D07.JDATA_NO AND D12.JMEI_SEQ = D07.JMEI_SEQ)")
            End If
            sb.AppendLine("ORDER BY D06.JYU_NO, D07.LINE_NO")

            ' Inv is taken as an empty result: the user is told and 100 is returned. Any other
            ' code that is not Ok shows a message and returns -255.
            Select Case FK01.gcnnMain.ExecuteAdapter(sb.ToString, ds, "", FK01.gstrKaiCd, PI_TokskCd.Trim, CInt(FKDef.genmSyukkaFl.All))
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    MessageBox.Show("該当する受注明細はありません。", "受注明細参照", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return 100
                Case Else
                    MessageBox.Show("受注明細の読み込みに失敗しました。", "受注明細参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return -255
            End Select

            Dim frm As New Form, grd As New DataGridView, btnOk As New Button, btnCancel As New Button
            ' Published before ShowDialog so that EndSansyo can reach the dialog while it is
            ' modal.
            m_SansyoForm = frm
            Try
                frm.Text = "受注明細参照"
                frm.ClientSize = New Size(720, 360)
                frm.StartPosition = FormStartPosition.CenterParent
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.MinimizeBox = False : frm.MaximizeBox = False
                grd.Name = "grdJyuMei"
                grd.ReadOnly = True : grd.AllowUserToAddRows = False : grd.MultiSelect = False
                grd.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                grd.Location = New Point(8, 8) : grd.Size = New Size(704, 306)
                grd.DataSource = ds.Tables(0)
                btnOk.Text = "選択" : btnOk.Name = "btnOk" : btnOk.DialogResult = DialogResult.OK
                btnOk.Location = New Point(526, 322) : btnOk.Size = New Size(90, 28)
                btnCancel.Text = "閉じる" : btnCancel.Name = "btnCancel" : btnCancel.DialogResult = DialogResult.Cancel
                btnCancel.Location = New Point(622, 322) : btnCancel.Size = New Size(90, 28)
                ' RowIndex is -1 on the header row, so only a double click on a data row closes
                ' the dialog as OK, the same as the 選択 button.
                AddHandler grd.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then frm.DialogResult = DialogResult.OK
                frm.Controls.AddRange(New Control() {grd, btnOk, btnCancel})
                frm.AcceptButton = btnOk : frm.CancelButton = btnCancel
                ' Cancel, closing the window or having no current row all return 100 and leave
                ' PO_Ret as the caller passed it.
                If frm.ShowDialog(PI_OwnerForm) <> DialogResult.OK OrElse grd.CurrentRow Is Nothing Then
                    Return 100
                End If
                ' The grid's current row index is used directly as the index into the bound table.
                Dim dr As DataRow = ds.Tables(0).Rows(grd.CurrentRow.Index)
                ' A NULL in any of these columns makes the conversion throw; the outer Catch then
                ' shows the message and returns -255.
                PO_Ret.JDATA_NO = CInt(dr("JDATA_NO"))
                PO_Ret.JMEI_SEQ = CInt(dr("JMEI_SEQ"))
                PO_Ret.JYU_NO = CStr(dr("JYU_NO"))
                PO_Ret.LINE_NO = CInt(dr("LINE_NO"))
                PO_Ret.HIN_CD = CStr(dr("HIN_CD"))
                PO_Ret.HIN_NM1 = CStr(dr("HIN_NM1"))
                PO_Ret.SUR = CDec(dr("SUR"))
                Return 0
            Finally
                m_SansyoForm = Nothing
                frm.Dispose()
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "受注明細参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

    ''' <summary>参照画面が開いていれば閉じる</summary>
    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                ' Closing a form shown with ShowDialog ends that call with DialogResult.Cancel, so
                ' ShowSansyo then returns 100.
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

End Module
