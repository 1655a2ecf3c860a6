' Loads an existing sales slip for editing or deletion, copies its header and customer master
' values onto the form and the unit-price lookup arguments, then lowers the screen permission
' flags in m_GamenKyoka when billing confirmation, the input date range, the numbering range, the
' bulk-tax slip setting, transfer status or an unused customer forbids changes. The period-price
' helpers share the m_KikanTnk cache, whose slot 0 is filled by AddToKikanTnkLst_HinCdNasi right
' after it clears the list. AddToKikanTnkLst_OneHin falls back to that slot, so that method is
' expected to run before any item is cached. The two lookup methods call AddToKikanTnkLst_OneHin
' and return indexes into the cache, one by a computed period end date and one by period name.
' Smaller helpers set the delivery-note checkbox, the cash/credit radio buttons and coloured
' numeric labels.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "     メンバー変数 "

    '---------------------------------------------------------------
    '2009.04.20 INS START P-02255
    'メモ	：クラス名宣言
    '-------------------------------------------------------------------------------
    '2009.04.20 INS E N D

#End Region

#Region "     プロシージャ "


    ''' *****************************************************************************
    ''' <summary>      入力項目チェック(編集時1)</summary>
    ''' <param name="PO_FocusCtl" >  (INP/OUT)フォーカスオブジェクト </param>
    ''' <param name="PO_ErrMsg"  >  (OUT)エラーメッセージ           </param>
    ''' <returns>      0     ：正常               </returns>
    ''' <returns>      0以外 ：エラー             </returns>
    ''' <remarks></remarks>
    ''' <create>       2009.11.26 新規作成  P-02405 売上登録に伴う入力漏れ修正         </create>
    ''' <update>       </update>
    ''' *****************************************************************************
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, _
                                     ByRef PO_ErrMsg As String, _
                            Optional ByVal PI_IsQuickEdit As Boolean = False _
                                     ) As Integer

        '----------------------------------------------------------------------
        'メモ   ：1. 引数（伝票NO）のヘッダが無かった場合、
        '       ：　　エラーリターン（PO_ErrMsg はこの関数でセットすること）
        '       ：2. 得意先が得意先マスタに存在しない場合、
        '       ：　　エラーリターン（PO_ErrMsg はこの関数でセットすること）
        '       ：3. 出荷先が出荷先マスタに存在しない場合、
        '       ：　　エラーリターン（必要な時だけ使用。）
        '       ：　　（PO_ErrMsg はこの関数でセットすること）
        '       ：4. ヘッダから読み出したMyDbArgを引数としてセット
        '----------------------------------------------------------------------

        Dim iRetCD As Integer
        ' Set to 1 when DATA_NO falls outside the m_Saiban numbering range; it is reset to 0
        ' before each range test.
        Dim nMinMax As Integer

        ' Every Exit Try leaves this -255 in place, so any failure path returns a non-zero code
        ' with PO_ErrMsg and PO_FocusCtl describing it.
        ErrCheck_Edit_1 = -255

        Try
            ' Outputs are cleared first, so a caller never sees a focus control or message left
            ' over from an earlier call.
            PO_FocusCtl = Nothing

            PO_ErrMsg = ""

            '入力年月日設定レイアウト取得()
            '2009.11.26 INS START P-02405
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '★★ 未入力チェック

            If PI_IsQuickEdit = False AndAlso Me.txtDenNo.Text = "" Then
                ' Outside quick edit the slip number must have been typed; quick edit fills it
                ' from the loaded record further down instead.
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Try
            End If

            '2009.11.26 INS END P-02405

            'ヘッダ構造体に読み込み
            '----------------------------------------------------------------------
            iRetCD = m_clsUri.GetOneDenpyo(m_Target.DATA_NO, m_UriOld, PO_ErrMsg, False)

            '戻り値チェック
            If iRetCD <> 0 Then
                ' Any load failure sends focus to the slip number box. Only code 15 gets a message
                ' written here; other codes keep whatever message GetOneDenpyo produced.
                PO_FocusCtl = Me.txtDenNo
                If iRetCD = 15 Then
                    If PI_IsQuickEdit Then
                        ' In quick edit the user typed no slip number, so the message reports the
                        ' internal data number that was requested instead.
                        PO_ErrMsg = "指定された売上伝票は既に削除されています。" & vbCrLf &
                                    "（売上データヘッダ" & "　" & "データNo[" & m_Target.DATA_NO & "]）"
                    Else
                        ' Manual entry: code 15 means the typed slip number matched no header.
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If

                ' Returns -255 because the header could not be read.
                Exit Try
            End If

            '---------------------------------------------------------------
            '2009.11.26 INS START P-02405
            If PI_IsQuickEdit Then
                ' Quick edit shows the slip number from the loaded header, and clearing Modified
                ' marks it as a programmatic value rather than a user edit.
                Me.txtDenNo.Text = m_UriOld.DEN_NO
                Me.txtDenNo.Modified = False    'ChangeValueToFixedAsta() の為
            End If
            ' From here on the code reads and displays m_UriNew, leaving m_UriOld as the record
            ' GetOneDenpyo returned.
            m_UriNew = m_UriOld.Clone 'JDATA_NO を 変更できるよう
            '2009.11.26 INS END P-02405

            With m_Target
                ' These header values are stored on m_Target. TAX_PROC_FL is compared with the
                ' customer master below and also decides the tax type passed to the unit-price
                ' lookup.
                .JDATA_NO = m_UriNew.JDATA_NO
                .GENKAKE_FL = m_UriNew.GENKAKE_FL '  現掛フラグ
                .TAX_PROC_FL = m_UriNew.TAX_PROC_FL ' 税処理区分
                .SIME_TYPE = m_UriNew.SIME_TYPE '  0:締まらない 1:締まる
                .MEMO = m_UriNew.MEMO ' メモ欄
            End With

            '------------------------------------------------------------------------
            ' DB値を 画面コントロールに表示
            '------------------------------------------------------------------------
            With m_UriNew
                ' Order number, customer code and names come from the slip header, not from the
                ' customer master, so the slip shows what was saved with it.
                Me.txtJyuNo.Text = .JYU_NO
                Me.txtJyuNo.Modified = False    'ChangeValueToFixedAsta() の為

                Me.txtTokskCd.Text = .TOKSK_CD
                Me.txtTokskCd.Modified = False    'ChangeValueToFixedAsta() の為
                Me.txtTokskNm1.Text = .TOKSK_NM1
                Me.txtTokskNm2.Text = .TOKSK_NM2

                ' The tax-handling combo and the closing-type combo are positioned from the slip's
                ' stored codes.
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                FK04_GetComboSelectIndex(Me.cboSimeType, .SIME_TYPE, True, 0, 0)
            End With

            '------------------------------------------------------------------------
            ' 得意先マスタから読み出し
            '------------------------------------------------------------------------

            '2010.02.09 INS START P-02576 請求時外税と得意先マスタへの反映について
            iRetCD = GetTokskStruct(m_UriNew.TOKSK_CD, m_UriNew.SEQSK_CD, MstDef.defFindSiyoKbn.All)
            '2010.02.09 INS E N D P-02576

            '戻り値チェック
            If iRetCD <> 0 Then
                ' A failed customer lookup blocks the whole edit. Code 15 means the slip's
                ' customer code no longer exists in the master, and that is the only code given a
                ' message here.
                PO_FocusCtl = Me.txtDenNo
                If iRetCD = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf &
                                "指定伝票の得意先コード（" & m_UriNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf &
                                "処理を続行できません"
                End If
                ' Returns -255; nothing below runs without m_Toksk data.
                Exit Try
            End If

            '2009.11.27 INS START P-02401
            If m_Toksk.TAX_PROC_FL <> m_Target.TAX_PROC_FL Then

                ' Turns the customer master's tax code into a label for the notice. Any code not
                ' listed, including an unknown one, is labelled non-taxable.
                Dim sT_New As String
                Select Case m_Toksk.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        sT_New = "請求時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        sT_New = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        sT_New = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        sT_New = "明細毎外税"
                    Case Else
                        sT_New = "不課税"
                End Select

                ' The same mapping for the tax code stored on the slip itself.
                Dim sT_Old As String
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        sT_Old = "請求時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        sT_Old = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        sT_Old = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        sT_Old = "明細毎外税"
                    Case Else
                        sT_Old = "不課税"
                End Select

                ' This notice is informational only. Processing continues and the slip keeps its
                ' own tax code; nothing is changed to match the customer.
                MessageBox.Show("【注意】" & vbCrLf &
                                "この伝票の税処理区分は " & sT_Old & " ですが、" & vbCrLf &
                                "得意先の税処理区分は " & sT_New & " に変更されています。", C_GAMEN_NAME,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            '2009.11.27 INS E N D P-02401

            '単価照会引数に設定
            With Me.m_FK08UriTnkArg
                ' Unit-price lookup arguments come from the customer master: price types and rates
                ' for sales and rentals, and rounding flags.
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                .TKA_SYURUI_RENT = m_Toksk.TKA_SYURUI_RENT                  '2012.01.12 APP 
                .TKA_KAKE_RATE_RENT = m_Toksk.TKA_KAKE_RATE_RENT            '2012.01.12 APP 
                ' Only per-slip tax-inclusive slips look up tax-included prices (Komi); every
                ' other tax code, including billing-time and per-line external tax, uses
                ' tax-excluded prices (Nuki).
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then   '外税処理対応 2012.11.05
                    .ZeiType = FK08.FK08ZeiType.Komi                        '外税処理対応 2012.11.05
                Else                                                        '外税処理対応 2012.11.05
                    .ZeiType = FK08.FK08ZeiType.Nuki                        '外税処理対応 2012.11.05
                End If                                                      '外税処理対応 2012.11.05
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL

                '2010.06.09 UPD(S) P-03216 エラー96 FKAS048 得意先特別単価マスタ確認依頼
                .TOKHIN_TANKA_KBN = gunyTOKHIN_TANKA_KBN

            End With

            '------------------------------------------------------------------------
            ' 日付の設定
            '------------------------------------------------------------------------
            ResetKjnDate(m_UriNew.DEN_YMD, m_UriNew.START_YMD, m_UriNew.HAIT_YMD, False, False)

            '2010.02.08 INS START P-02576 請求時外税と得意先マスタへの反映について
            '売上伝票(請求時一括消費税)読込み
            '------------------------------------------------------------------------
            If m_UriNew.DEN_NO <> 999999999 Then
                ' Skipped for slip number 999999999, the number the code treats as the
                ' billing-time bulk consumption tax slip; every other slip reads its tax details
                ' here, and a failure returns -255 with focus on the slip number.
                iRetCD = PullOutTaxInfoFromBdList(PO_ErrMsg)
                If iRetCD <> 0 Then
                    '戻り値チェック
                    PO_FocusCtl = Me.txtDenNo
                    Exit Try
                End If
            End If
            '2010.02.08 INS E N D

            FK01_WriteOpeLog("表示", "売上No: " & txtDenNo.Text & ", " &
                                   "得意先コード: " & txtTokskCd.Text & ", " &
                                   "伝票日付: " & m_UriNew.DEN_YMD)

            '================================================================================================================
            ' 請求確定済みの場合、処理の編集、追加、削除を抑制する
            '================================================================================================================
            '   請求確定済み
            '   →請求確定年月日が締年月日以降なら請求確定済み
            If m_UriNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi AndAlso Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                '2020.08.04 UPD START
                Dim strSeiqKakuteiYmd As String = Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                ' Both dates pass through the same conversion, so the text comparison below
                ' compares like with like.
                Dim strSimeYmd = Com06_99toDD(m_UriNew.SIME_YMD)
                ' A slash-formatted copy of the closing date, used only in the message.
                Dim strSimeYmdDisp = ToYMDFormat(strSimeYmd, FORMAT_DATE_TYPE.SLASH_YMD)

                ' Text comparison of the two converted dates: when billing was confirmed on or
                ' after this slip's closing date, the slip is locked.
                If strSeiqKakuteiYmd >= strSimeYmd Then

                    ' Every permission is turned off: value editing, row add/delete/move and the
                    ' database update.
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = False
                    End With

                    ' In quick edit the form is shown before the message box, so the form is
                    ' visible when the message appears.
                    If PI_IsQuickEdit Then
                        Me.Show()
                    End If

                    MessageBox.Show(strSimeYmdDisp & "の請求確定済みのため、変更できません。",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Returns success on purpose, so the caller still opens the slip but only for
                    ' viewing under the lowered flags. The remaining checks are skipped.
                    Return 0
                End If
                '2020.08.04 UPD E N D

            End If


            ' Edit modes run the full lock checks only when the user has edit rights. Any other
            ' mode runs the delete checks, which mostly clear only DbKousin.
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Edit_2
                    ' Without edit rights none of the edit checks below run, and the flags are
                    ' left as they were.
                    If m_Kengen.Edit Then
                        '設定された年月日入力範囲外の場合、修正不可とする。
                        If Trim(gunyINP_MIN_YMD) <> "" AndAlso
                               gunyINP_MIN_YMD > m_UriNew.DEN_YMD Then
                            ' These checks do not exit, so several can fire in turn. Each one
                            ' clears the same flags again and shows its own message.
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If

                            MessageBox.Show("指定されたデータは、入力可能年月日自(" &
                                            ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) &
                                                        ")未満のため、修正できません。",
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '設定された年月日入力範囲外の場合、修正不可とする。
                        If Trim(gunyINP_MAX_YMD) <> "" AndAlso
                               m_UriNew.DEN_YMD > gunyINP_MAX_YMD Then
                            ' The upper bound works the same way: a slip dated after
                            ' gunyINP_MAX_YMD is locked. A blank setting means no limit.
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If

                            MessageBox.Show("指定されたデータは、入力可能年月日至(" &
                                            ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) &
                                                        ")超のため、修正できません。",
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '------------------------------------------------------------------------------
                        '2013.01.09  採番管理マスタに設定された範囲外の採番Noのデータの場合、修正不可とする。
                        '------------------------------------------------------------------------------
                        nMinMax = 0

                        ' A non-zero MAX_NO gives a closed range. For example, with MIN_NO 1000
                        ' and MAX_NO 1999, a DATA_NO of 2005 sets nMinMax to 1 and locks the slip.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO <= m_UriNew.DATA_NO AndAlso
                                                   m_UriNew.DATA_NO <= m_Saiban.MAX_NO Then
                            Else
                                nMinMax = 1
                            End If
                        Else
                            ' With MAX_NO 0 only the lower bound applies. For example, MIN_NO 1000
                            ' with DATA_NO 2005 passes.
                            If m_Saiban.MIN_NO <= m_UriNew.DATA_NO Then
                            Else
                                nMinMax = 1
                            End If
                        End If

                        ' An out-of-range number turns off every permission, the same way as the
                        ' date checks.
                        If nMinMax = 1 Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If

                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf &
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf &
                                            "　拠点間で採番範囲が重複しないように設定されています。）",
                                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '----------------------------------------------------------------------
                        '2013.01.09  請求時一括消費税データは、この画面では行追加、行削除、行移動不可に設定する。
                        '----------------------------------------------------------------------
                        If m_UriNew.DEN_NO = 999999999 Then
                            ' On the bulk tax slip, adding, deleting and moving rows are always
                            ' off. Value editing and saving are also turned off only when the bulk
                            ' tax setting is IkktuSehg.
                            With m_GamenKyoka
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                            End With
                            If gunyUSE_ZEIDENPYU = FKDef.genmZeiDenTyp.IkktuSehg Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .DbKousin = False
                                End With
                                If PI_IsQuickEdit Then
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは請求時一括消費税データです。" & vbCrLf &
                                                "現在の運用設定では、この画面で修正することはできません。",
                                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '----------------------------------------------------------------------
                        '2013.01.09  既に転記処理済みの場合、修正不可とする。
                        '----------------------------------------------------------------------
                        If m_UriNew.TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso
                           gunyTENKIKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                            ' A transferred slip is locked unless the transfer permission setting
                            ' gunyTENKIKYOKA_KBN is Ari.
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは転記済みのため、修正できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '2009.06.24 INS START P-02252
                        '------------------------------------------------------------
                        '使用しない得意先に属するデータは修正不可とする
                        '------------------------------------------------------------
                        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            ' A slip whose customer is not marked as in use is locked completely.
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。",
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        '2009.06.24 INS E N D 

                    End If
                ' The delete path clears only DbKousin and does not call Me.Show. The
                ' unused-customer check at the end is the one exception: it clears every flag.
                Case Else
                    '設定された年月日入力範囲外の場合、削除不可とする。
                    If Trim(gunyINP_MIN_YMD) <> "" AndAlso
                           gunyINP_MIN_YMD > m_UriNew.DEN_YMD Then
                        ' A slip dated before the minimum input date cannot be deleted; a blank
                        ' minimum skips this check.
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、入力可能年月日自(" &
                                        ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) &
                                                    ")未満のため、削除できません。",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '設定された年月日入力範囲外の場合、削除不可とする。
                    If Trim(gunyINP_MAX_YMD) <> "" AndAlso
                           m_UriNew.DEN_YMD > gunyINP_MAX_YMD Then
                        ' A slip dated after the maximum input date cannot be deleted; a blank
                        ' maximum skips this check.
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、入力可能年月日至(" &
                                        ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) &
                                                    ")超のため、削除できません。",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '------------------------------------------------------------------------------
                    '2013.01.09  採番管理マスタに設定された範囲外の採番Noのデータの場合、削除不可とする。
                    '------------------------------------------------------------------------------
                    nMinMax = 0

                    ' Same range test as the edit path, with the same numbers: MIN_NO 1000 and
                    ' MAX_NO 1999 block DATA_NO 2005.
                    If m_Saiban.MAX_NO <> 0 Then
                        ' MAX_NO 0 again means there is no upper limit.
                        If m_Saiban.MIN_NO <= m_UriNew.DATA_NO AndAlso
                                               m_UriNew.DATA_NO <= m_Saiban.MAX_NO Then
                        Else
                            nMinMax = 1
                        End If
                    Else
                        If m_Saiban.MIN_NO <= m_UriNew.DATA_NO Then
                        Else
                            nMinMax = 1
                        End If
                    End If

                    ' Outside the numbering range, only deletion is refused.
                    If nMinMax = 1 Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf &
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf &
                                        "　拠点間で採番範囲が重複しないように設定されています。）",
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '----------------------------------------------------------------------
                    '2013.01.09  請求時一括消費税データは、この画面では削除不可に設定する。
                    '----------------------------------------------------------------------
                    If m_UriNew.DEN_NO = 999999999 Then
                        ' Deleting the bulk tax slip is refused only under the IkktuSehg setting.
                        If gunyUSE_ZEIDENPYU = FKDef.genmZeiDenTyp.IkktuSehg Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは請求時一括消費税データです。" & vbCrLf &
                                            "現在の運用設定では、この画面で削除することはできません。",
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '----------------------------------------------------------------------
                    '2013.01.09  既に転記処理済みの場合、削除不可とする。
                    '----------------------------------------------------------------------
                    If m_UriNew.TENSO_FL = FKDef.genmTensoFl.Sumi AndAlso
                       gunyTENKIKYOKA_KBN <> FKDef.genmKyokaKbn.Ari Then
                        ' Deleting a transferred slip is refused unless transfer permission is
                        ' Ari.
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは転記済みのため、削除できません。",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '2009.06.24 INS START P-02252
                    '------------------------------------------------------------
                    '使用しない得意先に属するデータは削除不可とする
                    '------------------------------------------------------------
                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' Unlike the other delete checks, this one clears every flag and shows the
                        ' form in quick edit.
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                        If PI_IsQuickEdit Then
                            Me.Show()
                        End If
                        MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    '2009.06.24 INS E N D 
            End Select

            ' Returns 0 even when permissions were lowered above, so callers must read
            ' m_GamenKyoka to learn what is still allowed.
            Return 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the class and
            ' method that failed. The return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' Hides, disables and unchecks the delivery-note checkbox first. It is made visible again,
    ''' still unchecked, only in Add_2 or Edit_2 mode, when the customer's delivery-note print flag
    ''' is not Nasi and the user holds the m_nKyokaKbn_NhnLst permission.
    ''' </summary>
    Private Sub SetSokudenCheck(ByVal PI_Mode As MyMode)
        ' Any exception text collected in the Catch is shown by the Finally block, so this routine
        ' reports its own errors instead of returning them.
        Dim sErrMsg As String = ""

        Try
            With Me.chkSokuden_Nouhin
                '2013.04.01 納品書印刷機能の有効/無効を制御する。
                .Enabled = False
                .Visible = False
                .Checked = False

                ' Any other mode keeps the checkbox hidden and unchecked.
                If PI_Mode = MyMode.Add_2 OrElse PI_Mode = MyMode.Edit_2 Then
                    If m_Toksk.NHN_PRN_FL <> FKDef.genmNhnPrnFl.Nasi Then

                        '2013.04.02 納品書印刷（作成／印刷／保存）
                        If FK01_Kengen_CanUse(m_nKyokaKbn_NhnLst) Then
                            ' The box starts unchecked even when shown, so printing a delivery
                            ' note is always the user's own choice.
                            .Enabled = True
                            .Visible = True
                            .Checked = False            '2013.04.03 初期状態はチェックOFF
                        End If

                    End If
                End If

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod().ReflectedType.ToString() & vbCrLf &
                      st.GetMethod().Name
        Finally
            ' An empty message means no exception occurred, so nothing is shown.
            If sErrMsg <> "" Then

                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any real change of the checkbox state enables the update button, including the reset to
    ''' unchecked in SetSokudenCheck when the box was ticked.
    ''' </summary>
    Private Sub chkSokuden_Nouhin_CheckedChanged(sender As Object, e As EventArgs) Handles chkSokuden_Nouhin.CheckedChanged
        '2013.04.12 更新ボタンを使用可能にする。
        ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>
    ''' Cash checks the cash radio button; every other flag value, including unknown ones, checks
    ''' the credit button.
    ''' </summary>
    Private Sub SetRadGenkakeFl(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)
        ' 現金掛きフラグ
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Cash
                radGenkakeFl_Cash.Checked = True
            Case Else
                radGenkakeFl_Kake.Checked = True
        End Select

        ' When the flag is set, both buttons drop out of the tab order. This routine never sets
        ' TabStop back to True.
        If m_IsSkip_GenkakeFl Then
            radGenkakeFl_Kake.TabStop = False
            radGenkakeFl_Cash.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' A Nothing label is ignored. Negative numbers turn the text red and everything else black; a
    ''' value that is not numeric leaves the label blank.
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, _
                                    ByVal PI_Value As Object)
        If PI_Label IsNot Nothing Then
            With PI_Label

                ' IsNumeric is tested first, so CDec is only reached for values it can convert.
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                .Text = ""

                If IsNumeric(PI_Value) Then
                    Select Case PI_Label.Name
                        Case Me.lblArariRitu.Name
                            ' The gross-margin label shows a whole percent. CInt rounds halves to
                            ' even, so 12.5 shows as 12% and 13.5 as 14%.
                            .Text = CInt(PI_Value) & "%"
                        Case Me.lblJurSum.Name
                            ' The sales total uses the shared decimal display format
                            ' gstrFmtJurSyosuDisp.
                            .Text = Format(CDec(PI_Value), gstrFmtJurSyosuDisp)
                        Case Else
                            ' Every other label is shown as a whole number with thousands
                            ' separators, for example -1234567 becomes -1,234,567 shown in red.
                            .Text = Format(CDec(PI_Value), "#,##0")
                    End Select
                End If
            End With
        End If
    End Sub

    '2009.03.30 INS START
    ' P-02241
    ''' *****************************************************************************
    ''' <summary>      期間単価の配列に【品目を特定しない】場合の期間単価を追加する</summary>
    ''' <param name="PO_ErrMsg">  (OUT)エラーメッセージ           </param>
    ''' <returns>      0     ：正常               </returns>
    ''' <returns>      0以外 ：エラー             </returns>
    ''' <remarks></remarks>
    ''' <create>       2009.03.31 新規作成　                </create>
    ''' <update>       </update>
    ''' *****************************************************************************
    Private Function AddToKikanTnkLst_HinCdNasi(ByRef PO_ErrMsg As String) As Integer

        ' A fresh structure for the entry whose prices are not tied to any item.
        Dim typKikanTnkOneHin0 As New typKikanTnkOneHin

        ' Stays -255 when the lookup fails with a code other than 0 or 15.
        AddToKikanTnkLst_HinCdNasi = -255

        Try
            ' The whole cache is emptied on the next line, so this entry becomes slot 0.
            ' AddToKikanTnkLst_OneHin relies on that slot as its fallback.
            PO_ErrMsg = ""

            '主キー未入力で期間単価を取得
            '-----------------------------------------
            m_KikanTnk.Clear()                                                      'Listを初期化
            typKikanTnkOneHin0.Initialize()                                         '1品目の期間単価構造体を初期化
            ' An empty item code marks the no-item entry; item lookups compare trimmed codes
            ' against this value.
            typKikanTnkOneHin0.HIN_CD = ""                                          '品目を特定しない

            ' Code 0 caches the prices that were found.
            Select Case m_clsKikanTnk.GetKikanTnk_HinCdNasi(typKikanTnkOneHin0.KikanTnkLst, PO_ErrMsg)
                Case 0
                    m_KikanTnk.Add(typKikanTnkOneHin0)                              '品目を特定しない単価を追加
                ' Code 15 means no such prices exist. An empty entry is still added so that slot 0
                ' always exists after success.
                Case 15
                    typKikanTnkOneHin0.KikanTnkLst.Clear()
                    m_KikanTnk.Add(typKikanTnkOneHin0)                              '品目を特定しない単価（空）を追加
                ' Any other code returns -255 and leaves the cache empty, because it was already
                ' cleared.
                Case Else
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            ' Reports the failing class and method; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try
    End Function

    ''' *****************************************************************************
    ''' <summary>      期間単価の配列に指定の品目の期間単価を追加する</summary>
    ''' <param name="PO_Idx">     (OUT)品目の配列Index            </param>
    ''' <param name="PO_ErrMsg">  (OUT)エラーメッセージ           </param>
    ''' <returns>      0     ：正常               </returns>
    ''' <returns>      0以外 ：エラー             </returns>
    ''' <remarks></remarks>
    ''' <create>       2009.03.26 新規作成　                </create>
    ''' <update>       </update>
    ''' *****************************************************************************
    Private Function AddToKikanTnkLst_OneHin(ByVal PI_HinCd As String, _
                                             ByRef PO_Idx As Integer, _
                                             ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_ReadFromDB As Boolean = False) As Integer

        ' Returns an index into m_KikanTnk for the trimmed item code, reading from the database
        ' only when the item is not cached or when PI_ReadFromDB asks for a refresh.
        Dim iRetCD As Integer
        Dim typKikanTnkOneHin0 As New typKikanTnkOneHin

        AddToKikanTnkLst_OneHin = -255

        Try

            ' -1 means no index yet; it stays -1 on every failure path.
            PO_Idx = -1
            PO_ErrMsg = ""

            '既に抽出されている品目かを探す
            '----------------------------------------------------------------------
            For i As Integer = 0 To m_KikanTnk.Count - 1
                '品目が既に配列に追加されている場合
                If m_KikanTnk(i).HIN_CD.Trim = PI_HinCd.Trim Then
                    '指定の品目を最新に更新する場合
                    If PI_ReadFromDB = True Then
                        'キャッシュデータから削除して、下処理で改めて読込む。
                        m_KikanTnk.RemoveAt(i)
                        ' For a refresh the cached entry is removed and read again below, which
                        ' appends it at the end. Entries after it shift down by one, so indexes
                        ' held by callers can go stale.
                        Exit For
                    Else
                        '該当品目の期間単価が取得できていない場合
                        If m_KikanTnk(i).KikanTnkLst.Count = 0 Then
                            '【品目を特定しない】の期間単価レコードを正常終了として返す
                            PO_Idx = 0
                        Else
                            '該当品目の期間単価を返す
                            PO_Idx = i
                        End If

                        ' A cached item with no period prices falls back to index 0, the no-item
                        ' prices. Otherwise its own index is returned.
                        Return 0
                    End If
                End If
            Next i

            '期間単価レイアウトを初期化
            '----------------------------------------------------------------------
            typKikanTnkOneHin0.Initialize()
            ' The code is stored trimmed, matching the trimmed comparison in the search loop.
            typKikanTnkOneHin0.HIN_CD = PI_HinCd.Trim

            '期間単価照会クラスモジュールを呼び出す
            '----------------------------------------------------------------------
            iRetCD = m_clsKikanTnk.GetKikanTnk(typKikanTnkOneHin0.HIN_CD, typKikanTnkOneHin0.KikanTnkLst, PO_ErrMsg)
            ' Code 0 appends the item's prices and returns the new last index.
            Select Case iRetCD
                Case 0  '正常終了の場合
                    m_KikanTnk.Add(typKikanTnkOneHin0)                                      '期間単価を追加
                    PO_Idx = m_KikanTnk.Count - 1                                           '対象とした品目の期間単価Indexを返す
                ' Code 15 still caches an empty entry, so the next lookup for this item returns
                ' slot 0 without reading the database again.
                Case 15 '指定の品目の期間単価が登録されていない場合
                    typKikanTnkOneHin0.KikanTnkLst.Clear()                                  'まず、自品目をクリア
                    m_KikanTnk.Add(typKikanTnkOneHin0)                                      '期間単価を追加
                    PO_Idx = 0                                                              '対象とした品目の期間単価Indexを返す
                    ' On a refresh the no-item prices in slot 0 are read again too. Only a
                    ' negative result counts as failure here, so a "not found" result is accepted.
                    If PI_ReadFromDB = True Then
                        '期間単価テーブルに該当品目のレコードが登録されていない場合
                        '品目を特定しない期間単価を最新に読み直す
                        iRetCD = m_clsKikanTnk.GetKikanTnk_HinCdNasi(m_KikanTnk(0).KikanTnkLst, PO_ErrMsg)
                        If iRetCD < 0 Then
                            '処理終了
                            Exit Try
                        End If
                    End If
                ' Any other code returns -255 and caches nothing for this item.
                Case Else
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            ' Reports the failing class and method; PO_Idx keeps whatever value it had when the
            ' exception occurred.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try
    End Function

    ''' *****************************************************************************
    ''' <summary>      期間単価の配列からを指定の品目の期間単価インデックスを返す（指定の期間区分から探す）</summary>
    ''' <param name="PO_HinIdx">  (OUT)品目の期間単価のIndex     </param>
    ''' <param name="PO_KikanIdx">(OUT)期間単価のIndex           </param>
    ''' <param name="PO_KikanNm">  (OUT)期間単価の期間区分名称    </param>
    ''' <param name="PO_ErrMsg">  (OUT)エラーメッセージ           </param>
    ''' <returns>      0     ：正常               </returns>
    ''' <returns>      0以外 ：エラー             </returns>
    ''' <remarks></remarks>
    ''' <create>       2009.03.26 新規作成　                </create>
    ''' <update>       </update>
    ''' *****************************************************************************
    Private Function GetMatchIdxFromKikanTnkLst(ByVal PI_HinCd As String, _
                                                ByVal PI_StartYmd As String, _
                                                ByVal PI_EndYmd As String, _
                                                ByRef PO_HinIdx As Integer, _
                                                ByRef PO_KikanIdx As Integer, _
                                                ByRef PO_KikanNm As String, _
                                                ByRef PO_ErrMsg As String, _
                                       Optional ByVal PI_ReadFromDB As Boolean = False) As Integer


        ' Picks the first period of the item whose end limit, computed from the start date, is on
        ' or after the end date. It also returns that period's name.
        Dim dtStart As DateTime
        Dim dtEnd As DateTime
        Dim dtRet As DateTime

        ' Stays -255 when caching the item fails or an exception occurs.
        GetMatchIdxFromKikanTnkLst = -255

        Try
            PO_HinIdx = -1
            PO_KikanIdx = -1
            PO_ErrMsg = ""

            '品目の期間単価が抽出されていない場合、期間単価クラスを呼び出す
            '----------------------------------------------------------------------
            If AddToKikanTnkLst_OneHin(PI_HinCd.Trim, PO_HinIdx, PO_ErrMsg, PI_ReadFromDB) <> 0 Then
                ' PO_HinIdx and PO_ErrMsg were already filled by AddToKikanTnkLst_OneHin.
                Exit Try
            End If

            '期間区分を求める
            '----------------------------------------------------------------------
            If Com06_CheckYmd(PI_StartYmd) = 0 AndAlso
                       Com06_CheckYmd(PI_EndYmd) = 0 Then

                dtStart = Com06_ToDate(PI_StartYmd, DATESTR_TYPE.YMD)

                dtEnd = Com06_ToDate(PI_EndYmd, DATESTR_TYPE.YMD)
            Else
                ' An invalid start or end date still returns 0, with a valid PO_HinIdx and
                ' PO_KikanIdx left at -1, so callers must check the period index.
                Return 0
            End If

            ' Periods are tested in list order and the first match wins, so the order of the list
            ' decides which period is chosen.
            With m_KikanTnk(PO_HinIdx)
                For i As Integer = 0 To .KikanTnkLst.Count - 1  'カウント数が０であればループしない

                    ' Each period's limit is computed afresh from the start date: TO_MON months
                    ' first, then TO_DAY days. Zero or negative parts are skipped.
                    dtRet = dtStart
                    With .KikanTnkLst(i)
                        '終了年月日 を求める
                        If .TO_MON > 0 Then
                            dtRet = dtRet.AddMonths(.TO_MON)
                        End If

                        If .TO_DAY > 0 Then
                            dtRet = dtRet.AddDays(.TO_DAY)
                        End If
                    End With

                    ' PI_EndYmd is compared as text with the yyyyMMdd form of the limit, so it
                    ' must use the same eight-digit layout. For example, with periods of 7 days
                    ' and then 1 month, a 10-day span fails the first period and matches the
                    ' second.
                    If PI_EndYmd <= dtRet.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) Then
                        ' PO_KikanNm is written only on a match. When nothing matches it keeps its
                        ' incoming value and PO_KikanIdx stays -1.
                        PO_KikanIdx = i
                        PO_KikanNm = m_KikanTnk(PO_HinIdx).KikanTnkLst(i).KIKAN_NM
                        Exit For
                    End If
                Next
            End With

            ' Returns 0 even when no period matched.
            Return 0

        Catch ex As Exception
            ' Reports the failing class and method; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try

    End Function

    ''' *****************************************************************************
    ''' <summary>      期間単価の配列からを指定の品目の期間単価インデックスを返す（指定の期間区分名称から探す）</summary>
    ''' <param name="PO_HinIdx">  (OUT)品目の期間単価のIndex     </param>
    ''' <param name="PO_KikanIdx">(OUT)期間単価のIndex           </param>
    ''' <param name="PO_ErrMsg">  (OUT)エラーメッセージ           </param>
    ''' <returns>      0     ：正常               </returns>
    ''' <returns>      0以外 ：エラー             </returns>
    ''' <remarks></remarks>
    ''' <create>       2009.03.26 新規作成　                </create>
    ''' <update>       </update>
    ''' *****************************************************************************
    Private Function GetMatchNmFromKikanTnkLst(ByVal PI_HinCd As String, _
                                               ByVal PI_KikanNm As String, _
                                               ByRef PO_HinIdx As Integer, _
                                               ByRef PO_KikanIdx As Integer, _
                                               ByRef PO_ErrMsg As String, _
                                      Optional ByVal PI_ReadFromDB As Boolean = False) As Integer

        ' Finds the period of the item by name; the first trimmed exact match wins.
        GetMatchNmFromKikanTnkLst = -255

        Try
            ' Both indexes start at -1, so a failure or a missing name leaves them at -1.
            PO_HinIdx = -1
            PO_KikanIdx = -1
            PO_ErrMsg = ""

            '品目の期間単価が抽出されていない場合、期間単価クラスを呼び出す
            '----------------------------------------------------------------------
            If AddToKikanTnkLst_OneHin(PI_HinCd.Trim, PO_HinIdx, PO_ErrMsg, PI_ReadFromDB) <> 0 Then
                ' Any failure while caching the item returns -255.
                Exit Try
            End If

            '単価区分名称マッチングチェック（単価区分による単価と金額の表示可否制御に必要）
            '----------------------------------------------------------------------
            If PI_KikanNm.Trim = "" Then
                ' A blank name is accepted as success with PO_KikanIdx at -1.
                Return 0                                                    '品目選択項目へのフォーカス移動はしない
            End If

            ' The search runs over the entry at PO_HinIdx, which may be the no-item prices in slot
            ' 0 when the item has none of its own.
            For i As Integer = 0 To m_KikanTnk(PO_HinIdx).KikanTnkLst.Count - 1
                If PI_KikanNm.Trim = m_KikanTnk(PO_HinIdx).KikanTnkLst(i).KIKAN_NM.Trim Then
                    PO_KikanIdx = i
                    Exit For
                End If
            Next

            ' An unmatched name also returns 0 with PO_KikanIdx at -1; callers decide what that
            ' means.
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Reports the failing class and method; the return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try
    End Function
    '2009.03.30 INS END

#End Region
End Class
