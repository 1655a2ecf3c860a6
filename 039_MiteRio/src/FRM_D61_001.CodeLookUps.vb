' Looks up and checks the codes typed into the form's key and header fields: sales slip, customer,
' delivery destination, item, warehouse and staff. It also handles the repair-state radio buttons,
' the repair-destination reference dialog, the function keys and the field limits. Each code field
' works the same way. Space or F4 calls an FK02_Search_* function, and a result of 0 counts as a
' match. The matched record is read from a shared gusrFK02_* structure and copied into a form
' field such as m_Hin and into the text boxes. Validating repeats the lookup for typed text and
' clears the dependent fields when it fails. The Modified flag gates every Validating handler and
' is reset afterwards, so a value set by code is not looked up again. m_Target holds the sales
' data number, stock flag and repair state that these handlers set.
Option Explicit On

Imports System.Reflection
Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VB = Microsoft.VisualBasic
Imports FarPoint.CalcEngine

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

    '右入力欄テキストProperty確定後処理：売上伝票番号
    Private Sub txtUriDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUriDenNo.Validating

        Const THIS_METHOD_NAME As String = CLASS_NAME & ".txtUriDenNo_Validating"

        Dim ret As Integer

        Dim wMsg As String = ""

        ' Receives the header rows that match the slip number; the return code, not the list,
        ' decides whether the fields are filled or cleared.
        Dim wList As New List(Of CLS_D11_Uri.gtypUriHd)

        ' Only a user edit triggers the search; if the text is unchanged, the shown fields and
        ' m_Target.URI_DATA_NO stay as they were.
        If txtUriDenNo.Modified = False Then
            Exit Sub
        End If

        '売上伝票番号から売上伝票情報を検索する。
        If txtUriDenNo.Text <> "" Then

            ' The search condition lives on m_clsUri and is reused, so Initialize drops conditions
            ' left over from earlier searches. Setting the from and to numbers to the same text
            ' makes the search an exact match.
            With m_clsUri.m_Joken
                .Initialize()
                .DenNo_Fr = txtUriDenNo.Text
                .DenNo_To = txtUriDenNo.Text
                ' Sorting by slip date, then data number, both descending, puts the newest slip at
                ' index 0. That slip is used unless the reference screen picks another.
                .OrderBy = "D11.DEN_YMD DESC, D11.DATA_NO DESC"
            End With

            'ヘッダーデータ取得
            ret = m_clsUri.GetDenpyoLst(wList, wMsg, True)

            If ret = RetCode.OK Then
                ' Index into wList of the slip to use. It stays 0 when only one slip matches, so a
                ' single hit always takes the first row.
                Dim w売上No参照 As Integer = 0

                '売上No 重複した場合複数伝票が存在する場合には参照画面を表示する
                If wList.Count > 1 Then
                    ' Several slips can share a number, so the reference screen gets the list and
                    ' this index variable. Whatever index it leaves is used below, and 0 means the
                    ' newest slip.
                    Call ShowSansyoForUriNo(wList, w売上No参照)
                End If

                With wList(w売上No参照)

                    ' The slip number is written back from the header record, and the customer and
                    ' delivery fields are copied from it. The fax field is always blanked here
                    ' rather than filled.
                    txtUriDenNo.Text = CType(.DEN_NO, String)

                    txtTokskCd.Text = .TOKSK_CD
                    lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                    txtNounyuCd.Text = .NOUNYU_CD
                    txtNounyuNm1.Text = .NOUNYU_NM1
                    txtNounyuNm2.Text = .NOUNYU_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    txtFaxNo.Text = ""
                    txtGotantou.Text = .GOTANTOU

                End With

                ' Links the target record to the chosen slip's data number; every path that takes
                ' no slip resets it to 0.
                m_Target.URI_DATA_NO = wList(w売上No参照).DATA_NO
            Else

                ' SyoriNG gets a fixed "not found" message here; any other failure shows wMsg from
                ' GetDenpyoLst after the clearing below, so each failure shows exactly one
                ' message.
                If ret = RetCode.SyoriNG Then
                    wMsg = "入力した売上伝票Noは存在しません。"
                    MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                '画面クリア
                txtUriDenNo.Text = ""
                ' The clearing also blanks the slip number itself, so a number that found nothing
                ' is not left on screen.
                txtTokskCd.Text = ""
                lblTokskNm.Text = ""
                txtNounyuCd.Text = ""
                txtNounyuNm1.Text = ""
                txtNounyuNm2.Text = ""
                txtPostNo.Text = ""
                txtAdr1.Text = ""
                txtAdr2.Text = ""
                txtTelNo.Text = ""
                txtFaxNo.Text = ""
                txtGotantou.Text = ""

                m_Target.URI_DATA_NO = 0
                If ret <> RetCode.SyoriNG Then
                    MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If
        Else
            '画面クリア
            txtUriDenNo.Text = ""
            ' An emptied slip number clears the same fields and the data number with no search and
            ' no message.
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""
            txtNounyuCd.Text = ""
            txtNounyuNm1.Text = ""
            txtNounyuNm2.Text = ""
            txtPostNo.Text = ""
            txtAdr1.Text = ""
            txtAdr2.Text = ""
            txtTelNo.Text = ""
            txtFaxNo.Text = ""
            txtGotantou.Text = ""
            m_Target.URI_DATA_NO = 0
        End If

        ' Reset last, after all the Text assignments above, so the next Validating skips the
        ' search until the user edits again.
        txtUriDenNo.Modified = False

    End Sub

    '右入力欄テキストKeyDown後処理：納入先コード
    Private Sub txtNounyuCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuCd.KeyDown

        '変数宣言
        Dim wknskInitJoken As typNounyuKnskInitJoken = New typNounyuKnskInitJoken
        ' Copy of the typed text taken before the search; it is handed over through
        ' gusrFK02_NounyuCdTop.
        Dim wNounyuCdTop As String

        wNounyuCdTop = txtNounyuCd.Text

        Select Case e.KeyCode
            Case Keys.Enter '「Enter」キー押下時

                ' Not e.Shift is passed as the direction, so Shift+Enter moves focus the other
                ' way. Handled stops further processing of the key.
                Com09.SetFocusToNextControl(Me, sender, Not e.Shift, sender.TabStop, True)
                e.Handled = True

            Case Keys.Space, Keys.F4

                ' Space and F4 are consumed only on an editable field; on a read-only field the
                ' key passes through unhandled.
                If txtNounyuCd.ReadOnly = False Then

                    e.Handled = True

                    ' Initialize sets the customer and business codes passed to the search. The
                    ' picked record is then read from gusrFK02_Nounyu, not from the return value.
                    wknskInitJoken.Initialize()

                    '共通項目をプロパティにセットする
                    gusrFK02_NounyuCdTop = wNounyuCdTop

                    If FK02_Search_Nounyusaki(wknskInitJoken.TokskCd, txtNounyuCd.Text, True, FK02Siyokbn.SiyoOn, wknskInitJoken.JigyouCd) = 0 Then

                        ' Compared before the text is overwritten: a code different from the one
                        ' typed means the record changes, so the update button becomes usable.
                        If txtNounyuCd.Text <> gusrFK02_Nounyu.NOUNYU_CD Then
                            '前コントロールの値をクリアした場合
                            ChangeKosinBtnStateToCanUse()

                        End If

                        With gusrFK02_Nounyu

                            txtNounyuCd.Text = .NOUNYU_CD
                            ' Cleared right after the code is set so the following Validating does
                            ' not look the same code up a second time.
                            txtNounyuCd.Modified = False
                            txtNounyuNm1.Text = .NOUNYU_NM1
                            txtNounyuNm2.Text = .NOUNYU_NM2
                            txtPostNo.Text = .POST_NO
                            txtAdr1.Text = .ADR1
                            txtAdr2.Text = .ADR2
                            txtTelNo.Text = .TELNO
                            txtFaxNo.Text = .FAXNO

                        End With

                    End If

                End If

        End Select

    End Sub

    '右入力欄テキストValidating後処理：納入先コード
    Private Sub txtNounyuCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNounyuCd.Validating

        If txtNounyuCd.Modified = True Then

            If txtNounyuCd.Text <> "" Then

                '共通項目をプロパティにセットする：納入先コード
                If FK02_Search_Nounyusaki("", txtNounyuCd.Text, False, FK02Siyokbn.SiyoOn, "") = 0 Then

                    With gusrFK02_Nounyu
                        txtNounyuCd.Text = .NOUNYU_CD
                        txtNounyuNm1.Text = .NOUNYU_NM1
                        txtNounyuNm2.Text = .NOUNYU_NM2
                        txtPostNo.Text = .POST_NO
                        txtAdr1.Text = .ADR1
                        txtAdr2.Text = .ADR2
                        txtTelNo.Text = .TELNO
                        txtFaxNo.Text = .FAXNO
                    End With

                Else
                    txtNounyuCd.Text = ""
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtTelNo.Text = ""
                    txtFaxNo.Text = ""
                End If

            Else

                ' An emptied code asks before clearing. Answering No keeps the name, address and
                ' phone fields while the code itself stays blank.
                If MessageBox.Show("コード以外の納入先情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                    '画面クリア
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtTelNo.Text = ""
                    txtFaxNo.Text = ""

                End If

            End If

            ' Reset in every branch of an edit, including a No answer, so the question is not
            ' asked again until the next edit.
            txtNounyuCd.Modified = False

        End If

    End Sub

    '右入力欄テキストKeyDown後処理：得意先コード
    Private Sub txtTokskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown

        Dim wcantSaki_TokskCdTop As String

        wcantSaki_TokskCdTop = txtTokskCd.Text

        Select Case e.KeyCode
            Case Keys.Enter '「Enter」キー押下時

                ' Enter is acted on only if no earlier handler has already marked it handled, so a
                ' consumed key does not move focus again.
                If e.Handled = False Then
                    Com09.SetFocusToNextControl(Me, sender, Not e.Shift, sender.TabStop, True)
                    e.Handled = True
                End If

            Case Keys.Space, Keys.F4

                If txtTokskCd.ReadOnly = False Then

                    e.Handled = True

                    '共通項目をプロパティにセットする
                    gusrFK02_TokskCdTop = wcantSaki_TokskCdTop

                    ' On a match the customer is kept in m_Toksk, and the form enters the second
                    ' add stage through SubModeAdd_2. Only this search path does that; typing a
                    ' code and leaving the field does not.
                    If FK02_Search_Toksk(txtTokskCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then

                        If txtTokskCd.Text <> gusrFK02_Toksk.TOKSK_CD Then
                            '前コントロールの値をクリアした場合
                            ChangeKosinBtnStateToCanUse()

                        End If

                        m_Toksk = gusrFK02_Toksk

                        With m_Toksk
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            ' Name 1 and name 2 are joined with a space, so for names "A" and ""
                            ' the label shows "A ".
                            lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                        End With

                        '2苗登録モード開始へ
                        SubModeAdd_2()

                    End If

                End If

        End Select

    End Sub

    '右入力欄テキストValidating後処理：得意先コード
    Private Sub txtTokskCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating

        If txtTokskCd.Modified = True Then

            If txtTokskCd.Text <> "" Then

                '共通項目をプロパティにセットする
                If FK02_Search_Toksk(txtTokskCd.Text, False, FK02Siyokbn.SiyoOn, "") = 0 Then

                    m_Toksk = gusrFK02_Toksk

                    With m_Toksk
                        txtTokskCd.Text = .TOKSK_CD
                        lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                    End With

                Else
                    ' A failed lookup clears the code and name, but m_Toksk keeps whatever record
                    ' was chosen before.
                    txtTokskCd.Text = ""
                    lblTokskNm.Text = ""
                End If

            Else
                txtTokskCd.Text = ""
                lblTokskNm.Text = ""
            End If

            txtTokskCd.Modified = False
        End If

    End Sub

    '右入力欄テキストValidated後処理：伝票日付
    Private Sub txtDenYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated

        Const THIS_METHOD_NAME As String = CLASS_NAME & "txtDenYmd_Validated"

        ' Runs in Validated, after validation has passed, and only when the date was edited.
        If txtDenYmd.Modified Then

            ' The date is used only in screen state 4. In other states Modified stays True, so the
            ' edit is acted on at a later Validated once the state is 4.
            If m_GamenState = 4 Then

                ' A blank slip date leaves the repair start date unchanged, but ResetKjnDate below
                ' still receives the blank text.
                If txtDenYmd.Text.Trim() <> "" Then

                    '本入力欄：修理開始日付の日付
                    With txtRepYmdFr
                        .Text = txtDenYmd.Text
                        ' Marked unedited so the repair start field treats the copied date as set
                        ' by code, not typed.
                        .Modified = False
                    End With

                End If

                ResetKjnDate(txtDenYmd.Text, True, True)

                txtDenYmd.Modified = False

            End If

        End If

    End Sub

    '右入力欄テキストKeyDown後処理：品コード
    Private Sub txtHinCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHinCd.KeyDown

        ' Enter jumps by GoTo to the label block inside this case; the Space/F4 branch exits
        ' before it reaches that block.
        Select Case e.KeyCode
            Case Keys.Enter '「Enter」キー押下時
                GoTo txtHinCd_KeyDown_Exit

            Case Keys.Space, Keys.F4

                If txtHinCd.ReadOnly = False Then

                    e.Handled = True

                    ' Every item lookup in this file passes the same fixed arguments: the business
                    ' code m_sKnskInitJigyouCd and 0, -1, 0, 0.
                    If FK02_Search_Hin(txtHinCd.Text, True, FK02Siyokbn.SiyoOn, "", "", m_sKnskInitJigyouCd, 0, -1, 0, 0) = 0 Then

                        If txtHinCd.Text <> gusrFK02_Hin.HIN_CD Then
                            '前コントロールの値をクリアした場合
                            ChangeKosinBtnStateToCanUse()
                        End If

                        m_Hin = gusrFK02_Hin

                        With m_Hin
                            txtHinCd.Text = .HIN_CD
                            txtHinCd.Modified = False
                            Me.lblHinNm1.Text = .HIN_NM
                            Me.lblHinNm2.Text = .HIN_NM2
                        End With
                        ' The item's stock flag is cast to genmZaikoYouhi and stored on m_Target,
                        ' so the target record follows the chosen item.
                        m_Target.ZAIKO_YOUHI = CType(m_Hin.ZAIKO_YOUHI, genmZaikoYouhi)

                        ' Validating is called directly with Nothing for e. Modified was just set
                        ' False, so it returns without a second lookup.
                        Call txtHinCd_Validating(txtHinCd, Nothing)

                    End If
                End If
                Exit Sub

txtHinCd_KeyDown_Exit:
                ' From Enter, an empty item code opens the search, while a filled one just moves
                ' focus on.
                If Trim(Me.txtHinCd.Text) = "" Then

                    e.Handled = True

                    If FK02_Search_Hin(txtHinCd.Text, True, FK02Siyokbn.SiyoOn, "", "", m_sKnskInitJigyouCd, 0, -1, 0, 0) = 0 Then

                        If txtHinCd.Text <> gusrFK02_Hin.HIN_CD Then
                            '前コントロールの値をクリアした場合
                            ChangeKosinBtnStateToCanUse()
                        End If

                        m_Hin = gusrFK02_Hin

                        With m_Hin
                            txtHinCd.Text = .HIN_CD
                            txtHinCd.Modified = False
                            Me.lblHinNm1.Text = .HIN_NM
                            Me.lblHinNm2.Text = .HIN_NM2
                        End With

                        m_Target.ZAIKO_YOUHI = CType(m_Hin.ZAIKO_YOUHI, genmZaikoYouhi)

                        Call txtHinCd_Validating(txtHinCd, Nothing)

                    End If
                End If

                ' Focus moves on after Enter whether an item was picked, the search found nothing,
                ' or a code was already there.
                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, Not e.Shift, sender.TabStop, True)

        End Select

    End Sub

    '右入力欄テキストValidating後処理：品コード
    Private Sub txtHinCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHinCd.Validating

        If txtHinCd.Modified Then
            If txtHinCd.Text <> "" Then
                '共通項目をプロパティにセットする
                If FK02_Search_Hin(txtHinCd.Text, False, FK02Siyokbn.SiyoOn, "", "", m_sKnskInitJigyouCd, 0, -1, 0, 0) = 0 Then
                    m_Hin = gusrFK02_Hin
                    With m_Hin
                        txtHinCd.Text = .HIN_CD
                        lblHinNm1.Text = .HIN_NM
                        lblHinNm2.Text = .HIN_NM2
                    End With
                    m_Target.ZAIKO_YOUHI = CType(m_Hin.ZAIKO_YOUHI, genmZaikoYouhi)
                Else
                    ' A failed lookup resets m_Hin and sets the stock flag to NotNeed, so no
                    ' earlier item stays attached to the target.
                    m_Hin.Initialize()
                    txtHinCd.Text = ""
                    lblHinNm1.Text = ""
                    lblHinNm2.Text = ""
                    m_Target.ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
                End If
            Else
                ' Emptying the code has the same effect as a failed lookup.
                m_Hin.Initialize()
                txtHinCd.Text = ""
                lblHinNm1.Text = ""
                lblHinNm2.Text = ""
                m_Target.ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
            End If

            txtHinCd.Modified = False

        End If

    End Sub

    '右入力欄テキストKeyDown後処理：倉庫コード
    Private Sub txtSoukoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSoukoCd.KeyDown

        ' A read-only field returns before any key handling, so here even Enter leaves focus where
        ' it is.
        If txtSoukoCd.ReadOnly = True Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter '「Enter」キー押下時
                GoTo txtSoukoCd_KeyDown_Exit

            Case Keys.Space, Keys.F4

                If txtSoukoCd.ReadOnly = False Then

                    e.Handled = True

                    If FK02_Search_Souko(txtSoukoCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then

                        If txtSoukoCd.Text <> gusrFK02_Souko.SOUKO_CD Then
                            '前コントロールの値をクリアした場合
                            ChangeKosinBtnStateToCanUse()
                        End If

                        m_Souko = gusrFK02_Souko

                        With m_Souko
                            txtSoukoCd.Text = .SOUKO_CD
                            txtSoukoCd.Modified = False
                            lblSoukoNm.Text = .SOUKO_NM
                        End With

                        ' As with the item field, Validating finds Modified already False and does
                        ' no further lookup.
                        Call txtSoukoCd_Validating(txtSoukoCd, Nothing)

                    End If
                End If
                Exit Sub

txtSoukoCd_KeyDown_Exit:

                '納入先から遷移と品コードでEnterキーの場合
                e.Handled = True

                ' Enter opens the warehouse search only when both the sales slip number and the
                ' warehouse code are empty; otherwise it just moves focus.
                If Trim(Me.txtUriDenNo.Text) = "" Then
                    If Trim(Me.txtSoukoCd.Text) = "" Then
                        If FK02_Search_Souko(txtSoukoCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then
                            If txtSoukoCd.Text <> gusrFK02_Souko.SOUKO_CD Then
                                '前コントロールの値をクリアした場合
                                ChangeKosinBtnStateToCanUse()
                            End If

                            m_Souko = gusrFK02_Souko

                            With m_Souko
                                txtSoukoCd.Text = .SOUKO_CD
                                txtSoukoCd.Modified = False
                                lblSoukoNm.Text = .SOUKO_NM
                            End With

                            Call txtSoukoCd_Validating(txtSoukoCd, Nothing)
                        End If
                    End If
                End If

                ' Reached on every Enter, after the optional search.
                Com09.SetFocusToNextControl(Me, sender, Not e.Shift, sender.TabStop, True)

        End Select

    End Sub

    '右入力欄テキストValidating後処理：倉庫コード
    Private Sub txtSoukoCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSoukoCd.Validating

        If txtSoukoCd.Modified Then
            If txtSoukoCd.Text <> "" Then
                '共通項目をプロパティにセットする
                If FK02_Search_Souko(txtSoukoCd.Text, False, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then
                    m_Souko = gusrFK02_Souko

                    With m_Souko
                        txtSoukoCd.Text = .SOUKO_CD
                        lblSoukoNm.Text = .SOUKO_NM
                    End With
                Else
                    ' Failure or an empty code resets m_Souko and blanks the code and name.
                    m_Souko.Initialize()
                    txtSoukoCd.Text = ""
                    lblSoukoNm.Text = ""
                End If
            Else
                m_Souko.Initialize()
                txtSoukoCd.Text = ""
                lblSoukoNm.Text = ""
            End If
            txtSoukoCd.Modified = False
        End If

    End Sub

    '右入力欄テキストKeyDown後処理：担当者コード
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter '「Enter」キー押下時

                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, Not e.Shift, sender.TabStop, True)

            Case Keys.Space, Keys.F4

                If txtTanCd.ReadOnly = False Then

                    e.Handled = True
                    ' On a match the staff name and business name labels are filled, and
                    ' Validating is then called with Modified already False.
                    If FK02_Search_Tanto(txtTanCd.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then

                        If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
                            '前コントロールの値をクリアした場合
                            ChangeKosinBtnStateToCanUse()
                        End If

                        m_Tanto = gusrFK02_Tanto

                        With m_Tanto
                            txtTanCd.Text = .TAN_CD
                            txtTanCd.Modified = False
                            Me.lblTanRm.Text = .TAN_RM
                            Me.lblJigyouRm.Text = .JIGYOU_RM
                        End With

                        Call txtTanCd_Validating(txtTanCd, Nothing)

                    End If
                End If

        End Select

    End Sub

    '右入力欄テキストValidating後処理：担当者コード
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        If txtTanCd.Modified Then
            If txtTanCd.Text <> "" Then
                '共通項目をプロパティにセットする
                If FK02_Search_Tanto(txtTanCd.Text, False, FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    m_Tanto = gusrFK02_Tanto
                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                Else
                    ' Failure or an empty code resets m_Tanto and blanks the code and both labels.
                    m_Tanto.Initialize()
                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""
                End If
            Else
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""

            End If
            txtTanCd.Modified = False
        End If

    End Sub

    'KeyPress後処理：追加検索COMBO
    Private Sub cboEditableType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' ChrW(&H3000) is the full-width space. Typing it toggles the dropdown instead of entering
        ' text, and the sender is cast to Ctl_GcColorCombo.
        If CType(e.KeyChar, String) = ChrW(&H3000) Then
            e.Handled = True

            With CType(sender, Ctl_GcColorCombo)
                '全角スペースならドロップ表示
                .DroppedDown = Not .DroppedDown
            End With
        End If

    End Sub

    ''' <summary>
    ''' Maps the clicked radio button to a repair state by comparing control names. Any sender not
    ''' matching the first three names, radRepMaint_End among them, maps to Sumi.
    ''' </summary>
    Private Sub radSyuriState_Click(sender As Object, e As EventArgs) _
    Handles radReserve.Click, radRepair.Click, radMaint.Click, radRepMaint_End.Click

        Const THIS_METHOD_NAME As String = CLASS_NAME & ".radSyuriState_Click"

        Dim wMsg As String = ""

        Try

            Dim wSyuriState As genmSyuriState
            Select Case DirectCast(sender, Control).Name
                Case radReserve.Name
                    wSyuriState = genmSyuriState.Yoyaku
                Case radRepair.Name
                    wSyuriState = genmSyuriState.Syuri
                Case radMaint.Name
                    wSyuriState = genmSyuriState.Maintenance
                Case Else  '完了
                    wSyuriState = genmSyuriState.Sumi
            End Select
            ' Only a real change of state marks the update button usable, so clicking the button
            ' that is already selected changes nothing.
            If m_Target.SYURI_STATE <> wSyuriState Then
                m_Target.SYURI_STATE = wSyuriState
                ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method; Finally shows it only when set.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 参照ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click

        Const THIS_METHOD_NAME As String = CLASS_NAME & ".btnSansyo_Click"

        Dim wMsg As String = ""
        Dim wFrm As FRM_D61_002 = Nothing
        Dim wSelLst As New List(Of gtypFK03Syu)
        Dim wJoken As gtypFK03SyuInitialCond

        Try
            wSelLst.Clear()

            'フォーム表示部の変数初期化
            FK03Syu.m_SansyoInfo.Initialize()

            'フォームを開く
            wFrm = New FRM_D61_002(wJoken)

            ' The dialog opens with the current item code and item name already filled in.
            With wFrm
                .txtHinCd.Text = txtHinCd.Text  '品コード
                .lblHinRm.Text = lblHinNm1.Text '品名
            End With

            'フォームの表示
            wFrm.ShowDialog(Me)

            ' Called after the modal dialog closes. A negative result exits at once, skipping the
            ' copy, and Finally still disposes the form.
            If FK01.FK01_FncToTopGamen(Me.Handle, wMsg) < 0 Then
                Exit Sub
            End If

            ' Only the first selected row is used. Its repair destination fields are copied, and
            ' the update button is enabled.
            If FK03Syu.m_SansyoInfo.IsSelected Then '選択された場合
                wSelLst = FK03Syu.m_SansyoInfo.SelLst
                txtRepNm1.Text = wSelLst(0).SYRSK_NM1
                txtRepNm2.Text = wSelLst(0).SYRSK_NM2
                txtPostNo_Rep.Text = wSelLst(0).SYRSK_POST_NO
                txtAdr1_Rep.Text = wSelLst(0).SYRSK_ADR1
                txtAdr2_Rep.Text = wSelLst(0).SYRSK_ADR2
                txtTelNo_Rep.Text = wSelLst(0).SYRSK_TELNO
                txtFaxNo_Rep.Text = wSelLst(0).SYRSK_FAXNO
                txtGotantou_Rep.Text = wSelLst(0).SYRSK_GOTANTOU

                ChangeKosinBtnStateToCanUse()
            End If

            ' Disposed and set to Nothing on the normal path, so Finally skips a second dispose.
            wFrm.Dispose()
            wFrm = Nothing
            Com09.SetFocusToNextControl(Me, btnSansyo, True, btnSansyo.TabStop, True)


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name

        Finally
            ' On the error or early-exit path the form is disposed here. Any exception from
            ' Dispose is swallowed so the original message still shows.
            If wFrm IsNot Nothing Then
                Try
                    wFrm.Dispose()
                    wFrm = Nothing
                Catch ex As Exception
                End Try
            End If
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '================================================================================
    '機能      : F05キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF5Syori()

        ' F5 commits according to the second-stage mode: insert, update or delete. In any other
        ' mode F5 does nothing.
        Select Case m_Mode

            Case MyMode.Add_2
                '登録モード

                'データ登録処理
                SubDataInsert()

            Case MyMode.Edit_2
                '修正モード

                'データ更新処理
                SubDataUpdate()

            Case MyMode.Delete_2
                '削除モード

                'データ削除処理
                SubDataDelete()

        End Select

    End Sub

    '================================================================================
    '機能      : F06キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF6Syori()

        ' F6 returns the form to its initial mode.
        Call SubModeInit()

    End Sub

    '================================================================================
    '機能      : F07キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF7Syori()

        ' F7 starts the first stage of add mode.
        Call SubModeAdd_1()

    End Sub

    '================================================================================
    '機能      : F08キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF8Syori()

        ' F8 and F9 share SubModeEdit_1 and differ only in the mode passed: Edit_1 here, Delete_1
        ' for F9.
        Call SubModeEdit_1(MyMode.Edit_1)

    End Sub

    '================================================================================
    '機能      : F09キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF9Syori()

        Call SubModeEdit_1(MyMode.Delete_1)

    End Sub

    '================================================================================
    '機能      : F10キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF10Syori()

        ' F10 runs the print mode.
        Call SubModePrint()

    End Sub

    '================================================================================
    '機能      : F11キー押下時処理
    '================================================================================
    Protected Overrides Sub SubF11Syori()

    End Sub

    '================================================================================
    '機能      : コントロールプロパティを再設定する
    '================================================================================
    Private Sub SetNrmCtlProperty()

        ' Sets input limits in code. Code fields allow 14 characters, names and addresses 100,
        ' phone and fax numbers 15.
        Me.txtTokskCd.MaxLength = 14 '得意先コード

        Me.txtNounyuCd.MaxLength = 14 '納入先コード
        Me.txtNounyuNm1.MaxLength = 100 '納入先名1
        Me.txtNounyuNm2.MaxLength = 100 '納入先名2
        Me.txtPostNo.MaxLength = 8 '郵便番号
        Me.txtAdr1.MaxLength = 100 '住所1
        Me.txtAdr2.MaxLength = 100 '住所2
        Me.txtTelNo.MaxLength = 15 '電話番号
        Me.txtFaxNo.MaxLength = 15 'FAX番号
        Me.txtGotantou.MaxLength = 20 'ご担当

        Me.txtHinCd.MaxLength = 14   '品コード
        ' All three date fields accept 1901/01/01 to 2999/12/31 through orgMinValue and
        ' orgMaxValue.
        With Me.txtDenYmd 'txtDenYmdの設定
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' Quantity allows up to 9999999 either side of zero, with 7 integer digits. Display and
        ' input use the decimal count in FK01.gKetaSUR_SYOSU_DISP, and the display adds comma
        ' grouping.
        With Me.txtSur '数量
            .orgMaxValue = 9999999
            .orgMinValue = -9999999
            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
        End With

        ' Repair cost has 0 decimals and 11 integer digits, matching the limit of 99999999999
        ' either side of zero.
        With Me.txtRepairCost '修理費用
            .orgMaxValue = 99999999999
            .orgMinValue = -99999999999
            .SetDisplayFields(0, ",")
            .SetInputFields(11, 0, "")
        End With

        With Me.txtRepYmdFr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With Me.txtRepYmdTo
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' The content and result fields take up to 1000 characters, and text is set to start at
        ' the top left.
        With Me.txtRepairContent
            .MaxLength = 1000
            .ContentAlignment = System.Drawing.ContentAlignment.TopLeft  '左上詰めに設定
        End With

        With Me.txtRepairResult
            .MaxLength = 1000
            .ContentAlignment = System.Drawing.ContentAlignment.TopLeft  '左上詰めに設定
        End With


        'ドラッグドロップ関連処理-----Start-----
        Call InitChildCtrlAllowDrop(Me.grpKey) 'キーエリア
        ' The same drag-and-drop setup is applied to the child controls of the key, header and
        ' body group boxes.
        Call InitChildCtrlAllowDrop(Me.grpHd) 'ヘッダーエリア
        Call InitChildCtrlAllowDrop(Me.grpBd) 'ボディーエリア
        'ドラッグドロップ関連処理-----End-----

    End Sub

End Class
