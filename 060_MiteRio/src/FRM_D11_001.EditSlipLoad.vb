' Fills the slip-edit screen for modify and delete modes from the slip values held in m_UriNew.
' Before loading, it clears the input state, resets m_UriOld and locks editing where needed. It
' then copies the header fields to the controls, looks up staff and area, fills the grid through
' SetSpdFromList, sets up the tax-sum box and totals, and calls SubChangeMode last. The form stays
' disabled while this runs. The Finally block re-enables it, sets focus and shows any collected
' error text, whichever way the method exits.
Option Explicit On
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    'ｸﾞﾘｯﾄﾞ制御情報

    '権限・画面・行制御

    '修正前データ

    '修正後データ

    '得意先情報

    '担当者情報

    '地区情報

    '伝区コンボボックス

    '税込売上伝票時の各行のデータが格納されている
    '行の入れ替えや複製などのときに対応する行の消費税を参照して税計を算出する
    '行の複製時に初期行なら意味がないのでクリアしておく

    ''' <summary>
    ''' 修正・削除の編集項目設定
    ''' </summary>
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)

        ' Collects the error text for the whole method. ErrCheck_Edit_1, SetSpdFromList and the
        ' Catch block can all fill it. If it is non-empty at the end, Finally shows it in a
        ' message box.
        Dim strErrMsg As String = ""
        ' ErrCheck_Edit_1 can set this to the control that should get focus. If it stays Nothing
        ' or is disabled, focus moves to the next control in pnlHd.
        Dim FocusCon As Control = Nothing

        Try
            ' Disabling the form keeps the user from acting on half-loaded values. Finally turns
            ' it back on at every exit, including each early Exit Sub below.
            Me.Enabled = False

            '編集中のデータを取っておく場合はここに処理を記述
            HensuuClear_On_DataInput()

            '↓編集用データクラスの初期化
            m_UriOld.Initialize()

            '修正or削除モードで権限が無い場合は編集モードを開放する
            If (PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False) _
               Or PI_Mode = MyMode.Delete_2 Then
                ' Delete mode always locks value editing and row add, delete and move. Modify mode
                ' does so only when m_Kengen.Edit is False, so a user without edit rights sees the
                ' slip read-only.
                m_GamenKyoka.EditValue = False
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            'エラーチェック
            If ErrCheck_Edit_1(FocusCon, strErrMsg, False) <> 0 Then
                ' Leaving here still runs Finally, so the form is re-enabled, focus goes to
                ' FocusCon and strErrMsg is shown if it was set.
                Exit Sub
            End If

            With m_UriNew
                If .IMPORT_FL = 0 Then
                    lblImport.Visible = False
                Else
                    lblImport.Visible = True
                End If

                '計上
                chkKeijoFl.Checked = CBool(.KEIJO_FL)

                '伝票日付
                txtDenYmd.Text = .DEN_YMD
                ' Resetting Modified marks a loaded value as not changed by the user. Each date
                ' and code box gets the same reset right after its value is set.
                txtDenYmd.Modified = False

                '請求日
                txtSimeYmd.Text = Com06.Com06_99toDD(.SIME_YMD)
                txtSimeYmd.Modified = False

                '回収予定日
                txtKaisyuYmd.Text = Com06.Com06_99toDD(.KAISYU_YMD)
                txtKaisyuYmd.Modified = False

                '使用日程
                txtSiyoNittei.Text = .SIYO_NITTEI
                '利用期間(開始日)
                txtStartYmd.Text = .START_YMD
                txtStartYmd.Modified = False

                '配送日
                txtHaitYmd.Text = .HAIT_YMD
                txtHaitYmd.Modified = False

                '配送時刻
                txtHaitTime.Text = .HAIT_TIME
                '配達区分
                FK04.FK04_GetComboSelectIndex(CObj(cboHaitKbn), .HAIT_KBN, True, -1, 0)
                '配達条件
                txtHaitJoken.Text = .HAIT_JOKEN

                '返品時刻
                txtHenkTime.Text = .HENK_TIME
                '返品区分
                FK04.FK04_GetComboSelectIndex(CObj(cboHenkKbn), .HENK_KBN, True, -1, 0)
                '返品条件
                txtHenkJoken.Text = .HENK_JOKEN

                '期間
                txtKikan.Text = .KIKAN
                '期間（終了日）
                txtKikanEndYmd.Text = .KIKAN_END_YMD
                txtKikanEndYmd.Modified = False

                '利用期間(終了日)
                txtEndYmd.Text = .END_YMD
                txtEndYmd.Modified = False

                '担当者-CD
                txtTanCd.Text = .TAN_CD.Trim
                txtTanCd.Modified = False
                '担当者-名称
                lblTanRm.Text = .TAN_RM.Trim

                '事業-名称
                lblJigyouRm.Text = .JIGYOU_RM

                lblBukaCd.Text = .BUKA_CD.Trim
                lblJigyouCd.Text = .JIGYOU_CD.Trim

                '担当者
                If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    Exit Sub
                End If
                m_Tanto = FK02.gusrFK02_Tanto

                '御担当
                cboGotantou.Text = .GOTANTOU
                cboGotantou.Items.Clear()
                ' Only the non-blank entries among the five customer contact fields in m_Toksk
                ' become dropdown choices.
                With m_Toksk
                    If .GOTANTOU1.Trim <> "" Then
                        cboGotantou.Items.Add(.GOTANTOU1)
                    End If
                    If .GOTANTOU2.Trim <> "" Then
                        cboGotantou.Items.Add(.GOTANTOU2)
                    End If
                    If .GOTANTOU3.Trim <> "" Then
                        cboGotantou.Items.Add(.GOTANTOU3)
                    End If
                    If .GOTANTOU4.Trim <> "" Then
                        cboGotantou.Items.Add(.GOTANTOU4)
                    End If
                    If .GOTANTOU5.Trim <> "" Then
                        cboGotantou.Items.Add(.GOTANTOU5)
                    End If
                End With

                txtNounyuCd.Text = ""
                txtNounyuCd.Modified = False
                '納入先CD
                txtNounyuNm1.Text = ""
                '納入先名称1
                txtNounyuNm2.Text = ""
                '納入先名称2
                txtPostNo.Text = ""
                '納入先(郵便番号)
                txtAdr1.Text = ""
                '納入先住所1
                txtAdr2.Text = ""
                '納入先住所2
                txtTelNo.Text = ""
                '納入先電話番号

                txtNounyuCd.Text = .NOUNYU_CD
                txtNounyuCd.Modified = False
                '納入先CD
                txtNounyuNm1.Text = .NOUNYU_NM1
                '納入先名称1
                txtNounyuNm2.Text = .NOUNYU_NM2
                '納入先名称2
                txtPostNo.Text = .POST_NO
                '納入先(郵便番号)
                txtAdr1.Text = .ADR1
                '納入先住所1
                txtAdr2.Text = .ADR2
                '納入先住所2
                txtTelNo.Text = .TELNO
                '納入先電話番号

                '地区CD
                txtTikuCd.Text = .TIKU_CD
                '地区名称
                If FK02.FK02_Search_Tiku(txtTikuCd.Text, False) < 0 Then
                    Exit Sub
                End If
                m_Tiku = FK02.gusrFK02_Tiku
                lblTikuNm.Text = Trim(m_Tiku.BNR_NM)
                txtTikuCd.Modified = False
                '得意先-〒
                txtTokskTno.Text = .TOKSK_TNO

                '件名
                txtKenmei.Text = .KENMEI

                ' Sumi shows "済" in the edit-mode colour; any other value shows "未" in the
                ' delete-mode colour.
                If .SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.Sumi Then
                    lblSyukkaKenpinFl.Text = "済"
                    lblSyukkaKenpinFl.BackColor = FK01.gcolorModeEdt
                Else
                    lblSyukkaKenpinFl.Text = "未"
                    lblSyukkaKenpinFl.BackColor = FK01.gcolorModeDel
                End If

                '摘要-区分
                txtTekiCd.Text = .TEKI_CD
                txtTekiCd.Modified = False

                '摘要-適用（１）
                txtTekiNm1.Text = .TEKI_NM1

                '摘要-適用（２）
                txtTekiNm2.Text = .TEKI_NM2

                '掛形態区分
                SetRadGenkakeFl(m_Target.GENKAKE_FL)

                ' The button text and colour show whether the trimmed memo is empty. The label
                ' shows the memo on one line: each CR and each LF becomes a space, so "A" CR LF
                ' "B" becomes "A  B".
                m_Target.MEMO = .MEMO
                If m_Target.MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If

                '備考
                lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                '取引方法
                txtTorihikiHou.Text = .TORIHIKI_HOU
                '支払区分
                FK04.FK04_GetComboSelectIndex(CObj(cboSiharai), .SIHARAI_CD, True, -1, 0)
                '目的区分
                FK04.FK04_GetComboSelectIndex(CObj(cboMokuteki), .MOKUTEKI_CD, True, -1, 0)

                ' The initial slip-type index depends on GENKAKE_FL. Cash looks up code "520" in
                ' m_DenkuUri, Mae looks up "530", and every other value looks up "510".
                ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
                Select Case m_Target.GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "520")
                    Case FKDef.genmGenKakeFl.Mae
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "530")
                    Case Else
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "510")
                End Select

                'JDATA_NOが0の場合、摘要欄を非表示
                spd1_Main.Columns(m_SpdInfo.Fld(1).Retu).Visible = If(m_Target.JDATA_NO <> 0, True, False)

                'Specにリスト情報を表示
                If SetSpdFromList(m_UriNew.Bd, strErrMsg) <> 0 Then
                    Exit Sub
                End If

                ' Starts the tax box at 0 and unmodified before deciding whether to show it.
                With txtZeiSum
                    .Value = 0
                    .Modified = False
                End With
                ' DenSoto and DenMeisaiSoto show the box as "外税計", and DenUti shows it as "内税計".
                ' Both are read-only with the side button enabled. Every other tax mode hides the
                ' label and the box.
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        lblZeiSum_Title.Text = "外税計"
                        lblZeiSum_Title.Visible = True
                        txtZeiSum.ReadOnly = True
                        txtZeiSum.SideButtons(0).Enabled = True
                        txtZeiSum.Visible = True

                    Case FKDef.genmTaxProcFl.DenUti
                        lblZeiSum_Title.Text = "内税計"
                        lblZeiSum_Title.Visible = True
                        txtZeiSum.ReadOnly = True
                        txtZeiSum.SideButtons(0).Enabled = True
                        txtZeiSum.Visible = True

                    Case Else
                        lblZeiSum_Title.Text = ""
                        lblZeiSum_Title.Visible = False
                        txtZeiSum.ReadOnly = True
                        txtZeiSum.Visible = False

                End Select

                ' For slip number 999999999, the total label is the sum of IKKATUZEI over all
                ' detail lines; for example, lines of 100 and 50 give 150. Any other slip number
                ' uses RefreshTotal(-1) instead.
                If m_UriNew.DEN_NO = 999999999 Then
                    Dim total As Decimal = 0
                    For i As Integer = 0 To m_UriNew.Bd.Count - 1
                        total += m_UriNew.Bd(i).IKKATUZEI
                    Next
                    SetNumericLabelText(lblGokeiKin, total)
                Else
                    Call RefreshTotal(-1)
                End If

                ' Outer-tax slips that have saved per-line tax get the tax box set to the sum of
                ' those IKKATUZEI values, with Uwagaki_TotalByZeirit called for each index.
                ' Modified is then set to True and the Validating handler is called directly, so
                ' its handling runs as if the user had typed the sum.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    If m_TaxLineOldData.Count > 0 Then
                        With txtZeiSum
                            .Value = 0
                            For i As Integer = 0 To m_TaxLineOldData.Count - 1
                                .Value += m_TaxLineOldData(i).IKKATUZEI
                                Call Uwagaki_TotalByZeirit(i)
                            Next
                            .Modified = True
                        End With
                        Call txtZeiSum_Validating(txtZeiSum, Nothing)
                    End If
                End If

                ' The mode switch runs only after every value and the grid are loaded.
                Call SubChangeMode(PI_Mode)

            End With

        Catch ex As Exception
            ' The message combines the exception text with the type and name of the current method
            ' from the stack frame. Finally shows it.
            Dim oSt As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSt.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSt.GetMethod.Name
        Finally

            Me.Enabled = True
            Try
                ' Focus goes to the control chosen by the error check when it can take focus;
                ' otherwise it goes to the next control in pnlHd.
                If Not FocusCon Is Nothing AndAlso FocusCon.Enabled Then
                    FocusCon.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                FocusCon = Nothing
            Catch ex As Exception
                'Enabled = False コントロールフォーカス移動タイミングによってはエラーになることがある
            End Try

            ' The message is shown only after the form is re-enabled and focus is set.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
