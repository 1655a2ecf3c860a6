Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports VBReport.Document
Imports VBReport.Viewer
Imports VBReport.CellReport
Imports VBReport.CellReportSetting
Imports VBReport.Shared
Imports FarPoint.Win
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Security.Permissions

Partial Public Class CustomerMasterForm
    Inherits BaseForm


#Region "コントロールイベント、関連処理"

    ''' <summary>
    ''' データ更新Thread完了時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim ErrMsg As String = ""
        Dim hld As System.IntPtr
        Try
            ' A result of -255 from the update worker goes to the top screen instead of redrawing
            ' the list or detail panel.
            If CInt(e.Result) = -255 Then
                'MSGCTR起動中にシステムクローズ指示出力
                hld = Me.Handle
                AppCore.FK01_FncToTopGamenEx(hld, ErrMsg)

            ElseIf m_curTaisyo = 0 Then
                ShowItiranPanel(False)
            Else
                ShowKobetuPanel("")
            End If

        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            ' This runs on every path, including the -255 path and an exception, so the form never
            ' stays disabled after the update.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 区分リスト作成（請求を除く）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeSentakuList()
        Dim list As MasterDefinitions.gtypValList
        Dim wkList As List(Of MasterDefinitions.gtypValList)

        ' wkList points at the member list itself, so Clear and Add fill m_listTokskSyubetu.
        ' Calling this method again rebuilds each list rather than appending to it.
        wkList = m_listTokskSyubetu
        wkList.Clear()
        ' Keep these values 0, 1 in this order. ReadOyaIzonKoumoku sets
        ' cboTokskSyubetu.SelectedIndex straight from TOKSK_SYUBETU, so the index must equal the
        ' value.
        With list
            .value = CStr(0) : .nm = "通常得意先"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "自社"
        End With
        wkList.Add(list)

        wkList = m_listTaxProcFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "請求時外税"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "伝票毎外税"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "伝票毎内税"
        End With
        wkList.Add(list)
        With list
            .value = CStr(9) : .nm = "税計算なし"
        End With
        wkList.Add(list)

        wkList = m_listGenkakeFl
        wkList.Clear()
        With list
            .value = CStr(1) : .nm = "掛売上"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "現金売上"
        End With
        wkList.Add(list)

        wkList = m_listTaxHsuFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "切り捨て"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "切り上げ"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "四捨五入"
        End With
        wkList.Add(list)

        wkList = m_listKngHsuFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "切り捨て"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "切り上げ"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "四捨五入"
        End With
        wkList.Add(list)

        wkList = m_listTkaSyurui
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "標準売上単価"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "売上単価1"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "売上単価2"
        End With
        wkList.Add(list)
        With list
            .value = CStr(3) : .nm = "売上単価3"
        End With
        wkList.Add(list)
        With list
            .value = CStr(4) : .nm = "売上単価4"
        End With
        wkList.Add(list)

        wkList = m_listTkaSyuruiRent
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "標準売上単価"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "売上単価1"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "売上単価2"
        End With
        wkList.Add(list)
        With list
            .value = CStr(3) : .nm = "売上単価3"
        End With
        wkList.Add(list)
        With list
            .value = CStr(4) : .nm = "売上単価4"
        End With
        wkList.Add(list)

        wkList = m_listNhnPrnFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "不要"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "標準"
        End With
        wkList.Add(list)

        ' Keep these values 0, 1 in this order. cboSekPrnFl.SelectedIndex is set directly from
        ' SEK_PRN_FL.
        wkList = m_listSekPrnFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "不要"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "標準"
        End With
        wkList.Add(list)

        wkList = m_listTesuuryoFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "当方"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "先方"
        End With
        wkList.Add(list)

        wkList = m_listSiyoKbn
        wkList.Clear()
        ' The display order is 1, 2, 0, so a combo index here is not the value. Look the value up
        ' instead of using SelectedIndex.
        With list
            .value = CStr(1) : .nm = "使用する"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "売上停止"
        End With
        wkList.Add(list)
        With list
            .value = CStr(0) : .nm = "使用しない"
        End With
        wkList.Add(list)

        'シーケンス使用区分
        wkList = m_listSeqSiyoKbn
        wkList.Clear()
        With list
            .value = CStr(1) : .nm = "使用する"
        End With
        wkList.Add(list)
        With list
            .value = CStr(0) : .nm = "使用しない"
        End With
        wkList.Add(list)

        '自動引落口座区分
        wkList = m_listJidoHikiKozaFl
        wkList.Clear()
        With list
            .value = "0" : .nm = "取引口座を使用"
        End With
        wkList.Add(list)
        With list
            .value = "1" : .nm = "得意先で設定"
        End With
        wkList.Add(list)

        '自動引落口座－口座種別
        wkList = m_listJidoKozaSyu
        ' The values run 2, 1, so the index is not the value. The spread shows the name through
        ' GetValListNm for this reason.
        wkList.Clear()
        With list
            .value = CStr(2) : .nm = "当座"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "普通"
        End With
        wkList.Add(list)
    End Sub

    Private Sub SetComboItem(ByRef PI_List As List(Of MasterDefinitions.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        Dim ix As Integer

        ' Clearing first lets the same combo be refilled without duplicate items. Items are added
        ' in list order, so the combo index matches the list index.
        PO_Cbo.Items.Clear()
        For ix = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(ix).nm, PI_List(ix).value)
        Next
    End Sub

    ''' <summary>
    ''' 系列コード入力後Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSeqskCd_Validated(sender As Object, e As EventArgs) Handles txtSeqskCd.Validated
        Dim ErrMsg As String = ""

        Try
            ' A parent customer's series code is its own code, set in SetStatusOyaIzonKoumoku, so
            ' no parent lookup is done.
            If chkOyaFl.Checked Then
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コードにゼロ埋め設定
            txtSeqskCd.CdCheck()

            ' An empty code after zero-fill leaves the copied parent fields as they are.
            If txtSeqskCd.Text <> "" Then
                ReadOyaIzonKoumoku(txtSeqskCd.Text, -1, ErrMsg)
            End If

        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any failure here, including one reported by ReadOyaIzonKoumoku through ErrMsg,
                ' ends the dialog with Abort.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 親の締切より前の項目読込
    ''' </summary>
    ''' <param name="PI_OyaCd">親コード</param>
    ''' <param name="PI_SpdRowNo">スプレッドの行インデックス（-1:子一覧部）</param>
    ''' <param name="PO_ErrMsg">メッセージ（正常復帰の場合は長さ０）</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ReadOyaIzonKoumoku(ByVal PI_OyaCd As String _
                                      , ByVal PI_SpdRowNo As Integer _
                                      , ByRef PO_ErrMsg As String _
                                             ) As Integer
        ' Stays -255 unless every step below finishes. A failed lookup leaves the error text in
        ' PO_ErrMsg.
        Dim RtnCd As Integer = -255
        Dim objOya As CLS_M32_Toksk
        Dim sht As SheetView

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '親データ取得
            objOya = New CLS_M32_Toksk(AppCore.gcnnMain)

            ' defFindSiyoKbn.All is passed, so the usage class is not used to filter the parent
            ' lookup.
            If objOya.GetOneToksk(PI_OyaCd, PO_ErrMsg, MasterDefinitions.defFindSiyoKbn.All) <> 0 Then
                Exit Try
            End If

            ' -1 writes into the detail controls. Any other value is a row index in the active
            ' spread sheet.
            If PI_SpdRowNo = -1 Then
                With objOya.OyaData

                    ComboHelper.FK04_GetComboSelectIndex(cboNyukinGrpKbn, .NYUKIN_GRP_KBN, True, 0, 1)

                    If .SIME_TYPE = 0 Then
                        radSimeTuki.Checked = True
                    Else
                        radSimeTudo.Checked = True
                    End If
                    txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                    txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO

                    ComboHelper.FK04_GetComboSelectIndex(cboSimeYmd1, CStr(.SIME_YMD1), True, 0, 1)

                    txtKaisyuCd1.Text = .KAISYU_CD1
                    txtKaisyuCd1.m_Rm = .KAISYU_NM1

                    ' CHUKET_MD is read as four characters, month then day. For example, "0315"
                    ' selects month "03" and day "15". A shorter value gives overlapping or short
                    ' parts.
                    ComboHelper.FK04_GetComboSelectIndex(cboChuketM, VB.Left(.CHUKET_MD, 2), True, 0, 1)
                    ComboHelper.FK04_GetComboSelectIndex(cboChuketD, VB.Right(.CHUKET_MD, 2), True, 0, 1)
                    txtChuketKaisyuCd.Text = .CHUKET_KAISYU_CD
                    txtChuketKaisyuCd.m_Rm = .CHUKET_KAISYU_NM

                    ComboHelper.FK04_GetComboSelectIndex(cboHonketM, VB.Left(.HONKET_MD, 2), True, 0, 1)
                    ComboHelper.FK04_GetComboSelectIndex(cboHonketD, VB.Right(.HONKET_MD, 2), True, 0, 1)
                    txtHonketKaisyuCd.Text = .HONKET_KAISYU_CD
                    txtHonketKaisyuCd.m_Rm = .HONKET_KAISYU_NM

                    cboTokskSyubetu.SelectedIndex = .TOKSK_SYUBETU
                    cboSekPrnFl.SelectedIndex = .SEK_PRN_FL

                    '依頼人
                    txtIraininNm.Text = .IRAININ_NM.Trim

                    '自動引落
                    chkJidoHikiYouhi.Checked = CBool(.JIDO_HIKI_YOUHI = 1)
                    radJidoHikiKozaFl_KozaCd.Checked = (.JIDO_HIKI_KOZA_FL = 0)
                    txtJidoBankCd.Text = .JIDO_BANK_CD.Trim
                    txtJidoBankNm.Text = .JIDO_BANK_NM.Trim
                    txtJidoSitenCd.Text = .JIDO_SITEN_CD.Trim
                    txtJidoSitenNm.Text = .JIDO_SITEN_NM.Trim
                    radJidoKozaSyu_Futu.Checked = .JIDO_KOZA_SYU = AppDefinitions.genmKozaSyu.Futu
                    txtJidoKozaNo.Text = .JIDO_KOZA_NO.Trim
                    txtJidoMeigi.Text = .JIDO_MEIGI.Trim
                End With
            Else
                'スプレッドの更新

                sht = Me.spdMaster.ActiveSheet

                With objOya.OyaData
                    ' These column numbers are fixed positions in the spread layout and must move
                    ' with any change to the sheet's columns.
                    sht.Cells(PI_SpdRowNo, 25).Value = .NYUKIN_GRP_KBN

                    sht.Cells(PI_SpdRowNo, 26).Value = .SIME_TYPE
                    sht.Cells(PI_SpdRowNo, 28).Value = .KAISYU_CD_TUDO
                    sht.Cells(PI_SpdRowNo, 29).Text = .KAISYU_NM_TUDO
                    sht.Cells(PI_SpdRowNo, 30).Value = .SIME_YMD1

                    sht.Cells(PI_SpdRowNo, 31).Text = .KAISYU_CD1
                    sht.Cells(PI_SpdRowNo, 32).Text = .KAISYU_NM1

                    sht.Cells(PI_SpdRowNo, 33).Text = .CHUKET_MD
                    sht.Cells(PI_SpdRowNo, 34).Text = .CHUKET_KAISYU_CD
                    sht.Cells(PI_SpdRowNo, 35).Text = .CHUKET_KAISYU_NM

                    sht.Cells(PI_SpdRowNo, 36).Text = .HONKET_MD
                    sht.Cells(PI_SpdRowNo, 37).Text = .HONKET_KAISYU_CD
                    sht.Cells(PI_SpdRowNo, 38).Text = .HONKET_KAISYU_NM

                    cboTokskSyubetu.SelectedIndex = .TOKSK_SYUBETU
                    cboSekPrnFl.SelectedIndex = .SEK_PRN_FL

                    sht.Cells(PI_SpdRowNo, 45).Value = .TOKSK_SYUBETU
                    ' Each code column is paired with a name column, and the name is looked up
                    ' from the same list that fills the combo.
                    sht.Cells(PI_SpdRowNo, 46).Text = MasterDefinitions.GetValListNm(m_listTokskSyubetu, .TOKSK_SYUBETU)
                    sht.Cells(PI_SpdRowNo, 43).Value = .SEK_PRN_FL
                    sht.Cells(PI_SpdRowNo, 44).Text = MasterDefinitions.GetValListNm(m_listSekPrnFl, .SEK_PRN_FL)

                    '依頼人
                    sht.Cells(PI_SpdRowNo, 65).Text = .IRAININ_NM.Trim

                    '自動引落
                    sht.Cells(PI_SpdRowNo, 66).Value = CBool(.JIDO_HIKI_YOUHI = 1)
                    sht.Cells(PI_SpdRowNo, 67).Value = .JIDO_HIKI_KOZA_FL
                    sht.Cells(PI_SpdRowNo, 69).Text = .JIDO_BANK_CD
                    sht.Cells(PI_SpdRowNo, 70).Text = .JIDO_BANK_NM
                    sht.Cells(PI_SpdRowNo, 71).Text = .JIDO_SITEN_CD
                    sht.Cells(PI_SpdRowNo, 72).Text = .JIDO_SITEN_NM
                    sht.Cells(PI_SpdRowNo, 73).Value = .JIDO_KOZA_SYU
                    sht.Cells(PI_SpdRowNo, 74).Text = MasterDefinitions.GetValListNm(m_listJidoKozaSyu, .JIDO_KOZA_SYU)
                    ' The account number and holder name are trimmed, but the bank and branch
                    ' codes and names in this branch are written untrimmed.
                    sht.Cells(PI_SpdRowNo, 75).Text = .JIDO_KOZA_NO.Trim
                    sht.Cells(PI_SpdRowNo, 76).Text = .JIDO_MEIGI.Trim
                End With
            End If

            RtnCd = 0
        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

        Return RtnCd
    End Function


    Private Sub SetStatusOyaIzonKoumoku(ByVal PI_IsOya As Boolean)
        Dim flg As Boolean
        Dim nega As Boolean

        ' nega is the ReadOnly value and flg is the TabStop value. A parent gets editable fields
        ' that can be tabbed to. A child gets locked fields that are skipped.
        nega = Not PI_IsOya
        flg = PI_IsOya

        If PI_IsOya Then
            txtSeqskCd.ReadOnly = True
            ' A parent's series code is forced to its own customer code and cannot be edited.
            txtSeqskCd.Text = txtCd.Text
            txtSeqskCd.TabStop = False

            cboNyukinGrpKbn.ReadOnly = False
            cboNyukinGrpKbn.TabStop = True

            radSimeTuki.Enabled = True
            radSimeTudo.Enabled = True
            pnlSime.BackColor = Color.Transparent

        Else
            txtSeqskCd.ReadOnly = False
            ' A child starts with no series code. It is entered and validated in
            ' txtSeqskCd_Validated, which then copies the parent's settings.
            txtSeqskCd.Text = ""
            txtSeqskCd.TabStop = True
            lblSeqskRm.Text = ""

            cboNyukinGrpKbn.ReadOnly = True
            cboNyukinGrpKbn.TabStop = False

            radSimeTuki.Enabled = False
            radSimeTudo.Enabled = False
            pnlSime.BackColor = ControlUtil.lockedBackColor

            '要請情報
            txtYsn_t_day.Text = ""      ''要請日(月単位)
            txtYsn_t_gak.Value = 0      ''要請額(月単位)
            txtYsn_r_day.Text = ""      ''要請日(累計単位)
            txtYsn_r_gak.Value = 0      ''要請額(累計単位)

            '相殺先
            txtSousaiSirskCd.Text = ""
            lblSousaiSirskRm.Text = ""

        End If

        ' The interim and final collection fields change only when monthly closing is selected.
        ' Otherwise they keep their earlier state, so set the closing radio before calling this.
        If radSimeTuki.Checked Then
            cboChuketM.ReadOnly = nega
            cboChuketM.TabStop = flg
            cboChuketD.ReadOnly = nega
            cboChuketD.TabStop = flg
            txtChuketKaisyuCd.ReadOnly = nega
            txtChuketKaisyuCd.TabStop = flg

            cboHonketM.ReadOnly = nega
            cboHonketM.TabStop = flg
            cboHonketD.ReadOnly = nega
            cboHonketD.TabStop = flg
            txtHonketKaisyuCd.ReadOnly = nega
            txtHonketKaisyuCd.TabStop = flg
        End If

        txtKaisyuCdTudo.ReadOnly = nega
        txtKaisyuCdTudo.TabStop = flg

        cboSimeYmd1.ReadOnly = nega
        cboSimeYmd1.TabStop = flg
        txtKaisyuCd1.ReadOnly = nega
        txtKaisyuCd1.TabStop = flg

        '要請情報
        txtYsn_t_day.ReadOnly = nega      ''要請日(月単位)
        txtYsn_t_day.TabStop = flg
        txtYsn_t_gak.ReadOnly = nega      ''要請額(月単位)
        txtYsn_t_gak.TabStop = flg
        txtYsn_r_day.ReadOnly = nega      ''要請日(累計単位)
        txtYsn_r_day.TabStop = flg
        txtYsn_r_gak.ReadOnly = nega      ''要請額(累計単位)
        txtYsn_r_gak.TabStop = flg

        ' The schedule check button is available only for a parent.
        btnYoteiKakunin.Enabled = Not nega

        cboTaxProcFl.ReadOnly = nega
        cboKngHsuFl.ReadOnly = nega
        cboTaxHsuFl.ReadOnly = nega

        cboTokskSyubetu.ReadOnly = nega
        cboTokskSyubetu.TabStop = flg
        cboSekPrnFl.ReadOnly = nega
        cboSekPrnFl.TabStop = flg

        cboGenkakeFl.ReadOnly = nega
        cboTesuuryoFl.ReadOnly = nega
        txtTegataSite.ReadOnly = nega
        txtKozaCd.ReadOnly = nega
        '相殺先コード
        txtSousaiSirskCd.ReadOnly = nega

        txtIraininNm.ReadOnly = nega
        txtIraininNm.TabStop = flg

        '自動引落
        chkJidoHikiYouhi.Enabled = Not nega
        ' A disabled check box or panel does not take the locked color by itself, so its back
        ' color is set to match the read-only fields.
        If nega Then
            chkJidoHikiYouhi.BackColor = ControlUtil.lockedBackColor
        Else
            chkJidoHikiYouhi.BackColor = Color.Transparent
        End If
        radJidoHikiKozaFl_KozaCd.Enabled = Not nega
        radJidoHikiKozaFl_Toksk.Enabled = Not nega
        If nega Then
            pnlJidoHikiKozaFl.BackColor = ControlUtil.lockedBackColor
        Else
            pnlJidoHikiKozaFl.BackColor = Color.Transparent
        End If
        txtJidoBankCd.ReadOnly = nega
        txtJidoBankCd.TabStop = flg
        txtJidoBankCd.ReadOnly = nega
        txtJidoBankCd.TabStop = flg
        txtJidoBankNm.ReadOnly = nega
        txtJidoBankNm.TabStop = flg
        txtJidoSitenCd.ReadOnly = nega
        txtJidoSitenCd.TabStop = flg
        txtJidoSitenNm.ReadOnly = nega
        txtJidoSitenNm.TabStop = flg
        radJidoKozaSyu_Toza.Enabled = Not nega
        radJidoKozaSyu_Futu.Enabled = Not nega
        If nega Then
            pnlJidoKozaSyu.BackColor = ControlUtil.lockedBackColor
        Else
            pnlJidoKozaSyu.BackColor = Color.Transparent
        End If
        txtJidoKozaNo.ReadOnly = nega
        txtJidoKozaNo.TabStop = flg
        txtJidoMeigi.ReadOnly = nega
        txtJidoMeigi.TabStop = flg

        AccountingCodeBox.ReadOnly = nega
        txtBugyoTorisk.ReadOnly = nega
        txtDaijinHjo.ReadOnly = nega

    End Sub

    Private Sub InitKobetuModified()
        InitContainerModified(pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' コンテナに含まれるコントロールのEditModifiedMode解除
    ''' </summary>
    ''' <param name="PI_Container">対象Container</param>
    ''' <remarks></remarks>
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        Dim ErrMsg As String = ""
        Dim MyCtl As Control

        Try
            ' Only Panel and GroupBox are searched recursively. Editors inside any other container
            ' keep their Modified flag.
            For Each MyCtl In PI_Container.Controls
                Select Case True
                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcTextBox
                        CType(MyCtl, GrapeCity.Win.Editors.GcTextBox).Modified = False

                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcNumber
                        CType(MyCtl, GrapeCity.Win.Editors.GcNumber).Modified = False

                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcDateTime
                        CType(MyCtl, GrapeCity.Win.Editors.GcDateTime).Modified = False

                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcComboBox
                        CType(MyCtl, GrapeCity.Win.Editors.GcComboBox).Modified = False

                    Case TypeOf MyCtl Is Panel, TypeOf MyCtl Is GroupBox
                        InitContainerModified(MyCtl)
                End Select
            Next
        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' PI_SeiqSimYmd is read as yyyyMMdd. For example, "12345678" shows as "1234/56/78". A blank or
    ''' all-space value means no closing has been run.
    ''' </summary>
    Private Function CreateSeiqSimString(ByVal PI_SeiqSimYmd As String, PI_SeiqFl As Integer) As String

        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqSimString = "最終締切　未締処理"

        ElseIf PI_SeiqFl = 1 Then
            CreateSeiqSimString = "最終締切　" & VB.Left(PI_SeiqSimYmd, 4) & "/" & Mid(PI_SeiqSimYmd, 5, 2) & "/" & Mid(PI_SeiqSimYmd, 7, 2) & " " _
                                & "請求書発行済み"

        Else
            CreateSeiqSimString = "最終締切　" & VB.Left(PI_SeiqSimYmd, 4) & "/" & Mid(PI_SeiqSimYmd, 5, 2) & "/" & Mid(PI_SeiqSimYmd, 7, 2) & " " _
                                & "請求書未発行"

        End If
    End Function

    ''' <summary>
    ''' This uses the same yyyyMMdd slicing as CreateSeiqSimString. A blank value shows as not
    ''' confirmed.
    ''' </summary>
    Private Function CreateSeiqKakuteiString(ByVal PI_SeiqSimYmd As String) As String
        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqKakuteiString = "最終請求確定　未確定"

        Else
            CreateSeiqKakuteiString = "最終請求確定　" & VB.Left(PI_SeiqSimYmd, 4) & "/" & Mid(PI_SeiqSimYmd, 5, 2) & "/" & Mid(PI_SeiqSimYmd, 7, 2)

        End If
    End Function


#End Region

End Class
