Partial Public Class CustomerMasterForm
    Inherits BaseForm

#Region "内部変数"

#End Region

#Region "自分自身の制御系イベント"

    ''' <summary>
    ''' Column 26 holds the closing type. Zero means monthly closing and uses the monthly collection
    ''' code in column 31; any other value means per-invoice billing and uses column 28.
    ''' </summary>
    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String
        Dim s As String
        With spdMaster.ActiveSheet
            If CInt(.Cells(PI_Row, 26).Value) = 0 Then
                '月締
                s = "月締 "
                ' The {0, 2} format right-aligns the closing day to two characters, so "5" becomes
                ' " 5" and the summaries line up with two-digit days.
                s = s & (String.Format("{0, 2}", .Cells(PI_Row, 30).Text)) & "日締め 回収方法:" & .Cells(PI_Row, 31).Text

            Else
                '都度請求
                s = "都度請求 回収方法:" & .Cells(PI_Row, 28).Text

            End If
        End With
        Return s
    End Function

    ''' <summary>
    ''' Columns 26 to 38 of the current row go into the dialog. They are written back only on OK,
    ''' and the caller's change marking is skipped on cancel.
    ''' </summary>
    Private Sub ShowSimeTypeSubGamen()

        Dim frm As New FRM_M32_003
        Dim msg As String = ""

        Try
            With spdMaster.ActiveSheet
                frm.m_SIME_TYPE = .Cells(m_curRow, 26).Value
                frm.m_KAISYU_CD_TUDO = .Cells(m_curRow, 28).Text
                frm.m_KAISYU_NM_TUDO = .Cells(m_curRow, 29).Text
                frm.m_SIME_YMD1 = .Cells(m_curRow, 30).Value
                frm.m_KAISYU_CD1 = .Cells(m_curRow, 31).Text
                frm.m_KAISYU_NM1 = .Cells(m_curRow, 32).Text
                frm.m_CHUKET_MD = .Cells(m_curRow, 33).Text
                frm.m_CHUKET_KAISYU_CD = .Cells(m_curRow, 34).Text
                frm.m_CHUKET_KAISYU_NM = .Cells(m_curRow, 35).Text
                frm.m_HONKET_MD = .Cells(m_curRow, 36).Text
                frm.m_HONKET_KAISYU_CD = .Cells(m_curRow, 37).Text
                frm.m_HONKET_KAISYU_NM = .Cells(m_curRow, 38).Text
            End With

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                With spdMaster.ActiveSheet
                    .Cells(m_curRow, 26).Value = frm.m_SIME_TYPE
                    .Cells(m_curRow, 28).Text = frm.m_KAISYU_CD_TUDO
                    .Cells(m_curRow, 29).Text = frm.m_KAISYU_NM_TUDO
                    .Cells(m_curRow, 30).Text = frm.m_SIME_YMD1
                    .Cells(m_curRow, 31).Text = frm.m_KAISYU_CD1
                    .Cells(m_curRow, 32).Text = frm.m_KAISYU_NM1
                    .Cells(m_curRow, 33).Text = frm.m_CHUKET_MD
                    .Cells(m_curRow, 34).Text = frm.m_CHUKET_KAISYU_CD
                    .Cells(m_curRow, 35).Text = frm.m_CHUKET_KAISYU_NM
                    .Cells(m_curRow, 36).Text = frm.m_HONKET_MD
                    .Cells(m_curRow, 37).Text = frm.m_HONKET_KAISYU_CD
                    .Cells(m_curRow, 38).Text = frm.m_HONKET_KAISYU_NM

                    ' Item 0 of the list combo always shows the current row's closing summary, so
                    ' it is rebuilt from the values just written.
                    cboItiranCombo.Items.RemoveAt(0)
                    cboItiranCombo.Items.Insert(0, New GrapeCity.Win.Editors.ListItem(
                                                               New GrapeCity.Win.Editors.SubItem(CreateSimeTypeString(m_curRow), "", System.Drawing.ContentAlignment.MiddleLeft, False, True)))
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = "0"

                    cboItiranCombo.SelectedIndex = 0
                    ' Column 27 keeps the displayed summary text so it matches the rebuilt item.
                    .Cells(m_curRow, 27).Text = cboItiranCombo.Text

                    ' Setting the change-flag column and colouring the row header marks the row
                    ' for saving.
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = AppCore.gcolorChangeRow

                    SubChangeMode(MyMode.ItiranChanged)

                End With
            Else
                '取消
                CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
            End If


        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The dialog is disposed whether it was confirmed, cancelled or failed. Any error
            ' message is shown only after that.
            frm.Dispose()
            frm = Nothing
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 2).Text & " " & _
                            spdMaster.ActiveSheet.Cells(PI_Row, 3).Text & " " & _
                            spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub
#End Region

#Region "呼び出しイベント"

    ''' <summary>
    ''' The trimmed text goes through txtKeisyoNm and back, so both controls end up with the same
    ''' value.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKeisyoNm.Validated, cboItiranKeisyoNm.Validated
        Dim cl_gcCombo As GrapeCity.Win.Editors.GcComboBox
        cl_gcCombo = CType(sender, GrapeCity.Win.Editors.GcComboBox)
        txtKeisyoNm.Text = Trim(cl_gcCombo.Text)
        cl_gcCombo.Text = txtKeisyoNm.Text
    End Sub

    Private Sub cboKeisyoNm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboKeisyoNm.KeyPress, cboItiranKeisyoNm.KeyPress, cboItiranNyukinGrpKbn.KeyPress
        Dim cl_gcCombo As GrapeCity.Win.Editors.GcComboBox
        cl_gcCombo = CType(sender, GrapeCity.Win.Editors.GcComboBox)
        ' A full-width space opens or closes the list instead of being typed. Setting Handled
        ' keeps it out of the text.
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim cl_cbo As Ctl_GcColorCombo
            cl_cbo = CType(sender, Ctl_GcColorCombo)
            cl_cbo.DroppedDown = Not cl_cbo.DroppedDown
        End If

    End Sub

    Private Sub cboChuketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChuketM.SelectedIndexChanged, cboChuketD.SelectedIndexChanged
        ' Both combos share this handler. The code is cleared only when month and day are both at
        ' index 0.
        If cboChuketM.SelectedIndex = 0 And cboChuketD.SelectedIndex = 0 Then
            txtChuketKaisyuCd.Text = ""
        End If
    End Sub

    Private Sub cboHonketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHonketD.SelectedIndexChanged, cboHonketM.SelectedIndexChanged
        If cboHonketM.SelectedIndex = 0 And cboHonketD.SelectedIndex = 0 Then
            txtHonketKaisyuCd.Text = ""
        End If
    End Sub

    Private Sub chkOya_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOyaFl.CheckedChanged

        Dim msg As String = ""

        Try

            SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
            txtCd_ModifiedChanged(sender, Nothing)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' If an error occurs, the dialog result is set to Abort after the message is
                ' shown.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub btnJokenSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        ' A height of exactly 20 means the panel is collapsed. Expanding adds the same amount that
        ' collapsing takes away. For example, an expanded height of 120 grows both panels by 100.
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            pnlItiranHead.Height += (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height += (m_grpSyosaiHeight - 20)
        Else
            grpJokenSyosai.Height = 20
            pnlItiranHead.Height -= (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height -= (m_grpSyosaiHeight - 20)
        End If

    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
