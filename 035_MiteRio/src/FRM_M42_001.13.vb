Imports System.ComponentModel
Imports MiteRioDB
Imports FkHB_Const
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "共通関数"
    'コンボボックスにリストデータを設定する.
    'PI_List    :データリスト
    'PO_Cbo     :設定先コントロール
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        ' Items are added in list order, so combo index i always matches PI_List(i). Handlers
        ' elsewhere rely on this when they index the list by SelectedIndex.
        Dim i As Integer

        PO_Cbo.Items.Clear()
        For i = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next
    End Sub

    '締め関連のコントロールの初期化を行う
    Private Sub radSimeTuki_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged
        ' Both radio buttons share this handler, so one click raises it twice. Returning for the
        ' button that became unchecked makes the setup run only once, for the newly checked
        ' button.
        If CType(sender, RadioButton).Checked = False Then Exit Sub

        If radSimeTuki.Checked Then
            With txtKaisyuCdTudo
                .ReadOnly = True
                .Text = ""
                .TabStop = False

            End With

            Dim i As Integer
            cboSimeYmd1.Items.Clear()

            '1～27
            For i = 1 To 27
                cboSimeYmd1.Items.Add(CStr(i))
            Next i
            '99
            cboSimeYmd1.Items.Add("99")

            With cboSimeYmd1
                '親品目なら編集可能にする
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If

                .SelectedIndex = .Items.Count - 1
            End With
            With txtKaisyuCd1
                '親品目なら編集可能にする
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
                .Text = ""
                .m_Rm = ""
            End With
        Else
            With txtKaisyuCdTudo
                '親品目なら編集可能にする
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
            End With
            ' Per-transaction closing keeps only "0" as the closing day and locks the combo. This
            ' happens even for a parent, so parent status cannot unlock it.
            cboSimeYmd1.Items.Clear()
            cboSimeYmd1.Items.Add("0")
            With cboSimeYmd1
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd1
                .ReadOnly = True
                .TabStop = False
                .Text = ""
                .m_Rm = ""
            End With
        End If
    End Sub

    Private Sub txtSihskCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSihskCd.Validated
        Dim errMsg As String = ""

        Try
            ' A parent's supplier code is its own code, copied in SetStatusOyaIzonKoumoku, so
            ' there is no parent to look up.
            If Me.chkOyaFl.Checked Then
                Exit Try
            End If

            '正規化
            txtSihskCd.CdCheck()

            If txtSihskCd.Text <> "" Then
                ' An empty code skips the lookup and leaves the inherited settings untouched.
                Call ReadOyaIzonKoumoku(txtSihskCd.Text, -1, errMsg)
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and handler.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error, whether from the lookup or the exception handler, closes the dialog
                ' with Abort.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '親仕入先の情報を読み込み、各コントロールにセットする
    Private Function ReadOyaIzonKoumoku(
                    ByVal PI_OyaCd As String _
                  , ByVal PI_SpdRowNo As Integer _
                  , ByRef PO_ErrMsg As String
                    ) As Integer

        ' Stays -255 when the lookup returns non-zero or throws. Only a completed read reaches 0.
        ReadOyaIzonKoumoku = -255

        Try
            ' The form is disabled while the parent is read. The Finally block re-enables it on
            ' every path, including errors.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim clsSirsk As New CLS_M42_Sirsk(gcnnMain)

            If clsSirsk.GetOneSirsk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then
                Exit Try
            End If

            ' A row number of -1 means add mode, where the parent's settings go into the edit
            ' controls. Any other value is a grid row, and the values are written into that row's
            ' cells.
            If PI_SpdRowNo = -1 Then
                '追加モード
                With clsSirsk.OyaData
                    If .SIME_TYPE = 0 Then
                        Me.radSimeTuki.Checked = True
                    Else
                        Me.radSimeTudo.Checked = True
                        Me.txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                        Me.txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO
                    End If

                    FK04.FK04_GetComboSelectIndex(Me.cboSimeYmd1, CStr(.SIME_YMD1), True, 0, 1)

                    Me.txtKaisyuCd1.Text = .KAISYU_CD1
                    Me.txtKaisyuCd1.m_Rm = .KAISYU_NM1

                    ' The stored value is used as the combo index, so it has to equal the item's
                    ' position in the list.
                    Me.cboSirskSyubetu.SelectedIndex = .SIRSK_SYUBETU

                End With
            Else
                '一覧変更
                Dim sh As SheetView = spdMaster.ActiveSheet
                With clsSirsk.OyaData
                    ' These column numbers are shared with CreateSimeTypeString and
                    ' ShowSimeTypeSubGamen. Column 36 is the closing type, 38/39 the
                    ' per-transaction code and name, 40 the closing day, and 41/42 collection code
                    ' 1 and its name. Change them together.
                    sh.Cells(PI_SpdRowNo, 36).Value = .SIME_TYPE
                    sh.Cells(PI_SpdRowNo, 38).Value = .KAISYU_CD_TUDO
                    sh.Cells(PI_SpdRowNo, 39).Text = .KAISYU_NM_TUDO
                    sh.Cells(PI_SpdRowNo, 40).Value = .SIME_YMD1
                    sh.Cells(PI_SpdRowNo, 41).Text = .KAISYU_CD1
                    sh.Cells(PI_SpdRowNo, 42).Text = .KAISYU_NM1
                    ' Columns 29/80 hold the stored value and 30/81 hold its display name, which
                    ' is looked up from the matching value list.
                    sh.Cells(PI_SpdRowNo, 29).Value = .SIRSK_SYUBETU
                    sh.Cells(PI_SpdRowNo, 30).Text = MstDef.GetValListNm(m_listSirskSyubetu, .SIRSK_SYUBETU)
                    sh.Cells(PI_SpdRowNo, 80).Value = .FB_KOZA_SYU
                    sh.Cells(PI_SpdRowNo, 81).Text = MstDef.GetValListNm(m_listFbKozaSyu, .FB_KOZA_SYU)

                End With
            End If

            ReadOyaIzonKoumoku = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Function

    Private Sub SetStatusOyaIzonKoumoku(ByVal PI_IsOya As Boolean)
        Dim tabStopStatus As Boolean
        Dim lockStatus As Boolean

        ' Parent suppliers edit these settings themselves. Child suppliers inherit them, so for a
        ' child every field below is read-only and out of the tab order.
        lockStatus = Not PI_IsOya
        tabStopStatus = PI_IsOya

        If PI_IsOya Then
            '親の場合、コードを仕入先コードにコピー
            With txtSihskCd
                .ReadOnly = True
                .Text = txtCd.Text
                .TabStop = False
            End With

            '締日関連は編集可
            Me.radSimeTuki.Enabled = True
            Me.radSimeTudo.Enabled = True
            Me.pnlSime.BackColor = Color.Transparent
            Me.chkFbFl.Enabled = True

        Else
            With txtSihskCd
                .ReadOnly = False
                .Text = ""
                .TabStop = True
            End With

            Me.lblSihskRm.Text = ""


            '締日関連の項目も子品目の場合には初期値をセットして空にする☆☆☆
            Me.radSimeTuki.Enabled = False
            Me.radSimeTudo.Enabled = False
            Me.pnlSime.BackColor = CtlDef.lockedBackColor


            '相殺仕入先コード（FB）
            Me.txtSousaiTokskCd.Text = ""

            '相殺仕入先名（FB）
            Me.lblSousaiTokskRm.Text = ""

            ' A child cannot hold its own bank-transfer details. They are cleared and the combos
            ' return to their default entries so nothing stale is saved.
            Me.chkFbFl.Enabled = False
            Me.chkFbFl.Checked = False

            Me.txtFbBankCd.Text = ""
            Me.txtFbBankNm.Text = ""
            Me.txtFbBankkn.Text = ""
            Me.txtFbSitenCd.Text = ""
            Me.txtFbSitenNm.Text = ""
            Me.txtFbSitenKn.Text = ""
            Me.txtFbKozaNo.Text = ""
            FK04.FK04_GetComboSelectIndex(Me.cboFbKozaSyu, CStr(2), True, 0, 0)
            Me.txtFbKozaKn.Text = ""
            FK04.FK04_GetComboSelectIndex(Me.cboFbTakoFl, CStr(2), True, 0, 0)
            FK04.FK04_GetComboSelectIndex(Me.cboFbTesuryoFl, CStr(0), True, 0, 0)
            Me.txtFbTesuryo.Value = 0
            FK04.FK04_GetComboSelectIndex(Me.cboFbFuriHouFl, CStr(0), True, 0, 0)
        End If

        Me.txtKaisyuCdTudo.ReadOnly = lockStatus
        Me.txtKaisyuCdTudo.TabStop = tabStopStatus

        ' The closing day and collection code 1 are locked or unlocked here only in monthly mode.
        ' In per-transaction mode they stay locked by the radio handler whatever the parent flag
        ' is.
        If Me.radSimeTuki.Checked Then
            Me.cboSimeYmd1.ReadOnly = lockStatus
            Me.cboSimeYmd1.TabStop = tabStopStatus
            Me.txtKaisyuCd1.ReadOnly = lockStatus
            Me.txtKaisyuCd1.TabStop = tabStopStatus
        End If

        Me.txtYayoiHjo.ReadOnly = lockStatus

        Me.txtBugyoTorisk.ReadOnly = lockStatus

        Me.txtDaijinHjo.ReadOnly = lockStatus

        '税計算区分
        Me.cboTaxProcFl.ReadOnly = lockStatus
        Me.cboTaxProcFl.TabStop = tabStopStatus

        '確定金額端数区分
        Me.cboKngHsuFl.ReadOnly = lockStatus
        Me.cboKngHsuFl.TabStop = tabStopStatus

        '税額端数区分
        Me.cboTaxHsuFl.ReadOnly = lockStatus
        Me.cboTaxHsuFl.TabStop = tabStopStatus

        '仕入先種別
        Me.cboSirskSyubetu.ReadOnly = lockStatus
        Me.cboSirskSyubetu.TabStop = tabStopStatus

        '手数料区分
        Me.cboTesuuryoFl.ReadOnly = lockStatus
        Me.cboTesuuryoFl.TabStop = tabStopStatus

        '手形サイト
        Me.txtTegataSite.ReadOnly = lockStatus
        Me.txtTegataSite.TabStop = tabStopStatus

        '口座コード
        Me.txtKozaCd.ReadOnly = lockStatus
        Me.txtKozaCd.TabStop = tabStopStatus

        '相殺仕入先コード（FB）
        Me.txtSousaiTokskCd.ReadOnly = lockStatus
        Me.txtSousaiTokskCd.TabStop = tabStopStatus

        '②現掛費区分
        Me.cboGenkakeFl.ReadOnly = lockStatus
        Me.cboGenkakeFl.TabStop = tabStopStatus


        Me.txtFbBankCd.ReadOnly = lockStatus              '銀行コード
        Me.txtFbBankNm.ReadOnly = lockStatus              '銀行名
        Me.txtFbBankkn.ReadOnly = lockStatus              '銀行カナ

        Me.txtFbSitenCd.ReadOnly = lockStatus             '銀行支店コード
        Me.txtFbSitenNm.ReadOnly = lockStatus             '支店名
        Me.txtFbSitenKn.ReadOnly = lockStatus             '支店カナ

        Me.txtFbKozaNo.ReadOnly = lockStatus              '振込先口座番号
        Me.cboFbKozaSyu.ReadOnly = lockStatus             '口座種類
        Me.txtFbKozaKn.ReadOnly = lockStatus              '口座カナ


        Me.cboFbTakoFl.ReadOnly = lockStatus              '他行手数料負担区分
        Me.cboFbTesuryoFl.ReadOnly = lockStatus           '手数料区分
        Me.txtFbTesuryo.ReadOnly = lockStatus             '手数料
        Me.cboFbFuriHouFl.ReadOnly = lockStatus           '振込区分

    End Sub

    'サブＧＭＥＮの各コントロールのデータ更新フラグの初期化を行う

    Private Sub InitKobetuModified()
        Call InitContainerModified(Me.pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' Recurses only into Panel and GroupBox. Check boxes, radio buttons and other containers keep
    ''' their modified state.
    ''' </summary>
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        Dim wkControl As Control
        Dim errMsg As String = ""

        Try
            For Each wkControl In PI_Container.Controls
                Select Case True
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcTextBox
                        CType(wkControl, GrapeCity.Win.Editors.GcTextBox).Modified = False
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcNumber
                        CType(wkControl, GrapeCity.Win.Editors.GcNumber).Modified = False
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcDateTime
                        CType(wkControl, GrapeCity.Win.Editors.GcDateTime).Modified = False
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcComboBox
                        CType(wkControl, GrapeCity.Win.Editors.GcComboBox).Modified = False
                    Case TypeOf wkControl Is Panel OrElse TypeOf wkControl Is GroupBox
                        Call InitContainerModified(wkControl)
                    Case Else

                End Select
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Function CreateSeiqSimString(ByVal PI_ShaSimYmd As String _
                                         , ByVal PI_ShaFl As Integer) As String
        ' A blank or whitespace-only date shows the "not yet closed" text. Otherwise the first 8
        ' characters are read as year, month and day, for example "12345678" becomes "1234/56/78".
        ' PI_ShaFl does not change the result.
        If Trim(PI_ShaSimYmd) = "" Then
            CreateSeiqSimString = "最終締切　未締処理"
        Else
            If PI_ShaFl = 1 Then
                CreateSeiqSimString = "最終締切　" _
                                        & Microsoft.VisualBasic.Left(PI_ShaSimYmd, 4) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 5, 2) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 7, 2)
            Else
                CreateSeiqSimString = "最終締切　" _
                                        & Microsoft.VisualBasic.Left(PI_ShaSimYmd, 4) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 5, 2) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 7, 2)

            End If
        End If
    End Function

    '一覧のコンボボックスに表示する文字列を生成する
    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String
        Dim sh As SheetView = Me.spdMaster.ActiveSheet

        ' 0 in column 36 means monthly closing. "{0, 2}" right-aligns the day in two characters,
        ' so "5" becomes " 5" and rows line up in the list.
        If CInt(sh.Cells(PI_Row, 36).Value) = 0 Then
            CreateSimeTypeString = "月締 "
            CreateSimeTypeString = CreateSimeTypeString & String.Format("{0, 2}", sh.Cells(PI_Row, 40).Text) & "日締め" _
                                                        & " " _
                                                        & "決済方法:" _
                                                        & sh.Cells(PI_Row, 41).Text
        Else
            CreateSimeTypeString = "都度支払 " _
                              & "決済方法:" _
                              & sh.Cells(PI_Row, 38).Text
        End If
        sh = Nothing
    End Function
    Private Sub ShowSimeTypeSubGamen()
        Dim wkFrmSub As New FRM_M42_003
        Dim errMsg As String = ""

        Try
            '   各sub画面に値を渡す
            With Me.spdMaster.ActiveSheet

                '締め処理区分
                wkFrmSub.m_SIME_TYPE = .Cells(m_curRow, 36).Value

                '回収コード（都度）
                wkFrmSub.m_KAISYU_CD_TUDO = .Cells(m_curRow, 38).Text
                wkFrmSub.m_KAISYU_NM_TUDO = .Cells(m_curRow, 39).Text

                '締日1
                wkFrmSub.m_SIME_YMD1 = .Cells(m_curRow, 40).Value

                '回収コード1
                wkFrmSub.m_KAISYU_CD1 = .Cells(m_curRow, 41).Text
                wkFrmSub.m_KAISYU_NM1 = .Cells(m_curRow, 42).Text

            End With

            If wkFrmSub.ShowDialog() = DialogResult.OK Then
                With Me.spdMaster.ActiveSheet
                    '   一覧更新
                    .Cells(m_curRow, 36).Value = wkFrmSub.m_SIME_TYPE
                    .Cells(m_curRow, 38).Text = wkFrmSub.m_KAISYU_CD_TUDO
                    .Cells(m_curRow, 39).Text = wkFrmSub.m_KAISYU_NM_TUDO
                    .Cells(m_curRow, 40).Text = wkFrmSub.m_SIME_YMD1
                    .Cells(m_curRow, 41).Text = wkFrmSub.m_KAISYU_CD1
                    .Cells(m_curRow, 42).Text = wkFrmSub.m_KAISYU_NM1

                    '一覧用コンボ変更
                    Me.cboItiranCombo.Items.RemoveAt(0)
                    Me.cboItiranCombo.Items.Insert(0, New GrapeCity.Win.Editors.ListItem( _
                                                        New GrapeCity.Win.Editors.SubItem(CreateSimeTypeString(m_curRow), "", ContentAlignment.MiddleLeft, False, True)))
                    Me.cboItiranCombo.Items(Me.cboItiranCombo.Items.Count - 1).Tag = "0"
                    Me.cboItiranCombo.SelectedIndex = 0

                    .Cells(m_curRow, 37).Text = Me.cboItiranCombo.Text

                    '   一覧用更新フラグをセット
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    '   一覧用キー項目行色変更
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    Call SubChangeMode(MyMode.ItiranChanged)

                End With

            Else
                ' On cancel the grid combo returns to item 0, the summary, so the dialog is not
                ' left as the selected entry. m_curEditor must be a GcComboBox here, otherwise the
                ' cast fails and is reported by the handler below.
                CType(Me.m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message _
                     & ControlChars.CrLf _
                     & ControlChars.CrLf _
                     & st.GetMethod.ReflectedType.ToString _
                     & ControlChars.CrLf _
                     & st.GetMethod.Name
        Finally
            ' The dialog is disposed on every path, including when copying values to or from it
            ' fails.
            wkFrmSub.Dispose()
            wkFrmSub = Nothing

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '該当名称変換
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        Me.lblCurrentName.Text = _
        Me.spdMaster.ActiveSheet.Cells(PI_Row, 2).Text _
        & " " _
        & Me.spdMaster.ActiveSheet.Cells(PI_Row, 3).Text _
        & " " _
        & Me.spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub

    Private Sub cboKeisyoNm_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItiranKeisyoNm.Validated, cboKeisyoNm.Validated
        Dim wkCombo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        ' The trimmed text is written back so the combo and the hidden text box hold the same
        ' value.
        Me.txtKeisyoNm.Text = Trim(wkCombo.Text)
        wkCombo.Text = Me.txtKeisyoNm.Text
    End Sub

    Private Sub cboKeisyoNm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboItiranKeisyoNm.KeyPress, cboKeisyoNm.KeyPress
        Dim wkCombo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        ' A full-width space opens or closes the drop-down list instead of being typed into the
        ' text.
        If e.KeyChar = "　" Then
            e.Handled = True
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

    Private Sub chkOyaFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkOyaFl.CheckedChanged
        Dim errMsg As String = ""

        Try
            ' The lock state must be applied before the change is flagged. The modified handler is
            ' reused to mark the record as edited.
            Call SetStatusOyaIzonKoumoku(Me.chkOyaFl.Checked)
            Call txtCd_ModifiedChanged(sender, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub chkFbFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkFbFl.CheckedChanged
        Dim errMsg As String = ""

        Try
            ' Toggling the transfer flag counts as an edit, the same as a text change.
            Call txtCd_ModifiedChanged(sender, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub cboTesuuryoFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTesuuryoFl.SelectedIndexChanged
        ' 手数料区分="1"時に④手数料区分ｺﾝﾎﾞ="1"時  ＝＞手数料編集可能
        '                                 "0"時  ＝＞手数料編集不可能
        '                  "0"時             ＝＞手数料編集不可能
        If CType(m_listTesuuryoFl.Item(cboTesuuryoFl.SelectedIndex).value, Integer) = 1 Then '1の時は編集可能にする
            Me.cboFbTesuryoFl.ReadOnly = False
            Me.cboFbTesuryoFl.TabStop = True
            If CType(m_listFbTesuryoFl.Item(cboFbTesuryoFl.SelectedIndex).value, Integer) = 1 Then
                Me.txtFbTesuryo.ReadOnly = False
                Me.txtFbTesuryo.TabStop = True
            Else
                Me.txtFbTesuryo.ReadOnly = True
                Me.txtFbTesuryo.TabStop = False
                Me.txtFbTesuryo.Value = 0
            End If
        Else
            Me.cboFbTesuryoFl.ReadOnly = True
            Me.cboFbTesuryoFl.TabStop = False
            ' Setting index 0 also raises cboFbTesuryoFl_SelectedIndexChanged, which locks and
            ' zeroes the fee a second time.
            Me.cboFbTesuryoFl.SelectedIndex = 0
            Me.txtFbTesuryo.ReadOnly = True
            Me.txtFbTesuryo.TabStop = False
            Me.txtFbTesuryo.Value = 0
        End If

    End Sub

    Private Sub cboFbTesuryoFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFbTesuryoFl.SelectedIndexChanged
        ' This compares the combo's index, not its list value. Index 1 opens fee entry, index 0
        ' locks the fee and zeroes it, and any other index leaves the fee field as it is.
        If CStr(cboFbTesuryoFl.SelectedIndex) = "1" Then
            Me.txtFbTesuryo.ReadOnly = False
            Me.txtFbTesuryo.TabStop = True
        ElseIf CStr(cboFbTesuryoFl.SelectedIndex) = "0" Then
            Me.txtFbTesuryo.ReadOnly = True
            Me.txtFbTesuryo.TabStop = False
            Me.txtFbTesuryo.Value = 0
        End If

    End Sub

    '条件詳細を指定されたサイズに変更します
    Private Sub btnJokenSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        Dim pnl As Panel

        ' A height of 20 is the collapsed state. Both panels grow or shrink by the difference, so
        ' with m_grpSyosaiHeight = 120 each panel changes by 100.
        If Me.grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            pnl = Me.pnlItiranHead
            pnl.Height = pnl.Height + (m_grpSyosaiHeight - 20)
            pnl = Me.pnlItiranJoken
            pnl.Height = pnl.Height + (m_grpSyosaiHeight - 20)

        Else

            grpJokenSyosai.Height = 20

            pnl = Me.pnlItiranHead
            pnl.Height = pnl.Height - (m_grpSyosaiHeight - 20)
            pnl = Me.pnlItiranJoken
            pnl.Height = pnl.Height - (m_grpSyosaiHeight - 20)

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
