''' <summary>
''' 請求書 詳細設定 (not in the first commit; written in its plainest form from what the screen and
''' the data module read): the print options of m_Joken (合計請求書 chkGoukei, which the screen keeps
''' in its INI, and the options that WriteUnyo_Kyoyu keeps), the customer class and area of the
''' search, and the printer of each document (INI keys m_iniKeyPrinterNm of FRM_DL18_001, which
''' CheckZenkaiPritner reads). OK (or F5) keeps them and closes with OK, so that the screen searches
''' again; キャンセル (or Esc) closes without keeping.
''' </summary>
Public Class FRM_DL18_002
    Inherits Form

    ''' <summary>
    ''' Printer names are read and written under the main screen's INI section, so this dialog and
    ''' FRM_DL18_001 share the same stored values.
    ''' </summary>
    Private Const C_MAIN_FORM_NM As String = "FRM_DL18_001"

    Friend WithEvents chkGoukei As New CheckBox With {.Name = "chkGoukei", .Text = "合計請求書"}
    Friend WithEvents chkInjiNykMei As New CheckBox With {.Name = "chkInjiNykMei", .Text = "入金明細を印字"}
    Friend WithEvents chkInjiUriGokei As New CheckBox With {.Name = "chkInjiUriGokei", .Text = "売上合計を印字"}
    Friend WithEvents chkInjiKubunKisai As New CheckBox With {.Name = "chkInjiKubunKisai", .Text = "税率別合計を印字"}
    Friend WithEvents chkInjiHakkoYmd As New CheckBox With {.Name = "chkInjiHakkoYmd", .Text = "発行日を印字"}
    Friend WithEvents chkTokuisakiBetu As New CheckBox With {.Name = "chkTokuisakiBetu", .Text = "得意先別に改ページ"}
    Friend WithEvents chkInjiHinCd As New CheckBox With {.Name = "chkInjiHinCd", .Text = "商品コードを印字"}
    Friend WithEvents chkInjiHinNm2 As New CheckBox With {.Name = "chkInjiHinNm2", .Text = "規格型番を印字"}
    Friend WithEvents cboKoSort As New ComboBox With {.Name = "cboKoSort", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboSurInjiDecZero As New ComboBox With {.Name = "cboSurInjiDecZero", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboTankaInjiDecZero As New ComboBox With {.Name = "cboTankaInjiDecZero", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txtTokskBnrCd1 As New TextBox With {.Name = "txtTokskBnrCd1"}
    Friend WithEvents txtTikuCd As New TextBox With {.Name = "txtTikuCd"}
    Friend WithEvents cboPrinterSei As New ComboBox With {.Name = "cboPrinterSei"}
    Friend WithEvents cboPrinterHikae As New ComboBox With {.Name = "cboPrinterHikae"}
    Friend WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK(F5)"}
    Friend WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ"}

    Public Sub New()
        Me.Name = "FRM_DL18_002"
        Me.Text = "請求書 詳細設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        ' KeyPreview lets the form's KeyDown see F5 before the focused control does, so F5 works
        ' from any field.
        Me.KeyPreview = True
        Me.ClientSize = New Size(560, 330)
        ' With CancelButton set, Esc clicks btnCancel, which closes the dialog without copying
        ' anything back.
        Me.CancelButton = btnCancel

        ' Item order must match enmKoSort, because the index is cast straight to the enum: 0 is
        ' TokskYmd and 1 is YmdToksk.
        cboKoSort.Items.AddRange(New Object() {"得意先・日付順", "日付・得意先順"})
        For Each cbo As ComboBox In {cboSurInjiDecZero, cboTankaInjiDecZero}
            ' Item order must match enmInjiDecimalZero: 0 is Nasi, 1 is Zero and 2 is Space.
            cbo.Items.AddRange(New Object() {"小数なし", "0 を印字", "空白"})
        Next
        ' Both printer boxes list the installed printers but keep the editable DropDown style, so
        ' a stored name that is not in the list still shows as text and is saved back.
        For Each strPrn As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            cboPrinterSei.Items.Add(strPrn)
            cboPrinterHikae.Items.Add(strPrn)
        Next

        Dim chks() As CheckBox = {chkGoukei, chkInjiNykMei, chkInjiUriGokei, chkInjiKubunKisai, chkInjiHakkoYmd, chkTokuisakiBetu, chkInjiHinCd, chkInjiHinNm2}
        For i As Integer = 0 To chks.Length - 1
            ' Check boxes go three to a row in 180-pixel columns with 28-pixel rows; for example,
            ' i = 4 gives column 1 and row 1, which places the box at (192, 40).
            chks(i).SetBounds(12 + (i Mod 3) * 180, 12 + (i \ 3) * 28, 176, 24)
            Controls.Add(chks(i))
        Next
        Dim rows()() As Control = {
            New Control() {New Label With {.Text = "明細の並び"}, cboKoSort},
            New Control() {New Label With {.Text = "数量の小数"}, cboSurInjiDecZero},
            New Control() {New Label With {.Text = "単価の小数"}, cboTankaInjiDecZero},
            New Control() {New Label With {.Text = "得意先分類"}, txtTokskBnrCd1},
            New Control() {New Label With {.Text = "地区"}, txtTikuCd},
            New Control() {New Label With {.Text = "プリンタ（正）"}, cboPrinterSei},
            New Control() {New Label With {.Text = "プリンタ（控）"}, cboPrinterHikae}}
        For i As Integer = 0 To rows.Length - 1
            ' Label and field pairs go two to a row, 276 pixels apart, starting at y = 100; for
            ' example, i = 5 (プリンタ（正）) places its label at (288, 160) and its box at (390, 158).
            rows(i)(0).SetBounds(12 + (i Mod 2) * 276, 100 + (i \ 2) * 30, 100, 24)
            rows(i)(1).SetBounds(114 + (i Mod 2) * 276, 98 + (i \ 2) * 30, 160, 24)
            Controls.AddRange(rows(i))
        Next
        btnOK.SetBounds(350, 290, 96, 30)
        btnCancel.SetBounds(452, 290, 96, 30)
        Controls.AddRange(New Control() {btnOK, btnCancel})

        With MDL_DL18_Main.m_Joken
            chkGoukei.Checked = .chkGoukei
            chkInjiNykMei.Checked = .injiNykMei
            chkInjiUriGokei.Checked = .injiUriGokei
            chkInjiKubunKisai.Checked = .injiKubunKisai
            chkInjiHakkoYmd.Checked = .injiHakkoYmd
            chkTokuisakiBetu.Checked = .tokuisakiBetu
            chkInjiHinCd.Checked = .injiHinCd
            chkInjiHinNm2.Checked = .injiHinNm2
            ' SelectedIndex accepts only -1 through the item count minus one, so the enum value in
            ' m_Joken must fall within the listed items.
            cboKoSort.SelectedIndex = CInt(.koSort)
            cboSurInjiDecZero.SelectedIndex = CInt(.SurInjiDecZero)
            cboTankaInjiDecZero.SelectedIndex = CInt(.TankaInjiDecZero)
            txtTokskBnrCd1.Text = .TokskBnrCd1
            txtTikuCd.Text = .TikuCd
        End With
        Dim strPrinter As String = ""
        Com05_IniGet(gstrMyPgIniFullPath, C_MAIN_FORM_NM, MDL_DL18_Main.m_iniKeyPrinterNm(0), strPrinter)
        cboPrinterSei.Text = strPrinter
        ' strPrinter is cleared so the second read does not start from the first printer's name.
        strPrinter = ""
        Com05_IniGet(gstrMyPgIniFullPath, C_MAIN_FORM_NM, MDL_DL18_Main.m_iniKeyPrinterNm(1), strPrinter)
        cboPrinterHikae.Text = strPrinter
    End Sub

    Private Sub FRM_DL18_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' Handled stops F5 from reaching the focused control, and PerformClick runs the same
            ' save path as clicking OK.
            e.Handled = True
            btnOK.PerformClick()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' All fields are copied into m_Joken before WriteUnyo_Kyoyu, because that call saves from
        ' m_Joken, not from the controls.
        With MDL_DL18_Main.m_Joken
            .chkGoukei = chkGoukei.Checked
            .injiNykMei = chkInjiNykMei.Checked
            .injiUriGokei = chkInjiUriGokei.Checked
            .injiKubunKisai = chkInjiKubunKisai.Checked
            .injiHakkoYmd = chkInjiHakkoYmd.Checked
            .tokuisakiBetu = chkTokuisakiBetu.Checked
            .injiHinCd = chkInjiHinCd.Checked
            .injiHinNm2 = chkInjiHinNm2.Checked
            ' If nothing is selected, -1 is cast to the enum unchanged.
            .koSort = CType(cboKoSort.SelectedIndex, MDL_DL18_001.enmKoSort)
            .SurInjiDecZero = CType(cboSurInjiDecZero.SelectedIndex, MDL_DL18_001.enmInjiDecimalZero)
            .TankaInjiDecZero = CType(cboTankaInjiDecZero.SelectedIndex, MDL_DL18_001.enmInjiDecimalZero)
            ' Codes are stored trimmed, so input made only of spaces becomes an empty code.
            .TokskBnrCd1 = txtTokskBnrCd1.Text.Trim
            .TikuCd = txtTikuCd.Text.Trim
        End With
        ' chkGoukei, injiKubunKisai and the two codes are not among the keys WriteUnyo_Kyoyu
        ' writes, so this call leaves them held only in m_Joken.
        MDL_DL18_001.WriteUnyo_Kyoyu()
        ' Printer names are trimmed, and an empty box stores an empty name.
        Com05_IniSet(gstrMyPgIniFullPath, C_MAIN_FORM_NM, MDL_DL18_Main.m_iniKeyPrinterNm(0), cboPrinterSei.Text.Trim)
        Com05_IniSet(gstrMyPgIniFullPath, C_MAIN_FORM_NM, MDL_DL18_Main.m_iniKeyPrinterNm(1), cboPrinterHikae.Text.Trim)
        ' The operation log records only the 合計請求書 choice, as 1 or 0.
        FK01_WriteOpeLog("詳細設定", "合計請求書: " & If(chkGoukei.Checked, "1", "0"))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves m_Joken and the INI as they were, because nothing from the controls is
        ' copied back on this path.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
