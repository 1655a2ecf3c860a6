Option Explicit On

''' <summary>
''' 詳細設定（売上分析表）: the conditions that the screen itself does not show, kept in m_Joken:
''' for the ranking list the order (上位から / 下位から / コード順), how many rows are listed before
''' the rest is folded into one (0: all) and whether rows of all zero are left out; for the trend list
''' whether rows of all zero are left out; for both whether the own company (得意先種別 自社) is listed.
''' OK (F5) keeps them and answers OK, キャンセル (Esc) leaves them as they were.
''' </summary>
Public Class FRM_LU41_002
    Inherits Form

    ''' <summary>
    ''' The three radio buttons share the form as their container, so checking one unchecks the
    ''' other two; which one is checked becomes JuniSort in btnOk_Click.
    ''' </summary>
    Friend WithEvents radBest As New RadioButton With {.Name = "radBest", .Text = "上位から", .Location = New Point(120, 16), .AutoSize = True}
    Friend WithEvents radWorst As New RadioButton With {.Name = "radWorst", .Text = "下位から", .Location = New Point(210, 16), .AutoSize = True}
    Friend WithEvents radCd As New RadioButton With {.Name = "radCd", .Text = "コード順", .Location = New Point(300, 16), .AutoSize = True}
    ''' <summary>
    ''' MaxLength 4, together with the digit-only KeyPress filter, keeps typed input within 0 to
    ''' 9999. Text that arrives without a key press, such as a paste, is still checked by the
    ''' TryParse in btnOk_Click.
    ''' </summary>
    Friend WithEvents txtTopKensu As New TextBox With {.Name = "txtTopKensu", .Location = New Point(120, 46), .Width = 60, .MaxLength = 4}
    Friend WithEvents chkJogai0 As New CheckBox With {.Name = "chkJogai0", .Text = "０の行を除外する（順位表）", .Location = New Point(120, 76), .AutoSize = True}
    Friend WithEvents chkJogaiAll0 As New CheckBox With {.Name = "chkJogaiAll0", .Text = "全て０の行を除外する（推移表）", .Location = New Point(120, 104), .AutoSize = True}
    Friend WithEvents chkJisya As New CheckBox With {.Name = "chkJisya", .Text = "自社を出力する", .Location = New Point(120, 132), .AutoSize = True}
    Friend WithEvents btnOk As New Button With {.Name = "btnOk", .Text = "OK(F5)", .Location = New Point(200, 170), .Size = New Size(90, 30)}
    Friend WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "キャンセル", .Location = New Point(300, 170), .Size = New Size(90, 30)}

    Public Sub New()
        Me.Text = "詳細設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.ClientSize = New Size(410, 215)
        Me.Controls.AddRange(New Control() {
            New Label With {.Text = "順位の並び", .Location = New Point(16, 18), .AutoSize = True},
            New Label With {.Text = "上位件数", .Location = New Point(16, 49), .AutoSize = True},
            New Label With {.Text = "件（0 は全て）", .Location = New Point(186, 49), .AutoSize = True},
            radBest, radWorst, radCd, txtTopKensu, chkJogai0, chkJogaiAll0, chkJisya, btnOk, btnCancel})

        ' The form opens showing the current m_Joken, so reopening it shows what the last OK
        ' stored.
        With m_Joken.SubJokenJuni
            radBest.Checked = (.SortCd = JuniSort.Best)
            radWorst.Checked = (.SortCd = JuniSort.Worst)
            ' If SortCd holds a value outside the three named ones, no button starts checked, and
            ' OK then stores Best (see the fallback in btnOk_Click).
            radCd.Checked = (.SortCd = JuniSort.Cd)
            txtTopKensu.Text = CStr(.TopKensu)
            chkJogai0.Checked = .Jogai_0
        End With
        chkJogaiAll0.Checked = m_Joken.SubJokenSuii.Jogai_All0
        ' Only Nasi clears the box; Ari, or any other value, shows it checked.
        chkJisya.Checked = (m_Joken.SubJokenJuni.Jisya <> JisyaSyuturyoku.Nasi)
        ' Focus starts in the count box, which is the field most often changed.
        Me.ActiveControl = txtTopKensu
    End Sub

    ''' <summary>
    ''' KeyPreview (set in New) lets the form see Esc and F5 before the focused control does;
    ''' Handled stops the key from going on to that control.
    ''' </summary>
    Private Sub FRM_LU41_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' The click handlers ignore their arguments, so Nothing is passed.
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub txtTopKensu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTopKensu.KeyPress
        ' Digits only.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim kensu As Integer = 0
        ' A blank box leaves kensu at 0, which means all rows. "0012" parses to 12. Text that is
        ' not a number keeps the dialog open and changes nothing in m_Joken.
        If txtTopKensu.Text.Trim <> "" AndAlso Not Integer.TryParse(txtTopKensu.Text.Trim, kensu) Then
            MessageBox.Show("上位件数は数字で入力してください", "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.ActiveControl = txtTopKensu
            Exit Sub
        End If
        With m_Joken.SubJokenJuni
            ' Worst is tested first, then Cd; anything else, including no button checked, becomes
            ' Best.
            .SortCd = If(radWorst.Checked, JuniSort.Worst, If(radCd.Checked, JuniSort.Cd, JuniSort.Best))
            .TopKensu = kensu
            .Jogai_0 = chkJogai0.Checked
            .Jisya = If(chkJisya.Checked, JisyaSyuturyoku.Ari, JisyaSyuturyoku.Nasi)
        End With
        m_Joken.SubJokenSuii.Jogai_All0 = chkJogaiAll0.Checked
        ' One check box drives the own-company setting of both lists, so the trend list always
        ' gets the ranking list's value.
        m_Joken.SubJokenSuii.Jisya = m_Joken.SubJokenJuni.Jisya
        ' Only this path writes m_Joken; Cancel and Esc close without touching it, so the earlier
        ' settings stay.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
