' Handles the special keys for two text editors that sit over cells of a multi-row spreadsheet
' detail grid: one editor for code fields and one for name fields. Each editor's Tag holds the
' field number of the cell being edited, and each key is dispatched first on the key and then on
' that number. A result from a lookup dialog or a copied value is stored in an m_MeisaiInput_*
' holder or typed into the editor, then written to the grid by raising Modified, calling
' CellUpdateFromEditor(Nothing) and lowering Modified again. Every key left unhandled goes on to
' FncItiranKeyDown, and any error text is shown once in the Finally block.
Option Explicit On
Option Strict On

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '========================================================================================
    ' 制御文字入力セル制御用情報格納
    '========================================================================================

    '========================================================================================
    ' 現在行（スプレッド上、0スタート）
    '========================================================================================

    '========================================================================================
    ' 権限区分
    '========================================================================================

    '========================================================================================
    ' 得意先情報（ヘッダ部の得意先CD から取得した情報）
    '========================================================================================

    '========================================================================================
    ' 営業情報
    '========================================================================================

    '========================================================================================
    '   入力状態保持用（移動禁止対応）
    '========================================================================================

    '========================================================================================
    ' [概要]
    '   受注行No Key Down イベント
    ' [引数]
    '   Sender      イベント発生元
    '   e           イベント引数
    '========================================================================================
    Private Sub txtEditorStr_Cd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

        ' Any text still held here when the handler ends is shown in a message box by the Finally
        ' block, so it serves as both the lookup error message and the exception message.
        Dim sMsg As String = ""
        Dim nRet As Integer
        Dim nTopRow As Integer
        ' Starting conditions for the product search dialogs; it is filled only in the F4/Space
        ' and Enter product-code paths.
        Dim hinKnskInit As typHinKnskInitJoken = New typHinKnskInitJoken
        ' Captured before any dialog can change the editor, so the product searches below receive
        ' the text the user had typed rather than a looked-up code.
        Dim prevText As String = txtEditorStr_Cd.Text


        ' Receives the order detail chosen in the FK03JyuMei reference dialog.
        Dim typFK03_Ret As FK03JyuMei.gtypFK03JyuMei = New FK03JyuMei.gtypFK03JyuMei

        Try

            ' One logical detail line spans DanSuu grid rows, so this rounds down to that line's
            ' first row; for example, with DanSuu = 2 and m_curRow = 5, 5 - (5 Mod 2) = 4, so rows
            ' 4 and 5 form the line.
            nTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)    ' 現在行の先頭行
            Dim nOyako As FKDef.genmSetOyakoFl
            ' The flag in field 58 of this line decides one numeric argument of every product
            ' search below: 0 when it equals Ko, otherwise -1.
            nOyako = CType(SpdComm.GetCellValue_Integer(spd1_Main, nTopRow + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu), FKDef.genmSetOyakoFl)

            Select Case e.KeyCode
                Case Keys.F3
                    ' F3：新規追加

                    Select Case CInt(txtEditorStr_Cd.Tag)

                        ' F3 on the product code launches product registration only when the user
                        ' holds the right. When the right is missing, e.Handled stays False and
                        ' the key goes on to FncItiranKeyDown.
                        Case 4 ' 商品コード
                            ' 商品登録画面を起動
                            If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                                e.Handled = True
                                ' Started without waiting; the trimmed editor text is passed
                                ' along, and nothing is read back into the grid here.
                                KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                            End If

                    End Select

                ' Space is handled together with F4 here; a full-width space typed into the editor
                ' also reaches this branch through the KeyPress handler.
                Case Keys.F4, Keys.Space
                    ' F4,Space：参照

                    Select Case CInt(txtEditorStr_Cd.Tag)

                        ' For the order line No field, the key is always consumed, whether or not
                        ' a line is picked in the dialog.
                        Case 1 ' 受注行No
                            ' 受注明細から、未出荷の行をピックアップする
                            e.Handled = True
                            ' Passes the header customer code and the two shipping flag bits
                            ' combined with Or. The last argument is True only when the user may
                            ' both use and view the order display.
                            nRet = FK03JyuMei.ShowSansyo(Me, m_Toksk.CD, True, FK03JyuMei.genmFK03JyuMei_SyukkaFlBit.JDATA_FL_SHUKKA_ZUMI Or FK03JyuMei.genmFK03JyuMei_SyukkaFlBit.JDATA_FL_SHUKKA_NG,
                                                       typFK03_Ret,
                                                       FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp))
                            ' Called after the dialog closes, whatever it returned.
                            FK01_FncToTopGamen(Me.Handle, "")
                            ' 0 means a detail line was picked; any other result leaves the grid
                            ' untouched.
                            If nRet = 0 Then
                                ' 既に同じデータが登録されていないかチェックする
                                nRet = SearchJMeiSeq_In_SpdRows(typFK03_Ret.JDATA_NO, typFK03_Ret.JMEI_SEQ, nTopRow)
                                ' 15 means no other grid row already holds this order No and
                                ' detail sequence. A result of 0 means a duplicate, handled in the
                                ' Else branch below.
                                If nRet = 15 Then   ' データが無い場合

                                    ' 受注データを取得
                                    nRet = Read_D07_JYU_BD_Misyukka(typFK03_Ret.JDATA_NO, typFK03_Ret.JMEI_SEQ, m_MeisaiInput_JLineNo, sMsg)
                                    If nRet = 0 Then
                                        ' 開始日を自動設定
                                        If m_MeisaiInput_JLineNo(0).MEI_START_YMD.Trim <> "" AndAlso m_MeisaiInput_JLineNo(0).MEI_START_YMD.Trim <> Me.txtStartYmd.Text Then
                                            If MessageBox.Show("選択した受注明細の開始日は" _
                                                               & ToYMDFormat(m_MeisaiInput_JLineNo(0).MEI_START_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) _
                                                               & "です。" & vbCrLf _
                                                               & "この売上伝票に追加すると開始日が変わりますがよろしいですか？",
                                                               C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                                ' The first entry's order No goes into the editor
                                                ' while m_MeisaiInput_JLineNo is still filled.
                                                ' Modified is raised only around
                                                ' CellUpdateFromEditor, and this three-step pattern
                                                ' repeats for every value written in this file.
                                                txtEditorStr_Cd.Text = m_MeisaiInput_JLineNo(0).Hd_JYU_NO
                                                txtEditorStr_Cd.Modified = True
                                                CellUpdateFromEditor(Nothing)
                                                txtEditorStr_Cd.Modified = False
                                            Else
                                                ' Declining empties the held order data, so nothing
                                                ' from the picked line is carried forward.
                                                m_MeisaiInput_JLineNo.Clear()
                                            End If
                                        Else
                                            txtEditorStr_Cd.Text = m_MeisaiInput_JLineNo(0).Hd_JYU_NO
                                            txtEditorStr_Cd.Modified = True
                                            CellUpdateFromEditor(Nothing)
                                            txtEditorStr_Cd.Modified = False
                                        End If
                                    Else
                                        ' On a failed read, 15 gets a fixed message saying the
                                        ' line was updated from elsewhere and must be picked
                                        ' again; any other code shows the message the read
                                        ' returned.
                                        m_MeisaiInput_JLineNo.Clear()
                                        If nRet = 15 Then
                                            sMsg = "選択した受注明細は、他端末もしくは自端末により割り込み更新されたため、出荷対象ではなくなりました。" & vbCrLf _
                                                   & "再度、受注明細検索画面で検索し、選択し直してください。"
                                        End If
                                        MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                Else
                                    ' The held data is emptied for every result other than 15, but
                                    ' only 0 (already used in another row) shows a message.
                                    m_MeisaiInput_JLineNo.Clear()
                                    If nRet = 0 Then
                                        ' ０件（同一行で登録済み）
                                        MessageBox.Show("選択された受注行Noは既に他の行で入力済みのため、指定できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                End If

                            End If

                        ' Product lookups run only while the editor is writable; a read-only
                        ' editor leaves the key unhandled.
                        Case 4 ' 商品コード
                            ' 商品検索画面を起動
                            If txtEditorStr_Cd.ReadOnly = False Then
                                e.Handled = True
                                ' Initialize first, then at most one condition is set: the staff
                                ' member's division code or the header customer code, depending on
                                ' the global setting. Any other setting leaves both at their
                                ' initialized values.
                                hinKnskInit.Initialize()

                                ' 初期条件として使用する情報をセット
                                Select Case gunyKNSK_INIT_URI_HIN
                                    Case FKDef.genmKnskInitUriHin.TanJigyou
                                        hinKnskInit.JigyouCd = m_Tanto.JIGYOU_CD       ' 担当者事業

                                    Case FKDef.genmKnskInitUriHin.Toksk
                                        hinKnskInit.TokskCd = txtTokskCd.Text          ' 得意先
                                End Select

                                ' Space opens a single-selection search seeded with the editor
                                ' text, and F4 opens a multi-selection search.
                                If e.KeyCode = Keys.Space Then
                                    '==========================================================================================
                                    ' 商品検索に指定使用する、商品コード上6桁を保持
                                    '==========================================================================================
                                    gusrFK02_HinCdTop = prevText
                                    If nOyako = FKDef.genmSetOyakoFl.Ko Then
                                        ' The two calls differ only in the 0 / -1 argument chosen
                                        ' by the parent/child flag read above.
                                        nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, hinKnskInit.TokskCd, "", hinKnskInit.JigyouCd, 0, 0, 1, 3)
                                    Else
                                        nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, hinKnskInit.TokskCd, "", hinKnskInit.JigyouCd, 0, -1, 1, 3)
                                    End If

                                    If nRet = 0 Then
                                        ' The search returns its pick in the global gusrFK02_Hin,
                                        ' which is copied into this form's holder before the cell
                                        ' update uses the code.
                                        m_MeisaiInput_Hin = gusrFK02_Hin
                                        txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                        txtEditorStr_Cd.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If

                                ElseIf e.KeyCode = Keys.F4 Then

                                    '==========================================================================================
                                    ' 商品検索に指定使用する、商品コード上6桁を保持
                                    '==========================================================================================
                                    gusrFK02_HinCdTop = prevText

                                    If nOyako = FKDef.genmSetOyakoFl.Ko Then
                                        nRet = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, hinKnskInit.TokskCd, "", hinKnskInit.JigyouCd, 0, 0, 1, 3)
                                    Else
                                        nRet = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, hinKnskInit.TokskCd, "", hinKnskInit.JigyouCd, 0, -1, 1, 3)
                                    End If

                                    ' Picks are written from the last one to the first; each pick
                                    ' except index 0 is followed by SpdAddNewRow(nTopRow). With
                                    ' three picks the sequence is pick 2, add, pick 1, add, pick
                                    ' 0, so two rows are added for three products.
                                    If nRet = 0 Then

                                        ' Layout is suspended for the whole loop; the Finally
                                        ' block also resumes it, so an exception inside the loop
                                        ' does not leave the grid suspended.
                                        spd1.SuspendLayout()
                                        For nRow As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1

                                            m_MeisaiInput_Hin = gusrFK02Multi_Hin(nRow)
                                            txtEditorStr_Cd.Text = m_MeisaiInput_Hin.HIN_CD
                                            txtEditorStr_Cd.Modified = True
                                            CellUpdateFromEditor(Nothing)

                                            ' ２回目からは行を追加する
                                            If nRow <> 0 Then
                                                SpdAddNewRow(nTopRow)
                                            End If

                                        Next
                                        spd1.ResumeLayout()

                                        ' Renumbering runs once after all rows have been added,
                                        ' not once per row.
                                        SpdReNumber()

                                        ' Modified stays raised across the whole loop and is
                                        ' lowered only here, once.
                                        txtEditorStr_Cd.Modified = False

                                    End If

                                End If

                            End If

                        ' The 指図先 lookup also runs only while the editor is writable, seeded with
                        ' the current text and m_sKnskInitJigyouCd.
                        Case 18  ' 指図先
                            ' 指図先検索画面を起動
                            If txtEditorStr_Cd.ReadOnly = False Then
                                e.Handled = True

                                nRet = FK02.FK02_Search_Sirsk(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                                If nRet = 0 Then
                                    ' Like the product search, the result arrives in a global and
                                    ' is copied into this form's holder.
                                    m_MeisaiInput_Sirsk = gusrFK02_Sirsk
                                    txtEditorStr_Cd.Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                    txtEditorStr_Cd.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If

                            End If

                    End Select

                ' For the order line No, Delete and Back clear the field. On an already empty
                ' editor they stay unhandled and go on to FncItiranKeyDown.
                Case Keys.Delete, Keys.Back
                    ' Delete,BackSpase：入力内容クリア

                    Select Case CInt(txtEditorStr_Cd.Tag)

                        Case 1 ' 受注行No
                            ' 未入力の場合は無視
                            If txtEditorStr_Cd.Text <> "" Then
                                e.Handled = True
                                ' The held order data is emptied together with the text, so the
                                ' blank written to the cell carries no leftover line.
                                m_MeisaiInput_JLineNo.Clear()
                                txtEditorStr_Cd.Text = ""
                                txtEditorStr_Cd.Modified = True
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False
                            End If

                    End Select

                ' Enter is handled only for the product code of a writable editor; in every other
                ' case it goes on to FncItiranKeyDown.
                Case Keys.Enter ' Enter
                    If txtEditorStr_Cd.ReadOnly = False Then

                        Select Case CInt(txtEditorStr_Cd.Tag)

                            Case 4 ' 商品コード

                                ' A typed code is first looked up exactly (second argument False,
                                ' no dialog). If it is not found, the text and the product holder
                                ' are emptied, which drops into the dialog block below.
                                If txtEditorStr_Cd.Modified AndAlso txtEditorStr_Cd.Text <> "" Then

                                    If nOyako = FKDef.genmSetOyakoFl.Ko Then
                                        nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 1, 3)
                                    Else
                                        nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, -1, 1, 3)
                                    End If
                                    If nRet = 0 Then
                                        m_MeisaiInput_Hin = gusrFK02_Hin
                                        txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                        txtEditorStr_Cd.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    Else
                                        txtEditorStr_Cd.Text = ""
                                        m_MeisaiInput_Hin.Initialize()
                                    End If
                                End If

                                ' The search dialog opens whenever the editor is empty at this
                                ' point: left empty, or emptied by a failed lookup. For example,
                                ' an unknown code typed then Enter clears the editor, and the
                                ' dialog opens with that typed text kept in gusrFK02_HinCdTop.
                                If txtEditorStr_Cd.Text = "" Then
                                    e.Handled = True
                                    hinKnskInit.Initialize()

                                    ' 初期条件として使用する情報をセット
                                    Select Case gunyKNSK_INIT_URI_HIN
                                        Case FKDef.genmKnskInitUriHin.TanJigyou
                                            hinKnskInit.JigyouCd = m_Tanto.JIGYOU_CD       ' 担当者事業

                                        Case FKDef.genmKnskInitUriHin.Toksk
                                            hinKnskInit.TokskCd = txtTokskCd.Text          ' 得意先
                                    End Select

                                    '==========================================================================================
                                    ' 商品検索に指定使用する、商品コード上6桁を保持
                                    '==========================================================================================
                                    gusrFK02_HinCdTop = prevText
                                    If nOyako = FKDef.genmSetOyakoFl.Ko Then
                                        nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, hinKnskInit.TokskCd, "", hinKnskInit.JigyouCd, 0, 0, 1, 3)
                                    Else
                                        nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, hinKnskInit.TokskCd, "", hinKnskInit.JigyouCd, 0, -1, 1, 3)
                                    End If

                                    ' A cancelled dialog leaves the editor empty, and the key is
                                    ' still consumed.
                                    If nRet = 0 Then
                                        m_MeisaiInput_Hin = gusrFK02_Hin
                                        txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                        txtEditorStr_Cd.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If

                                End If


                        End Select

                    End If

                ' Ctrl+F copies from the logical line above, and only with Ctrl alone. The check
                ' skips the first line; with DanSuu = 2, nTopRow 0 does nothing, while nTopRow 2
                ' reads rows starting at 0.
                Case Keys.F
                    ' Ctrl+F：上の行からコピー
                    If e.Control AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If nTopRow >= m_SpdInfo.DanSuu Then

                            Select Case CInt(txtEditorStr_Cd.Tag)

                                ' 18:指図先コード
                                Case 18
                                    ' For 指図先, the code comes from field 42 and the short name
                                    ' from field 18 of the line above; the code is written to the
                                    ' editor and the cell.
                                    e.Handled = True
                                    '========================================================================================
                                    ' 入力内部クラスの初期化
                                    '========================================================================================
                                    m_MeisaiInput_Sirsk.Initialize()

                                    '========================================================================================
                                    ' スプレッドの値を指図先情報に設定
                                    '========================================================================================
                                    m_MeisaiInput_Sirsk.SIRSK_CD = SpdComm.GetCellValue_String(spd1_Main, (nTopRow - m_SpdInfo.DanSuu) + m_SpdInfo.Fld(42).Dan, m_SpdInfo.Fld(42).Retu)
                                    m_MeisaiInput_Sirsk.SIRSK_RM = SpdComm.GetCellValue_String(spd1_Main, (nTopRow - m_SpdInfo.DanSuu) + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu)

                                    '========================================================================================
                                    ' 指図先情報を入力欄に設定
                                    '========================================================================================
                                    txtEditorStr_Cd.Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                    txtEditorStr_Cd.Modified = True
                                    ' コントロールの入力状況をスプレッドシートのセルに反映する
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                            End Select

                        End If
                    End If

            End Select

            ' Any key that no branch above consumed, including F3 without the right and unlisted
            ' Tag values, goes on to the common grid key handler.
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message names this class and
            ' handler.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            sMsg = ex.Message & vbCrLf & vbCrLf _
                   & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                   & sf.GetMethod.Name
        Finally
            ' Wrapped in its own Try so a failure here cannot stop the message below; it also runs
            ' when layout was never suspended.
            Try
                spd1.ResumeLayout()
            Catch ex As Exception
            End Try
            If sMsg <> "" Then MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '========================================================================================
    ' [概要]
    '   KeyPress イベント（受注行Noは、Keydownで処理）
    ' [引数]
    '   Sender      イベント発生元
    '   e           イベント引数
    '========================================================================================
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress

        ' 全角スペースの場合はスペースキーと同様の処理を行う
        If e.KeyChar = "　" Then                                            ' 全角スペースの場合
            ' Marking the event handled keeps the full-width space out of the text; a new KeyDown
            ' with Keys.Space and no modifiers then runs the F4/Space branch.
            e.Handled = True
            Call txtEditorStr_Cd_KeyDown(sender, New KeyEventArgs(Keys.Space))
        End If

    End Sub

    '========================================================================================
    ' [概要]
    '   文字入力コントロール KeyDown ※FarPoint KeyDownイベントで使用
    ' [引数]
    '   Sender      イベント発生元
    '   e           イベント引数
    '========================================================================================
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown

        ' As in the code editor handler, any text left here is shown once in the Finally block.
        Dim sMsg As String = ""
        Dim nTopRow As Integer
        ' Tells whether the cell under the editor can be edited; only the Tag 7 F4/Space lookup
        ' uses it.
        Dim bEditable As Boolean = False
        Dim sKeyToksk As String = ""
        Dim sKeyHin As String = ""
        Dim sHin_Nm As String = ""
        Dim sSou_Nm As String = ""

        Try

            ' Same first-row rounding as in the code editor handler, e.g. DanSuu = 3 and m_curRow
            ' = 7 give 6.
            nTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)    ' 現在行の先頭行
            ' The cell checked is the one named by the editor's own Tag field number, on the
            ' current logical line.
            bEditable = SpdComm.GetCellState_Editable(spd1_Main, nTopRow + m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag)).Dan, m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag)).Retu)

            Select Case e.KeyCode
                Case Keys.F2

                    ' F2：伝票考慮

                    Select Case CInt(txtEditorStr_Nm.Tag)
                        ' F2 on field 7 first runs SetHinSouko for this line, then builds the
                        ' FRM_FK23 form with the delivery and end dates.
                        Case 7

                            e.Handled = True

                            ' 同じ伝票上の商品・倉庫を取得する
                            SetHinSouko(nTopRow)

                            ' 予約データ画面起動
                            Dim frm As FRM_FK23 = New FRM_FK23("", 0, txtHaitYmd.Text.Trim, txtEndYmd.Text.Trim)
                            ' The form's DialogResult is checked right after construction; it is
                            ' shown modally only when that is not Cancel, and it is disposed in
                            ' both cases.
                            If frm.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                                frm.ShowDialog()
                            End If
                            frm.Dispose()
                            frm = Nothing

                    End Select

                Case Keys.F3

                    ' F3：新規追加

                    Select Case CInt(txtEditorStr_Nm.Tag)
                        ' F3 on field 7 passes the values of fields 4 and 32 of the current line
                        ' and the delivery date to KickHinYoteiLst.
                        Case 7

                            e.Handled = True

                            sKeyToksk = SpdComm.GetCellValue_String(spd1_Main, nTopRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)
                            sKeyHin = SpdComm.GetCellValue_String(spd1_Main, nTopRow + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu)

                            KickHinYoteiLst(sKeyToksk, sKeyHin, Me.txtHaitYmd.Text)

                    End Select


                Case Keys.F4, Keys.Space

                    ' F4,Space：参照

                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 5

                            Dim strKbn As String = ""
                            strKbn = SpdComm.GetCellValue_String(spd1_Main, nTopRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu)
                            ' For field 5, only F4 with "590" in field 31 opens the 摘要 search;
                            ' Space or any other value stays unhandled.
                            If e.KeyCode = Keys.F4 AndAlso strKbn = "590" Then
                                ' 雑注の場合、摘要検索画面を起動
                                e.Handled = True
                                If FK02_Search_Tekiyou("", True) = 0 Then
                                    ' The two name parts of the chosen entry are joined with no
                                    ' separator.
                                    txtEditorStr_Nm.Text = gusrFK02_Tekiyou.TEKI_NM1 + gusrFK02_Tekiyou.TEKI_NM2
                                    txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End If
                            End If

                        ' Field 7 consumes F4 and Space even when the cell is not editable; the
                        ' warehouse search then runs only for an editable cell.
                        Case 7
                            ' F4：参照
                            e.Handled = True
                            If bEditable Then

                                ' The product code in field 32 of this line is the search's first
                                ' argument.
                                sKeyHin = SpdComm.GetCellValue_String(spd1_Main, nTopRow + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu)

                                ' 倉庫検索画面を起動
                                If FK02.FK02_Search_Souko(sKeyHin, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then
                                    ' The warehouse pick is kept in m_MeisaiInput_Souko, and the
                                    ' editor shows its short name rather than its code.
                                    m_MeisaiInput_Souko = gusrFK02_Souko
                                    txtEditorStr_Nm.Text = m_MeisaiInput_Souko.SOUKO_RM
                                    txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End If
                            End If

                    End Select

                Case Keys.Delete, Keys.Back
                    ' Delete,Back：入力内容クリア

                    Select Case CInt(txtEditorStr_Nm.Tag)

                        ' Clearing field 7 also resets the held warehouse data; on an empty editor
                        ' the key is left unhandled.
                        Case 7 ' 倉庫
                            ' 未入力の場合は無視
                            If txtEditorStr_Nm.Text <> "" Then
                                e.Handled = True
                                m_MeisaiInput_Souko.Initialize()
                                txtEditorStr_Nm.Text = ""
                                txtEditorStr_Nm.Modified = True
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                            End If

                    End Select


                ' Same Ctrl-only check and first-line guard as the code editor's Ctrl+F.
                Case Keys.F
                    ' Ctrl+F：上の行からコピー
                    If e.Control AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If nTopRow >= m_SpdInfo.DanSuu Then
                            Select Case CInt(txtEditorStr_Nm.Tag)

                                ' 摘要
                                Case 5
                                    ' Field 5 copies the value of field 5 from the line above.
                                    e.Handled = True
                                    '==========================================================================================
                                    ' 上の行の値を取得
                                    '==========================================================================================
                                    sSou_Nm = SpdComm.GetCellValue_String(spd1_Main, (nTopRow - m_SpdInfo.DanSuu) + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)

                                    '==========================================================================================
                                    ' 摘要を入力欄に設定
                                    '==========================================================================================
                                    txtEditorStr_Nm.Text = sSou_Nm
                                    txtEditorStr_Nm.Modified = True
                                    ' コントロールの入力状況をスプレッドシートのセルに反映する
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False

                                ' 16:商品コード
                                Case 16
                                    ' Field 16 copies the value of field 16 from the line above.
                                    e.Handled = True
                                    '==========================================================================================
                                    ' 上の行の値を取得
                                    '==========================================================================================
                                    sHin_Nm = SpdComm.GetCellValue_String(spd1_Main, (nTopRow - m_SpdInfo.DanSuu) + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu)

                                    '==========================================================================================
                                    ' 商品情報を入力欄に設定
                                    '==========================================================================================
                                    txtEditorStr_Nm.Text = sHin_Nm
                                    txtEditorStr_Nm.Modified = True
                                    ' コントロールの入力状況をスプレッドシートのセルに反映する
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False

                                ' 17:商品コード枝番
                                Case 17
                                    ' Field 17 copies the value of field 17 from the line above;
                                    ' every other Tag leaves Ctrl+F unhandled.
                                    e.Handled = True
                                    '==========================================================================================
                                    ' 上の行の値を取得
                                    '==========================================================================================
                                    sHin_Nm = SpdComm.GetCellValue_String(spd1_Main, (nTopRow - m_SpdInfo.DanSuu) + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu)

                                    '==========================================================================================
                                    ' 商品情報を入力欄に設定
                                    '==========================================================================================
                                    txtEditorStr_Nm.Text = sHin_Nm
                                    txtEditorStr_Nm.Modified = True
                                    ' コントロールの入力状況をスプレッドシートのセルに反映する
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                            End Select
                        End If

                    End If

            End Select

            ' Unhandled keys go on to the same common grid key handler as the code editor's.
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 names this handler and its class in the error text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            sMsg = ex.Message & vbCrLf & vbCrLf _
                   & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                   & sf.GetMethod.Name
        Finally
            ' Unlike the code editor handler, there is no ResumeLayout here, because this handler
            ' never suspends layout.
            If sMsg <> "" Then MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
