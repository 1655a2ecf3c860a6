''' <summary>
''' 受注別請求書: the screen of DL19 (not in the first commit, written in its plainest form around
''' the data module MDL_DL18_001). 発行 (F10) takes the billing customers typed in 請求先コード
''' (m_dtPrintOn), reads their invoice heads (GetData_Seiqsyo: customer, company, bank account) into
''' the list, marks them issued (UpdateFl_SEIQ_FL) and keeps the print options (WriteUnyo_Kyoyu),
''' which the start reads back (ReadUnyo_Kyoyu). The printing itself is not in the first commit.
''' F12 closes it.
''' </summary>
Public Class FRM_DL19_001
    Inherits FRM_COM01_001

    Friend WithEvents txtSeqskCd As New TextBox With {.Name = "txtSeqskCd"}
    Friend WithEvents chkWRRenkeiOnly As New CheckBox With {.Name = "chkWRRenkeiOnly", .Text = "WebReport連携先のみ"}
    Friend WithEvents cboKoSort As New ComboBox With {.Name = "cboKoSort", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboSurInjiDecZero As New ComboBox With {.Name = "cboSurInjiDecZero", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboTankaInjiDecZero As New ComboBox With {.Name = "cboTankaInjiDecZero", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents grdSeqInfo As New DataGridView With {.Name = "grdSeqInfo"}

    ''' <summary>印字オプション: check box name, text</summary>
    Private ReadOnly m_options As String()() = {
        New String() {"chkInjiNykMei", "入金明細を印字"}, New String() {"chkInjiTekiyo", "摘要を印字"},
        New String() {"chkInjiUriGokei", "売上合計を印字"}, New String() {"chkInjiHakkoYmd", "発行日を印字"},
        New String() {"chkInjiSeqskAdr", "請求先住所を印字"}, New String() {"chkInjiHinCd", "品名コードを印字"},
        New String() {"chkInjiHinNm2", "品名２を印字"}, New String() {"chkTokuisakiBetu", "得意先別"},
        New String() {"chkGokeiUriOnly", "合計請求の売上のみ"}, New String() {"chkFuyoFukumu", "不要を含む"}}
    ''' <summary>
    ''' Check boxes keyed by name, filled from m_options below; New and SubF10Syori look them up by
    ''' the same literal names, so renaming an entry in m_options makes those lookups throw
    ''' KeyNotFoundException.
    ''' </summary>
    Private ReadOnly m_chk As New Dictionary(Of String, CheckBox)

    Public Sub New()
        MyBase.New()
        Me.Name = "FRM_DL19_001"
        lblFrmTitle.Text = C_MSGBOX_TITLE
        Me.KeyPreview = True
        Dim pnl As New Panel With {.Dock = DockStyle.Top, .Height = 130}
        Dim x As Integer = 8
        For Each c As Control In New Control() {New Label With {.Text = "請求先コード（,区切り）", .AutoSize = True}, txtSeqskCd, chkWRRenkeiOnly}
            c.Location = New Point(x, 8) : c.Width = If(TypeOf c Is TextBox, 300, 170) : x += c.Width + 4
            pnl.Controls.Add(c)
        Next
        For i As Integer = 0 To m_options.Length - 1
            Dim chk As New CheckBox With {.Name = m_options(i)(0), .Text = m_options(i)(1), .Width = 150}
            ' The ten options go five to a row, 154 pixels apart: for example i = 7 (得意先別) takes
            ' column 7 Mod 5 = 2 and row 7 \ 5 = 1, so it sits at (316, 62).
            chk.Location = New Point(8 + (i Mod 5) * 154, 36 + (i \ 5) * 26)
            m_chk.Add(chk.Name, chk)
            pnl.Controls.Add(chk)
        Next
        ' The item order must follow the values of MDL_DL18_001.enmKoSort and enmInjiDecimalZero,
        ' because the constructor and SubF10Syori convert between SelectedIndex and those enums
        ' with plain casts.
        cboKoSort.Items.AddRange(New Object() {"得意先・日付順", "日付・得意先順"})
        For Each cbo As ComboBox In {cboSurInjiDecZero, cboTankaInjiDecZero}
            cbo.Items.AddRange(New Object() {"小数なし", "0 を印字", "空白"})
        Next
        x = 8
        For Each c As Control In New Control() {New Label With {.Text = "明細順", .AutoSize = True}, cboKoSort, New Label With {.Text = "数量の小数", .AutoSize = True}, cboSurInjiDecZero, New Label With {.Text = "単価の小数", .AutoSize = True}, cboTankaInjiDecZero}
            c.Location = New Point(x, 94) : c.Width = If(TypeOf c Is ComboBox, 140, 70) : x += c.Width + 4
            pnl.Controls.Add(c)
        Next
        grdSeqInfo.AllowUserToAddRows = False
        grdSeqInfo.RowHeadersVisible = False
        grdSeqInfo.AutoGenerateColumns = False
        grdSeqInfo.ReadOnly = True
        For Each col As String() In {New String() {"SEQSK_CD", "請求先"}, New String() {"SEQSK_NM1", "請求先名"}, New String() {"SEQSK_ADR1", "住所"}, New String() {"KAISYA_NM", "会社名"}, New String() {"KOZA_NM", "口座"}, New String() {"KOZA_NO", "口座番号"}, New String() {"TAN_NM", "担当者"}}
            grdSeqInfo.Columns.Add(New DataGridViewTextBoxColumn With {.Name = col(0), .DataPropertyName = col(0), .HeaderText = col(1), .Width = 130})
        Next
        grdSeqInfo.Dock = DockStyle.Fill
        ' The grid, docked Fill, is added before the Top panel, so the panel claims the top edge
        ' first and the grid fills what is left.
        pnl1.Controls.AddRange(New Control() {grdSeqInfo, pnl})
        ' F5 to F9 and F11 are disabled and their captions blanked; F10 and F12 get their captions
        ' just below.
        For Each idx As SyoriBtnIdxCom In {SyoriBtnIdxCom.F5, SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
            GetSyoriBtn(idx).Text = ""
        Next
        btnF10.Text = "発行"
        btnF12.Text = "終了"
        ' Initialize reads the kept print options into m_Joken itself (ReadUnyo_Kyoyu).
        m_Joken.Initialize()
        ' Shows the kept options on screen; a stored enum value beyond a combo's item count makes
        ' SelectedIndex throw ArgumentOutOfRangeException out of the constructor.
        With m_Joken
            m_chk("chkInjiNykMei").Checked = .injiNykMei
            m_chk("chkInjiTekiyo").Checked = .injiTekiyo
            m_chk("chkInjiUriGokei").Checked = .injiUriGokei
            m_chk("chkInjiHakkoYmd").Checked = .injiHakkoYmd
            m_chk("chkInjiSeqskAdr").Checked = .injiSeqskAdr
            m_chk("chkInjiHinCd").Checked = .injiHinCd
            m_chk("chkInjiHinNm2").Checked = .injiHinNm2
            m_chk("chkTokuisakiBetu").Checked = .tokuisakiBetu
            m_chk("chkGokeiUriOnly").Checked = .gokeiUriOnly
            m_chk("chkFuyoFukumu").Checked = .FuyoFukumu
            chkWRRenkeiOnly.Checked = .WRRenkeiOnly
            cboKoSort.SelectedIndex = CInt(.koSort)
            cboSurInjiDecZero.SelectedIndex = CInt(.SurInjiDecZero)
            cboTankaInjiDecZero.SelectedIndex = CInt(.TankaInjiDecZero)
        End With
    End Sub

    Private Sub FRM_DL19_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
    End Sub

    ''' <summary>発行: the typed billing customers' invoice heads, then marked issued</summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Try
            ' Builds a one-column table of the typed codes: the text is split on commas, each part
            ' trimmed and blanks dropped, so " A01, ,B02," gives the two rows A01 and B02, and a
            ' code typed twice gives two rows.
            m_dtPrintOn = New DataTable
            m_dtPrintOn.Columns.Add("SEQSK_CD", GetType(String))
            For Each strCd As String In txtSeqskCd.Text.Split(","c)
                If strCd.Trim <> "" Then m_dtPrintOn.Rows.Add(strCd.Trim)
            Next
            ' With no code the method leaves through Finally, which shows this prompt; nothing is
            ' logged or read.
            If m_dtPrintOn.Rows.Count = 0 Then
                strMsg = "発行する請求先を入力して下さい。"
                Exit Try
            End If
            ' The screen's options go into m_Joken before the read, so WriteUnyo_Kyoyu later keeps
            ' what the screen showed for the next start.
            With m_Joken
                .WRRenkeiOnly = chkWRRenkeiOnly.Checked
                .injiNykMei = m_chk("chkInjiNykMei").Checked
                .injiTekiyo = m_chk("chkInjiTekiyo").Checked
                .injiUriGokei = m_chk("chkInjiUriGokei").Checked
                .injiHakkoYmd = m_chk("chkInjiHakkoYmd").Checked
                .injiSeqskAdr = m_chk("chkInjiSeqskAdr").Checked
                .injiHinCd = m_chk("chkInjiHinCd").Checked
                .injiHinNm2 = m_chk("chkInjiHinNm2").Checked
                .tokuisakiBetu = m_chk("chkTokuisakiBetu").Checked
                .gokeiUriOnly = m_chk("chkGokeiUriOnly").Checked
                .FuyoFukumu = m_chk("chkFuyoFukumu").Checked
                .koSort = CType(cboKoSort.SelectedIndex, MDL_DL18_001.enmKoSort)
                .SurInjiDecZero = CType(cboSurInjiDecZero.SelectedIndex, MDL_DL18_001.enmInjiDecimalZero)
                .TankaInjiDecZero = CType(cboTankaInjiDecZero.SelectedIndex, MDL_DL18_001.enmInjiDecimalZero)
            End With
            FK01_WriteOpeLog("発行", "請求先: " & txtSeqskCd.Text.Trim)
            ' The progress form is closed as soon as the read returns; the check in Finally closes
            ' it only when an exception interrupted the read.
            m_frmSyori = New FRM_COM09_001(Me, True, {"請求先情報取得中"})
            Dim intRet As Integer = GetData_Seiqsyo(strMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            ' On a failed read, Finally shows the message GetData_Seiqsyo left in strMsg, and the
            ' grid keeps its earlier contents.
            If intRet <> RTN_OK Then Exit Try
            grdSeqInfo.DataSource = m_dsSeq.Tables("SeqInfo")
            ' Heads are marked issued only after they are on screen; if marking fails, the options
            ' are not written and its message is shown.
            If UpdateFl_SEIQ_FL(strMsg) <> RTN_OK Then Exit Try
            WriteUnyo_Kyoyu()
            ' The count shown comes from the rows of SeqInfo, the heads that were read, rather
            ' than from m_dtPrintOn.
            MessageBox.Show(m_dsSeq.Tables("SeqInfo").Rows.Count & "件の請求書を発行済にしました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' The message adds the class and the method name of the current stack frame, which is
            ' SubF10Syori itself.
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If m_frmSyori IsNot Nothing Then m_frmSyori.Close() : m_frmSyori = Nothing
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
