' Validates a sales slip being added, edited or deleted before it is saved. ErrCheck_2 returns 0
' only when every check passes, and -255 when a check stops it or an exception is caught. The
' order of checks is the slip number, the slip and closing dates, the header fields, then each
' detail row in m_UriNew.Bd, then the earliest rental return date, the posting checkbox, the line
' count and the credit limit. A failure sets PO_FocusCtl for a header control, or
' PO_ErrRow/PO_ErrCol for a grid cell worked out from m_SpdInfo. Some checks are only warnings: a
' Yes/No dialog is shown and a Yes answer clears the error position and lets checking go on. The
' form is enabled only while a grid cell is highlighted and a question is open, and it is disabled
' again afterwards.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' チェック処理２
    ''' </summary>
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Takes a copy of the product record after a successful FK02 search. It keeps the previous
        ' row's record when the current row has no product code, so any test that reads it must
        ' also require a non-blank HIN_CD on the current row.
        Dim lhinrec As FK02.gtypHin_Rec
        ' Starts as the failure value and is set to 0 only at the end of the Try block. Any Exit
        ' Try or exception therefore returns -255.
        Dim lRtn As Integer = -255
        Dim lRet As Integer
        ' Receives the slips that match the entered number. Only the return code of the search is
        ' used here, not the list contents.
        Dim lDentyo As New List(Of CLS_D11_Uri.gtypUriHd)
        Dim lBdIdx As Integer
        Dim lSpdIdxTop As Integer
        Dim lDenkuIdx As Integer
        Dim lDelChk As Boolean
        ' Holds the earliest HENK_YMD_Min found among whole-rental rows. All date tests in this
        ' method compare strings, which orders dates correctly only when every value uses the same
        ' fixed-width digit layout.
        Dim lCntHenkYmd As String = "" '最も古い返却日
        Dim lCntHenkYmdLINE_NO As Integer = 0 'その返却を行っている行No

        Try
            ' Resets the outputs so the caller sees no focus control, row and column -1 and an
            ' empty message unless a check sets them. Header checks set PO_FocusCtl, and grid
            ' checks set PO_ErrRow/PO_ErrCol instead.
            PO_FocusCtl = Nothing : PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = "" '処理NG時にセットするデータ

            '共通項目入力ﾁｪｯｸ
            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' Shrinks the shared m_ZaikoChecked array to a single default element on every run, so
            ' state from an earlier run does not carry over.
            ReDim m_ZaikoChecked(0)

            '伝票番号入力ﾁｪｯｸ *****************************************************
            If m_Mode = MyMode.Add_2 AndAlso m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Try
                ElseIf CInt(txtDenNo.Text) = 999999999 Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & _
                               "他の番号を入力して下さい。"
                    Exit Try
                Else
                    ' Setting both the from and to conditions to the entered number limits
                    ' GetDenpyoLst to that single slip number.
                    With m_clsUri.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                    End With
                    lRet = m_clsUri.GetDenpyoLst(lDentyo, PO_ErrMsg, True)
                    ' A return of 15 lets processing go on. A return of 0 means a slip with this
                    ' number exists, so the user is asked whether to continue. Any other code
                    ' exits, leaving whatever message GetDenpyoLst wrote into PO_ErrMsg.
                    If lRet = 15 Then
                        '処理続行
                    ElseIf lRet = 0 Then
                        ' The default button is No, so pressing Enter refuses. Refusing returns
                        ' -255 with focus on the slip number and an empty message.
                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                           "この伝票Noで新規伝票の登録を続行しますか？", _
                                           C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            '処理続行
                        Else
                            PO_FocusCtl = txtDenNo
                            Exit Try
                        End If
                    Else
                        Exit Try
                    End If
                End If
            End If

            ' For edit and delete, the stored slip date from m_UriOld must lie inside the allowed
            ' input range. A blank lower or upper limit turns off that side of the test.
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then
                If Trim(gunyINP_MIN_YMD) <> "" AndAlso _
                   gunyINP_MIN_YMD > m_UriOld.DEN_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの売上日が入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                    Exit Try
                End If
                If Trim(gunyINP_MAX_YMD) <> "" AndAlso _
                   m_UriOld.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの売上日が入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                    Exit Try
                End If
            End If

            '売上日入力ﾁｪｯｸ *****************************************************
            If txtDenYmd.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日を入力して下さい。"
                Exit Try
            ElseIf Trim(gunyINP_MIN_YMD) <> "" AndAlso _
               gunyINP_MIN_YMD > txtDenYmd.Text Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Try
            ElseIf Trim(gunyINP_MAX_YMD) <> "" AndAlso _
               txtDenYmd.Text > gunyINP_MAX_YMD Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                Exit Try
            ElseIf txtSimeYmd.Value Is Nothing Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締日を入力して下さい。"
                Exit Try
            ElseIf txtSimeYmd.Text < txtDenYmd.Text Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締日には売上日以降の日付を入力して下さい。"
                Exit Try
            Else
                ' FK01_CheckSimeYmd checks the closing date against m_SimeYmdChkArgs and
                ' m_sKaisyuCd. A nonzero result keeps the message it wrote and moves focus to the
                ' closing date.
                lRet = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, m_sKaisyuCd, "", PO_ErrMsg)
                If lRet <> 0 Then
                    PO_FocusCtl = txtSimeYmd
                    Exit Try
                End If
                ' A collection date is required, and must not precede the closing date, only for
                ' closing type Tudo.
                If CInt(cboSimeType.SelectedItem.Tag) = genmSimeType.Tudo Then
                    If txtKaisyuYmd.Value Is Nothing Then
                        PO_FocusCtl = txtKaisyuYmd
                        PO_ErrMsg = "回収予定日を入力して下さい。"
                        Exit Try
                    ElseIf txtKaisyuYmd.Text < txtSimeYmd.Text Then
                        PO_FocusCtl = txtKaisyuYmd
                        PO_ErrMsg = "回収予定日には請求締日以降の日付を入力して下さい。"
                        Exit Try
                    End If
                End If

            End If

            ' The header field checks run in a fixed order, and only the first failure is
            ' reported.
            If txtTokskNm1.Text.Trim = "" Then
                PO_FocusCtl = txtTokskNm1
                PO_ErrMsg = "得意先名１を入力して下さい。"
                Exit Try
            ElseIf txtStartYmd.Value Is Nothing Then
                PO_FocusCtl = txtStartYmd
                PO_ErrMsg = "開始日を入力して下さい。"
                Exit Try
            ElseIf txtHaitYmd.Value Is Nothing Then
                PO_FocusCtl = txtHaitYmd
                PO_ErrMsg = "納品日を入力して下さい。"
                Exit Try
            ElseIf txtHaitYmd.Text > txtStartYmd.Text AndAlso _
                MessageBox.Show("納品日が開始日より後となっていますが、このまま登録しますか？", _
                                   C_GAMEN_NAME, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                PO_FocusCtl = txtHaitYmd
                Exit Try
            ElseIf txtEndYmd.Value IsNot Nothing AndAlso _
                txtEndYmd.Text < txtStartYmd.Text Then
                PO_FocusCtl = txtEndYmd
                PO_ErrMsg = "返却日には開始日以降の日付を入力して下さい。"
                Exit Try
            ElseIf txtKikanEndYmd.Value IsNot Nothing AndAlso _
                txtKikanEndYmd.Text < txtStartYmd.Text Then
                PO_FocusCtl = txtKikanEndYmd
                PO_ErrMsg = "終了日には開始日以降の日付を入力して下さい。"
                Exit Try
            End If

            ' A blank or space-only staff code counts as missing.
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            'Spdﾁｪｯｸ *******************************************************
            lBdIdx = m_UriNew.Bd.Count - 1
            ' Loops over every detail row, including rows marked for deletion. Each detail row
            ' spans DanSuu grid rows, so a field's grid row is ii * DanSuu + Fld(n).Dan. For
            ' example, with DanSuu 2, detail row 3 and a field at Dan 1, the grid row is 7.
            For ii As Integer = 0 To lBdIdx

                lSpdIdxTop = ii * m_SpdInfo.DanSuu
                ' Finds this row's DENKU_CD in m_DenkuUri. A negative index skips the sign checks
                ' further down.
                lDenkuIdx = FK07_GetDenkuIdx(m_DenkuUri, m_UriNew.Bd(ii).DENKU_CD)

                lDelChk = m_UriNew.Bd(ii).DelChk

                'データ削除行の時
                If lDelChk Then
                    If m_UriNew.Bd(ii).HENK_YMD_Min.Trim = "" Then
                        Continue For
                    Else
                        '返却済
                        With m_SpdInfo.Fld(0)
                            PO_ErrRow = lSpdIdxTop + .Dan
                            PO_ErrCol = .Retu
                        End With

                        ' The form is enabled so the grid can take focus and show the cell editor.
                        ' After the dialog closes it is disabled again.
                        Me.Enabled = True
                        HideEditor(False)
                        spd1.Focus()
                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                        lRet = CInt(MessageBox.Show("この行は既に返却入力されています。" & vbCrLf & _
                                              "（行削除すると、返却データも自動的に削除されます。）" & vbCrLf & vbCrLf & _
                                              "このまま続行してもよろしいですか？", _
                                              C_GAMEN_NAME, _
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2))

                        Me.Enabled = False

                        ' Yes clears the error position and message and moves on to the next row.
                        ' No exits with an empty message but keeps the row and column pointing at
                        ' the highlighted cell.
                        If lRet = DialogResult.Yes Then
                            PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = ""
                            Continue For
                        Else
                            PO_ErrMsg = ""
                            Exit Try
                        End If
                    End If
                End If

                ' Reads once per row whether the SUR, GENTANKA, TANKA, GENKA and KIN cells can be
                ' edited. The sign checks, and the TANKA side of the zero check, only act on
                ' values the user can edit.
                Dim bSurEditable As Boolean = SpdComm.GetCellState_Editable(spd1_Main, lSpdIdxTop + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu)
                Dim bGentankaEditable As Boolean = SpdComm.GetCellState_Editable(spd1_Main, lSpdIdxTop + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)
                Dim bTankaEditable As Boolean = SpdComm.GetCellState_Editable(spd1_Main, lSpdIdxTop + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu)
                Dim bGenkaEditable As Boolean = SpdComm.GetCellState_Editable(spd1_Main, lSpdIdxTop + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu)
                Dim bKinEditable As Boolean = SpdComm.GetCellState_Editable(spd1_Main, lSpdIdxTop + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu)

                ' For the listed DENKU_CD values, a product code is required, and a missing one
                ' points to field 4.
                Select Case Trim(m_UriNew.Bd(ii).DENKU_CD)
                    Case "510", "520", "530", "511", "521", "531", "512", "522", "532", "513", "523", "533", "591"
                        If Trim(m_UriNew.Bd(ii).HIN_CD) = "" Then
                            With m_SpdInfo.Fld(4)
                                PO_ErrRow = lSpdIdxTop + .Dan
                                PO_ErrCol = .Retu
                            End With
                            PO_ErrMsg = "商品コードを入力して下さい。"
                            Exit Try
                        End If
                End Select

                'コード存在・削除ﾁｪｯｸ **********************************************
                If m_UriNew.Bd(ii).HIN_CD.Trim <> "" Then
                    ' The search result is read from FK02.gusrFK02_Hin. A return of 15 gets a
                    ' message saying another terminal deleted the product. Other nonzero results
                    ' exit with whatever PO_ErrMsg already holds.
                    lRet = FK02.FK02_Search_Hin(m_UriNew.Bd(ii).HIN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
                    If lRet <> 0 Then
                        With m_SpdInfo.Fld(4)
                            PO_ErrRow = lSpdIdxTop + .Dan
                            PO_ErrCol = .Retu
                        End With
                        If lRet = 15 Then
                            PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                        End If
                        Exit Try
                    End If
                    lhinrec = FK02.gusrFK02_Hin

                    ' Products whose SYOKEIHI_FL is 1 are rejected on this slip.
                    If FK02.gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                        With m_SpdInfo.Fld(4)
                            PO_ErrRow = lSpdIdxTop + .Dan
                            PO_ErrCol = .Retu
                        End With
                        PO_ErrMsg = "この商品コードは仕入経費用商品のため、受注・売上伝票では入力できません。"
                        Exit Try
                    End If
                End If

                ' lhinrec is current here because a non-blank HIN_CD means the search above has
                ' just run for this row. A set parent cannot be a product that needs tracking
                ' numbers.
                If m_UriNew.Bd(ii).SET_OYAKO_FL = genmSetOyakoFl.Oya AndAlso _
                    m_UriNew.Bd(ii).HIN_CD.Trim <> "" AndAlso _
                    lhinrec.TUISEKI_FL = genmTuisekiFl.Need Then
                    With m_SpdInfo.Fld(4)
                        PO_ErrRow = lSpdIdxTop + .Dan
                        PO_ErrCol = .Retu
                    End With
                    PO_ErrMsg = "追跡番号を使用する商品はセット品親として使用できません"
                    Exit Try
                End If


                Dim hinSyu As String = Trim(m_UriNew.Bd(ii).DENKU_CD)
                Dim def As CLS_D11_Uri.gtypUriBd
                ' Only whole-rental rows with DENKU_CD 510, 520, 530 or 591 take part in the
                ' earliest-return tracking and in the return quantity and date checks.
                If hinSyu = "510" OrElse _
                    hinSyu = "520" OrElse _
                    hinSyu = "530" OrElse _
                    hinSyu = "591" Then
                    If m_UriNew.Bd(ii).HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu Then
                        def = m_UriNew.Bd(ii)
                        If def.HENK_YMD_Min.Trim <> "" Then
                            ' The strict less-than keeps the first row on a tie. The reported line
                            ' number is therefore the earliest row in grid order among rows
                            ' sharing the oldest date.
                            If lCntHenkYmd = "" OrElse _
                                def.HENK_YMD_Min < lCntHenkYmd Then
                                lCntHenkYmd = def.HENK_YMD_Min
                                lCntHenkYmdLINE_NO = def.LINE_NO
                            End If
                        End If
                        def = Nothing
                        ' The sold quantity may not fall below the quantity already returned. For
                        ' example, SUR 3 with HENK_SUR_Total 5 fails and highlights field 9.
                        If m_UriNew.Bd(ii).SUR < m_UriNew.Bd(ii).HENK_SUR_Total Then
                            With m_SpdInfo.Fld(9)
                                PO_ErrRow = lSpdIdxTop + .Dan
                                PO_ErrCol = .Retu
                            End With
                            PO_ErrMsg = "売上数量が返却済数量より少なくなっています。"
                            Exit Try
                        End If

                        ' A per-line return date, when set, must not come before the delivery
                        ' date. The header check above has already made sure the delivery date has
                        ' a value.
                        If m_UriNew.Bd(ii).MEI_END_YMD.Trim <> "" AndAlso _
                            m_UriNew.Bd(ii).MEI_END_YMD < txtHaitYmd.Text Then
                            With m_SpdInfo.Fld(11)
                                PO_ErrRow = lSpdIdxTop + .Dan
                                PO_ErrCol = .Retu
                            End With
                            PO_ErrMsg = "明細返却日には納品日以降の日付を入力して下さい。"
                            Exit Try
                        End If
                    End If
                End If


                '倉庫ﾁｪｯｸ *****************************************************
                If gunyUSE_SOUKO = genmKyokaKbn.Ari AndAlso _
                    m_UriNew.Bd(ii).SOUKO_CD.Trim = "" Then
                    Select Case Trim(m_UriNew.Bd(ii).DENKU_CD)
                        Case "510", "520", "530", _
                             "511", "521", "531", "591"
                            With m_SpdInfo.Fld(7)
                                PO_ErrRow = lSpdIdxTop + .Dan
                                PO_ErrCol = .Retu
                            End With
                            PO_ErrMsg = "倉庫を入力して下さい。（在庫管理しない商品でも指定してください）"
                            Exit Try
                    End Select
                End If

                ' Looks up the row's KAZEI_CD in m_KazeiUri, and the first match decides. bln
                ' becomes True only if the match is in use. Both a disabled match and no match
                ' lead to the warning below.
                If m_UriNew.Bd(ii).KAZEI_CD <> "" Then

                    Dim bln As Boolean = False
                    Dim dt As String = ""
                    For ji As Integer = 0 To m_KazeiUri.Length - 1
                        If m_UriNew.Bd(ii).KAZEI_CD = m_KazeiUri(ji).KAZEI Then
                            dt = m_KazeiUri(ji).MinSEKOU
                            If m_KazeiUri(ji).SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                                bln = False
                                Exit For
                            Else
                                bln = True
                                Exit For
                            End If
                        End If
                    Next

                    '選択すらできないはずなので・・
                    If bln = False Then
                        With m_SpdInfo.Fld(4)
                            PO_ErrRow = lSpdIdxTop + .Dan
                            PO_ErrCol = .Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                            lRet = CInt(MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf & _
                                                   "このまま続行してもよろしいですか？", _
                                                   C_GAMEN_NAME, _
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2))
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            If lRet = DialogResult.Yes Then
                                PO_ErrRow = -1 : PO_ErrCol = -1
                            Else
                                Exit Try
                            End If
                        End With
                    End If

                    ' dt is the MinSEKOU of the matching tax category. A slip date before it
                    ' blocks registration and highlights field 22.
                    If txtDenYmd.Text < dt Then
                        With m_SpdInfo.Fld(22)
                            PO_ErrRow = lSpdIdxTop + .Dan
                            PO_ErrCol = .Retu
                        End With
                        PO_ErrMsg = "指定した税区分の施工日(" & Com06_DayFmt(dt) & ")より売上日が古い日付になっているため、登録できません。"
                        Exit Try
                    End If
                    ' When the target's TAX_PROC_FL is Nasi, any nonzero ZEIRIT on the row is
                    ' rejected.
                    If m_Target.TAX_PROC_FL = genmTaxProcFl.Nasi Then
                        If m_UriNew.Bd(ii).ZEIRIT <> 0 Then
                            With m_SpdInfo.Fld(22)
                                PO_ErrRow = lSpdIdxTop + .Dan
                                PO_ErrCol = .Retu
                            End With
                            PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                            Exit Try
                        End If
                    End If
                End If
                ' Works out the expected sign of each editable value from the m_DenkuUri entry.
                ' Any mismatch sets chk_fugo, and a single warning then covers the whole row.
                If lDenkuIdx >= 0 Then '伝区に基づく数量・金額の符号チェック
                    Dim chk_fugo As Boolean = False

                    Dim suMsg, tankaMsg, kinMsg As String
                    Dim juSuFugo, juTankaFugo, juKinFugo As Integer

                    juSuFugo = m_DenkuUri(lDenkuIdx).SUR_FUGO
                    ' SUR follows SUR_FUGO. A value of 1 forbids negatives, -1 forbids positives,
                    ' and any other value requires zero.
                    Select Case juSuFugo
                        Case 1
                            suMsg = "+"
                            If bSurEditable AndAlso m_UriNew.Bd(ii).SUR < 0 Then
                                chk_fugo = True
                            End If
                        Case -1
                            suMsg = "-"
                            If bSurEditable AndAlso m_UriNew.Bd(ii).SUR > 0 Then
                                chk_fugo = True
                            End If
                        Case Else
                            suMsg = "0"
                            If bSurEditable AndAlso m_UriNew.Bd(ii).SUR <> 0 Then
                                chk_fugo = True
                            End If
                    End Select

                    ' GENTANKA and TANKA both follow TANKA_FUGO, each checked only when its cell
                    ' is editable.
                    juTankaFugo = m_DenkuUri(lDenkuIdx).TANKA_FUGO
                    Select Case juTankaFugo
                        Case 1
                            tankaMsg = "+"
                            If bGentankaEditable AndAlso m_UriNew.Bd(ii).GENTANKA < 0 Then
                                chk_fugo = True
                            End If
                            If bTankaEditable AndAlso m_UriNew.Bd(ii).TANKA < 0 Then
                                chk_fugo = True
                            End If
                        Case -1
                            tankaMsg = "-"
                            If bGentankaEditable AndAlso m_UriNew.Bd(ii).GENTANKA > 0 Then
                                chk_fugo = True
                            End If
                            If bTankaEditable AndAlso m_UriNew.Bd(ii).TANKA > 0 Then
                                chk_fugo = True
                            End If
                        Case Else
                            tankaMsg = "0"
                            If bGentankaEditable AndAlso m_UriNew.Bd(ii).GENTANKA <> 0 Then
                                chk_fugo = True
                            End If
                            If bTankaEditable AndAlso m_UriNew.Bd(ii).TANKA <> 0 Then
                                chk_fugo = True
                            End If
                    End Select

                    ' When SUR_FUGO or TANKA_FUGO is 0, the expected sign for GENKA and KIN comes
                    ' straight from KNG_FUGO.
                    If m_DenkuUri(lDenkuIdx).SUR_FUGO = 0 OrElse _
                        m_DenkuUri(lDenkuIdx).TANKA_FUGO = 0 Then
                        juKinFugo = m_DenkuUri(lDenkuIdx).KNG_FUGO
                        Select Case juKinFugo
                            Case 1
                                kinMsg = "+"
                                If bGenkaEditable AndAlso m_UriNew.Bd(ii).GENKA < 0 Then
                                    chk_fugo = True
                                End If
                                If bKinEditable AndAlso m_UriNew.Bd(ii).KIN < 0 Then
                                    chk_fugo = True
                                End If
                            Case -1
                                kinMsg = "-"
                                If bGenkaEditable AndAlso m_UriNew.Bd(ii).GENKA > 0 Then
                                    chk_fugo = True
                                End If
                                If bKinEditable AndAlso m_UriNew.Bd(ii).KIN > 0 Then
                                    chk_fugo = True
                                End If
                            Case Else
                                kinMsg = "0"
                                If bGenkaEditable AndAlso m_UriNew.Bd(ii).GENKA <> 0 Then
                                    chk_fugo = True
                                End If
                                If bKinEditable AndAlso m_UriNew.Bd(ii).KIN <> 0 Then
                                    chk_fugo = True
                                End If
                        End Select
                    Else
                        ' Otherwise a nonzero KNG_FUGO is replaced by the product of the quantity
                        ' and unit-price signs. For example, SUR_FUGO -1 and TANKA_FUGO 1 give -1,
                        ' so a positive KIN is flagged. A KNG_FUGO of 0 still requires zero.
                        juKinFugo = m_DenkuUri(lDenkuIdx).KNG_FUGO
                        Select Case juKinFugo
                            Case 1, -1
                                If m_DenkuUri(lDenkuIdx).SUR_FUGO * m_DenkuUri(lDenkuIdx).TANKA_FUGO = 1 Then
                                    kinMsg = "+"
                                    If bGenkaEditable AndAlso m_UriNew.Bd(ii).GENKA < 0 Then
                                        chk_fugo = True
                                    End If
                                    If bKinEditable AndAlso m_UriNew.Bd(ii).KIN < 0 Then
                                        chk_fugo = True
                                    End If
                                Else
                                    kinMsg = "-"
                                    If bGenkaEditable AndAlso m_UriNew.Bd(ii).GENKA > 0 Then
                                        chk_fugo = True
                                    End If
                                    If bKinEditable AndAlso m_UriNew.Bd(ii).KIN > 0 Then
                                        chk_fugo = True
                                    End If
                                End If
                            Case Else
                                kinMsg = "0"
                                If bGenkaEditable AndAlso m_UriNew.Bd(ii).GENKA <> 0 Then
                                    chk_fugo = True
                                End If
                                If bKinEditable AndAlso m_UriNew.Bd(ii).KIN <> 0 Then
                                    chk_fugo = True
                                End If
                        End Select
                    End If

                    ' The warning highlights field 3 and shows the DENKU_RM of the entry, the
                    ' expected signs and LINE_NO. Yes clears the error position and the row's
                    ' remaining checks go on.
                    If chk_fugo Then
                        With m_SpdInfo.Fld(3)
                            PO_ErrRow = lSpdIdxTop + .Dan
                            PO_ErrCol = .Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                            lRet = CInt(MessageBox.Show("伝区が " & m_DenkuUri(lDenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf & _
                                            "   数量＝ " & suMsg & " 、単価･原単価＝ " & tankaMsg & " 、金額･原価＝ " & kinMsg & vbCrLf & vbCrLf & _
                                            "で入力しておく必要があります。（行No＝" & m_UriNew.Bd(ii).LINE_NO & "）" & vbCrLf & _
                                            "このまま続行してもよろしいですか？", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2))
                            Me.Enabled = False
                            If lRet = DialogResult.Yes Then
                                PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = ""
                            Else
                                PO_ErrMsg = "" : Exit Try
                            End If
                        End With

                    End If

                End If


                ' AndAlso binds tighter than OrElse, so this test is (editable SUR = 0) or
                ' (editable TANKA = 0). The highlighted cell is field 9 whenever SUR is 0, even if
                ' that cell is locked, and field 14 otherwise.
                Select Case Trim(m_UriNew.Bd(ii).DENKU_CD)
                    Case "510", "520", "530", "511", "521", "531", "513", "523", "533"
                        If bSurEditable AndAlso m_UriNew.Bd(ii).SUR = 0 OrElse _
                            bTankaEditable AndAlso m_UriNew.Bd(ii).TANKA = 0 Then
                            If m_UriNew.Bd(ii).SUR = 0 Then
                                With m_SpdInfo.Fld(9)
                                    PO_ErrRow = lSpdIdxTop + .Dan
                                    PO_ErrCol = .Retu
                                End With
                            Else
                                With m_SpdInfo.Fld(14)
                                    PO_ErrRow = lSpdIdxTop + .Dan
                                    PO_ErrCol = .Retu
                                End With
                            End If
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                            lRet = CInt(MessageBox.Show(m_UriNew.Bd(ii).LINE_NO & "行目の数量または単価が0です。" & vbCrLf & vbCrLf & _
                                                   "このまま続行してもよろしいですか？", _
                                                   C_GAMEN_NAME, _
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2))
                            Me.Enabled = False
                            If lRet = DialogResult.Yes Then
                                PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = ""
                            Else
                                PO_ErrMsg = "" : Exit Try
                            End If
                        End If
                End Select

                ' The cost-over-amount test runs only for DENKU_CD 510, 520 and 530 and only when
                ' gunyCHECK_GENKAWARE is nonzero. Warning mode asks the user, and any other
                ' nonzero mode blocks. GENKA equal to KIN passes.
                Select Case Trim(m_UriNew.Bd(ii).DENKU_CD)
                    Case "510", "520", "530"
                        If gunyCHECK_GENKAWARE Then
                            If m_UriNew.Bd(ii).GENKA > m_UriNew.Bd(ii).KIN Then
                                If gunyCHECK_GENKAWARE = genmCheck3Type.Warning Then
                                    With m_SpdInfo.Fld(13)
                                        PO_ErrRow = lSpdIdxTop + .Dan
                                        PO_ErrCol = .Retu
                                        Me.Enabled = True
                                        HideEditor(False)
                                        spd1.Focus()
                                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                        lRet = CInt(MessageBox.Show("売上原価が売上金額を超えています。（行No＝" & m_UriNew.Bd(ii).LINE_NO & "）" & vbCrLf & _
                                                        "このまま続行してもよろしいですか？", _
                                                        C_GAMEN_NAME, _
                                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2))
                                        Me.Enabled = False
                                        PO_ErrMsg = ""
                                        If lRet = DialogResult.Yes Then
                                            PO_ErrRow = -1 : PO_ErrCol = -1
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                Else
                                    With m_SpdInfo.Fld(13)
                                        PO_ErrRow = lSpdIdxTop + .Dan
                                        PO_ErrCol = .Retu
                                    End With
                                    PO_ErrMsg = "売上原価が売上金額を超えています。（行No＝" & m_UriNew.Bd(ii).LINE_NO & "）"
                                    Exit Try
                                End If
                            End If
                        End If
                End Select
            Next

            ' After the loop, the earliest return date limits the header dates. The start date may
            ' not be later than it, and the delivery date, or the slip date when there is no
            ' delivery date, may not be later either. The same rows also require the posting
            ' checkbox to stay on.
            If lCntHenkYmd <> "" Then
                If txtStartYmd.Text > lCntHenkYmd Then
                    PO_FocusCtl = txtStartYmd
                    PO_ErrMsg = "開始日を最古(初回)の返却日より後の日付にすることはできません。" & vbCrLf & _
                                "（行No＝" & lCntHenkYmdLINE_NO & _
                                "の初回返却日は " & ToYMDFormat(lCntHenkYmd, FORMAT_DATE_TYPE.SLASH_YMD) & " です。）"
                    Exit Try
                ElseIf txtHaitYmd.Value IsNot Nothing Then
                    '開始日より納品日が前の時はHaitYmdのチェック内で対応
                    If txtHaitYmd.Text > lCntHenkYmd Then
                        PO_FocusCtl = txtHaitYmd
                        PO_ErrMsg = "納品日を最古(初回)の返却日より後の日付にすることはできません。" & vbCrLf & _
                                    "（行No＝" & lCntHenkYmdLINE_NO & _
                                    "の初回返却日は " & ToYMDFormat(lCntHenkYmd, FORMAT_DATE_TYPE.SLASH_YMD) & " です。）"
                        Exit Try
                    End If
                Else
                    If txtDenYmd.Text > lCntHenkYmd Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "納品日を省略する場合には、" & vbCrLf & _
                                    "売上日を最古(初回)の返却日より後の日付にすることはできません。" & vbCrLf & _
                                    "（行No＝" & lCntHenkYmdLINE_NO & _
                                    "の初回返却日は " & ToYMDFormat(lCntHenkYmd, FORMAT_DATE_TYPE.SLASH_YMD) & " です。）"
                        Exit Try
                    End If
                End If

                ' Slips with any returned whole-rental line cannot be saved with posting turned
                ' off.
                If chkKeijoFl.Checked = False Then
                    PO_FocusCtl = chkKeijoFl
                    PO_ErrMsg = "返却入力済みの明細があるため、計上チェックをOFFにすることはできません。"
                    Exit Try
                End If
            End If

            ' Posting off is otherwise only a warning. Any answer other than Yes focuses the
            ' checkbox with an empty message.
            If chkKeijoFl.Checked = False AndAlso _
               MessageBox.Show("計上チェックOFFです。そのまま登録しますか？", _
                                 C_GAMEN_NAME, _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                PO_FocusCtl = chkKeijoFl
                Exit Try
            End If

            '明細合計行数
            If m_BdTotal.LineCnt = 0 Then
                ' An empty slip points at field 4 of the first detail row. Outside add mode, the
                ' message also explains how to delete the slip instead.
                With m_SpdInfo.Fld(4)
                    PO_ErrRow = 0 + .Dan
                    PO_ErrCol = .Retu
                End With
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                If m_Mode <> MyMode.Add_2 Then
                    PO_ErrMsg &= vbCrLf & vbCrLf & "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください"
                End If
                Exit Try
            ElseIf m_BdTotal.LineCnt > 255 Then
                With m_SpdInfo.Fld(3)
                    ' More than 255 lines points at field 3 of the last detail row. For example,
                    ' with 300 rows, DanSuu 2 and Dan 0, the grid row is 598.
                    PO_ErrRow = (m_UriNew.Bd.Count - 1) * m_SpdInfo.DanSuu + .Dan
                    PO_ErrCol = .Retu
                End With
                PO_ErrMsg = "明細が" & 255 & "行を超えています。"
                Exit Try
            End If

            ' The credit check runs only when the customer has YSN_T_DAY or YSN_R_DAY set,
            ' gunyCHECK_YOSINGAKU is nonzero, and the target's GENKAKE_FL is Kake or Mae.
            If m_Seqsk.YSN_T_DAY.Trim <> "" OrElse _
               m_Seqsk.YSN_R_DAY.Trim <> "" Then
                If gunyCHECK_YOSINGAKU Then
                    If m_Target.GENKAKE_FL = genmGenKakeFl.Kake OrElse _
                       m_Target.GENKAKE_FL = genmGenKakeFl.Mae Then

                        Dim stSaiken As New FK20.typFK20Saiken
                        ' GetSaikenInfo fills stSaiken. A return of 15 skips the comparison, 0
                        ' runs it, and any other code exits with whatever message is already set.
                        lRet = GetSaikenInfo(False, stSaiken)
                        Select Case lRet
                            Case 15
                                '処理続行
                            Case 0

                                ' A gunyJYU_YOSHIN_CHECK of 0 compares JunUrikkSaiken with
                                ' YsnLimGak, and any other value compares EigyoSaiken. A balance
                                ' exactly equal to the limit passes.
                                If gunyJYU_YOSHIN_CHECK = 0 Then

                                    If stSaiken.JunUrikkSaiken <= stSaiken.YsnLimGak Then
                                        '処理続行
                                    Else
                                        Dim sMsg As String = ""
                                        ' A blank YsnLimDay makes the message speak of the current
                                        ' balance, and otherwise of the balance up to that
                                        ' formatted date.
                                        If stSaiken.YsnLimDay.Trim = "" Then
                                            sMsg = "現在の"
                                        Else
                                            sMsg = ToYMDFormat(stSaiken.YsnLimDay, FORMAT_DATE_TYPE.SLASH_YMD) & " までの"
                                        End If
                                        sMsg &= "登録済み伝票の純売掛債権額は" & vbCrLf & Format(stSaiken.JunUrikkSaiken, "#,##0") & "円です。"
                                        ' Warning mode lets the user go on past the limit. Any
                                        ' other nonzero mode blocks and tells the user to raise
                                        ' the limit in customer registration.
                                        If gunyCHECK_YOSINGAKU = genmCheck3Type.Warning Then
                                            If MessageBox.Show(sMsg & vbCrLf & vbCrLf & _
                                                               "純売掛債権が与信限度額を超えています。" & vbCrLf & _
                                                               "このまま続行してもよろしいですか？", _
                                               C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                                '処理続行
                                            Else
                                                Exit Try
                                            End If
                                        Else
                                            PO_ErrMsg = sMsg & vbCrLf & vbCrLf & _
                                                        "純売掛債権が与信限度額を超えていますので登録できません。" & vbCrLf & _
                                                        "この画面を一旦終了し、[メニュー]→[得意先登録]で与信限度額を増額して下さい。"
                                            Exit Try
                                        End If
                                    End If
                                Else
                                    If stSaiken.EigyoSaiken <= stSaiken.YsnLimGak Then
                                        '処理続行
                                    Else
                                        Dim sMsg As String = ""
                                        If stSaiken.YsnLimDay.Trim = "" Then
                                            sMsg = "現在の"
                                        Else
                                            sMsg = ToYMDFormat(stSaiken.YsnLimDay, FORMAT_DATE_TYPE.SLASH_YMD) & " までの"
                                        End If
                                        sMsg &= "登録済み伝票の営業債権額は" & vbCrLf & Format(stSaiken.EigyoSaiken, "#,##0") & "円です。"
                                        If gunyCHECK_YOSINGAKU = genmCheck3Type.Warning Then
                                            If MessageBox.Show(sMsg & vbCrLf & vbCrLf & _
                                                               "営業債権額が与信限度額を超えています。" & vbCrLf & _
                                                               "このまま続行してもよろしいですか？", _
                                               C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                                '処理続行
                                            Else
                                                Exit Try
                                            End If
                                        Else
                                            PO_ErrMsg = sMsg & vbCrLf & vbCrLf & _
                                                        "営業債権額が与信限度額を超えていますので登録できません。" & vbCrLf & _
                                                        "この画面を一旦終了し、[メニュー]→[得意先登録]で与信限度額を増額して下さい。"
                                            Exit Try
                                        End If
                                    End If
                                End If

                            Case Else
                                Exit Try
                        End Select
                    End If
                End If
            End If

            ' This line is reached only when no check left through Exit Try. Confirmed warnings do
            ' not stop it.
            lRtn = 0

        Catch ex As Exception
            ' The stack trace is taken inside this method, so frame 0 is ErrCheck_2. The message
            ' therefore ends with this form's type name and the method name.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

        ' Returns 0 on success and -255 otherwise. The caller tells a header failure from a grid
        ' failure by whether PO_FocusCtl or PO_ErrRow is set. An empty PO_ErrMsg means the user
        ' declined a question.
        Return lRtn

    End Function

End Class
