Option Explicit On
Option Strict On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Text
Imports System.Data.SqlClient


Partial Public Class OrderReferenceForm
    Inherits MiteRio.CommonBaseForm

#Region "固有"

    '========================================================================================
    '機　能：参照操作 - 初期表示ファンクション
    '戻り値：なし
    '========================================================================================
    Private Sub SubModeRirekiDsp()

        Dim strProcName As String = ""
        Dim ctlReFocus As System.Windows.Forms.Control = Nothing

        Try
            ' The form is disabled while loading to block input. It is re-enabled in Finally
            ' before focus is set, because a disabled form cannot take focus.
            Me.Enabled = False

            ' The readers append to m_Rireki, so the buffer and the grid must be emptied first.
            ' Otherwise entries from a previously shown order would mix in.
            Call HensuuClear_On_DataInput()

            '読込チェック
            If ValidateOrderNo(ctlReFocus, strProcName) <> 0 Then
                Exit Sub
            End If

            ''FORM-ITEM へのセット
            ''=仕入先コード　　　　　　　　　'「仕入先コード」
            lblSirskCd.Text = m_Rireki(m_nRirekiPos).SIRSK_CD

            With lblSirskNm
                ' A blank supplier code means the master lookup returned code 15 and the record
                ' was reset.
                If Trim(m_Sirsk.CD) = "" Then
                    .ForeColor = Color.Red
                    .Text = "（仕入先マスタが削除されています）"
                Else
                    .ForeColor = Color.Black
                    .Text = Trim(m_Sirsk.NM1) & " " & Trim(m_Sirsk.NM2)
                End If
            End With

            '「履歴No表示」
            lblRirekiCnt.Text = CStr(m_Rireki.Count)

            lblNotice.Visible = False

            AppColors.FK01_WriteOpeLog("表示", "発注No: " & txtHtuNo.Text & ",  仕入先コード: " & lblSirskCd.Text)

            '下部スプレッドに表示
            If RefreshRireki(strProcName) <> 0 Then
                Exit Sub
            End If

            'モードを[履歴参照]表示に移行
            Call SubChangeMode(MyMode.RirekiDsp)
            ' After entering history mode, focus goes to the previous button.
            ctlReFocus = btnMovePrevious

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strProcName = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            Me.Enabled = True

            ' Focus errors are swallowed so that a focus failure cannot hide the error message
            ' shown afterwards. If the chosen control is missing or disabled, focus goes to the
            ' next control after the header panel.
            Try
                If ctlReFocus IsNot Nothing AndAlso ctlReFocus.Enabled Then
                    ctlReFocus.Focus()
                Else
                    Me.SelectNextControl(_headerPanel, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlReFocus = Nothing
            Catch exFocus As Exception
            End Try

            'メッセージがある場合、ここで表示
            If strProcName <> "" Then MessageBox.Show(strProcName, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' モードセット：発注参照-初期表示
    ''' </summary>
    ''' <param name="PI_HDataNo">発注データヘッダデータNo</param>
    Private Sub SubModeQuickDsp(ByVal PI_HDataNo As Integer)

        Dim strProcName As String = ""
        Dim ctlReFocus As System.Windows.Forms.Control = Nothing
        Dim bSuccess As Boolean = False

        Try
            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            m_nDataNo = PI_HDataNo

            '読込チェック
            If ErrCheck_QuickDsp(strProcName) <> 0 Then
                Exit Sub
            End If

            With m_Rireki(0)

                '発注No
                txtHtuNo.Text = .HTU_NO

                '受注No
                _orderNoLabel.Text = .JYU_NO

                '仕入先コード
                lblSirskCd.Text = .SIRSK_CD

                With lblSirskNm
                    If Trim(m_Sirsk.CD) = "" Then
                        .ForeColor = Color.Red
                        .Text = "（仕入先マスタが削除されています）"
                    Else
                        .ForeColor = Color.Black
                        .Text = Trim(m_Sirsk.NM1) & " " & Trim(m_Sirsk.NM2)
                    End If
                End With

                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

            End With

            With m_Rireki(0)

                '発注状態
                Select Case .HTU_STATE
                    ' Every state other than Yoyaku is shown as ordered.
                    Case genmHtuState.Yoyaku
                        radHtuState_Yyk.Checked = True
                    Case Else
                        radHtuState_Htu.Checked = True
                End Select

                Dim D_Work As DateTime
                '伝票年月日
                D_Work = CommonUtility.Com06_ToDate(.DEN_YMD, CommonUtility.DATESTR_TYPE.YMD)
                ' The date part uses the invariant culture so the separator is always "/". The
                ' weekday in brackets follows the current culture, giving the form
                ' yyyy/MM/dd(ddd).
                _voucherDateLabel.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")

                '指定日程
                lblSiyoNittei.Text = .SIYO_NITTEI

                '仕入開始年月日
                If .START_YMD.Trim() <> "" Then
                    D_Work = CommonUtility.Com06_ToDate(.START_YMD, CommonUtility.DATESTR_TYPE.YMD)
                    lblStartYmd.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")
                Else
                    lblStartYmd.Text = ""
                End If

                '配日（必要日）
                If .HAIT_YMD.Trim() <> "" Then
                    D_Work = CommonUtility.Com06_ToDate(.HAIT_YMD, CommonUtility.DATESTR_TYPE.YMD)
                    lblHaitYmd.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")
                Else
                    lblHaitYmd.Text = ""
                End If

                '配時間
                lblHaitTime.Text = .HAIT_TIME

                '配分類
                lblHaitKbn.Text = .HAIT_KBN_NM

                '配日条件
                lblHaitJoken.Text = .HAIT_JOKEN

                '返日（終了日）
                If .END_YMD.Trim() <> "" Then
                    D_Work = CommonUtility.Com06_ToDate(.END_YMD, CommonUtility.DATESTR_TYPE.YMD)
                    lblEndYmd.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")
                Else
                    lblEndYmd.Text = ""
                End If

                '返時間
                lblHenkTime.Text = .HENK_TIME

                '返分類
                lblHenkKbn.Text = .HENK_KBN_NM

                '返日条件
                lblHenkJoken.Text = .HENK_JOKEN

                '期間
                lblKikan.Text = .KIKAN

                '担当者コード
                lblTanCd.Text = .TAN_CD
                '担当者
                lblTanRm.Text = .TAN_RM

                '事業所
                _businessOfficeLabel.Text = .JIGYOU_RM

                '御担当
                lblGotantou.Text = .GOTANTOU

                '直送コード
                lblChokusoCd.Text = .CHOKUSO_CD
                '直送先名１
                lblChokusoNm1.Text = .CHOKUSO_NM1
                '直送先名２
                lblChokusoNm2.Text = .CHOKUSO_NM2

                '届け先郵便番号
                lblPostNo.Text = .POST_NO
                '届け先住所１
                _address1Label.Text = .ADR1
                '届け先住所２
                _address2Label.Text = .ADR2
                '届け先電話番号
                _phoneNoLabel.Text = .TELNO

                '出庫倉庫
                _areaCodeLabel.Text = .TIKU_CD
                _areaNameLabel.Text = .TIKU_NM

                '件名
                lblKenmei.Text = .KENMEI
                '摘要コード
                lblTekiCd.Text = .TEKI_CD
                '摘要名１
                lblTekiNm1.Text = .TEKI_NM1
                '摘要名２
                lblTekiNm2.Text = .TEKI_NM2
                ' The full text of summary name 1 is also set as its tooltip.
                Call ToolTip1.SetToolTip(lblTekiNm1, .TEKI_NM1)

                '現掛区分
                Select Case .GENKAKE_FL
                    ' Every flag other than Cash is shown as on account.
                    Case genmGenKakeFl.Cash
                        Me.radGenkakeFl_Cash.Checked = True
                    Case Else
                        Me.radGenkakeFl_Kake.Checked = True
                End Select

                g_sMemo = .MEMO
                lblMemo.Text = .MEMO

                lblFilePath.Text = .FILE_PATH
                ' Only a value containing a backslash is treated as a path. The link then spans
                ' the whole text; otherwise an empty link area makes it look like a plain label.
                If .FILE_PATH.Contains("\") Then
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = Control.DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

                lblTorihikiHou.Text = .TORIHIKI_HOU

                ' Any flag other than No shows the import mark.
                If .IMPORT_FL = genmImportFl.No Then
                    lblImport.Visible = False
                Else
                    lblImport.Visible = True
                End If
            End With

            'スプレッドに明細をセット
            If SetSpdFromList(m_Rireki(0).Bd, strProcName) <> 0 Then
                Exit Sub
            End If

            With m_Rireki(0)
                'ログ削除された場合の表示
                If .LOG_FL = genmLogKbn.Delete Then
                    lblNotice.Visible = True
                Else
                    lblNotice.Visible = False
                End If

                'ヘッダー項目
                SetNumericLabelText(lblRentalSum, .Rental_Sum)      'レンタル金額計
                SetNumericLabelText(lblHanbaiSum, .Hanbai_Sum)      '販売金額計
                SetNumericLabelText(lblOtherSum, .Other_Sum)        'その他費用
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)         '金額計
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)         '外税

                ' DenSoto and DenMeisaiSoto both show the tax total as external tax, and DenUti
                ' shows it as internal tax. Any other flag hides the tax total set just above.
                Select Case .TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(_grandTotalLabel, .GokeiKin)         '伝票合計金額
                SetNumericLabelText(lblJurSum, .Jur_Sum)            '受注合計

            End With

            'モードを[初期表示]に移行
            Call SubChangeMode(MyMode.QuickDsp)
            ' On success, focus goes to btnF12.
            ctlReFocus = btnF12
            bSuccess = True

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strProcName = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            ' Any early exit or exception leaves bSuccess False, so the screen is put into the
            ' init-error mode rather than left half filled.
            If Not bSuccess Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True

            ' The form is shown whether loading succeeded or not. Any error message then appears
            ' over a visible screen.
            MyBase.Show()

            Try
                If ctlReFocus IsNot Nothing AndAlso ctlReFocus.Enabled Then
                    ctlReFocus.Focus()
                Else
                    Me.SelectNextControl(_headerPanel, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlReFocus = Nothing
            Catch exFocus As Exception
            End Try

            'メッセージがある場合、ここで表示
            If strProcName <> "" Then MessageBox.Show(strProcName, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' モードセット - 初期化
    ''' </summary>
    Private Sub SubModeInit()

        Dim strProcName As String = ""

        Try
            '呼び出し元
            Select Case m_Mode
                ' Only a return from history display is handled here. In every other mode this
                ' method does nothing.
                Case MyMode.RirekiDsp   '履歴展開画面からの戻り

                    '状態遷移
                    Call SubChangeMode(MyMode.KeyInp)

                    txtHtuNo.Focus()

                    '自動で仕入先伝票を開く場合
                    If m_bAutoDenpyoBox Then
                        ' The F4 key handler is called directly with a made-up key event to open
                        ' the supplier voucher automatically.
                        Call txtHtuNo_KeyDown(txtHtuNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strProcName = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            'メッセージがある場合、ここで表示
            If strProcName <> "" Then MessageBox.Show(strProcName, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub HensuuClear_On_DataInput()

        Dim strProcName As String = ""

        Try
            '明細部
            spd1_Main.RowCount = 0

            '発注データバッファ
            m_Rireki.Clear()
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            _inputStaffLabel.Text = ""
            _maintenanceDateLabel.Text = ""
            lblLogFl.Text = ""
            _maintenanceProgramIdLabel.Text = ""
            _maintenancePcNameLabel.Text = ""

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strProcName = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            'メッセージがある場合、ここで表示
            If strProcName <> "" Then MessageBox.Show(strProcName, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'F3押下時のエラーチェック
    '-------------------------------------------------------------------------------
    '   機能：F3ファンクション キーアップチェック
    '   引数：PO_FocusCtl                   入力エラー位置
    '       ：PO_ErrMsg                     入力エラーメッセージ
    '  戻り値：0=OK
    '-------------------------------------------------------------------------------
    Private Function ValidateOrderNo(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result. Every early return keeps it, and only reaching the end sets
        ' 0.
        Dim nRet As Integer = -255
        Dim nRtn As Integer

        Try
            'プロパティ初期化
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' Only an empty text is rejected here. The reads below use m_nDataNo, not the typed
            ' text.
            If txtHtuNo.Text = "" Then
                PO_FocusCtl = txtHtuNo
                PO_ErrMsg = "発注Noを入力して下さい。"
                Return nRet
            End If

            '発注データヘッダー取得
            nRtn = Read_DR21_HTU_HD_LOG(m_nDataNo, PO_ErrMsg)
            If nRtn < 0 Then
                PO_FocusCtl = txtHtuNo
                Return nRet
            End If

            nRtn = Read_D21_HTU_HD(m_nDataNo, PO_ErrMsg)
            ' Only a negative result fails here. A not-found result (15) falls through, and an
            ' empty m_Rireki below is what reports a missing order number.
            If nRtn < 0 Then
                PO_FocusCtl = txtHtuNo
                Return nRet
            End If

            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtHtuNo
                PO_ErrMsg = "入力された発注Noは存在しません。"
                Return nRet
            End If

            '履歴数が二以上であり、一番後尾が[New]である場合（完全に削除していない未確定データが発生している）
            '　[New]と[New直前]の[水増し比較]を行い、要素数が同じであれば[New]を破棄する
            '　　=過去、画面が消えても、ヘッダー・明細とも[New]レコードが残っている事象が発生したことがある
            If m_Rireki.Count > 1 AndAlso m_Rireki(m_Rireki.Count - 1).LOG_FL = genmLogKbn.[New] Then
                nRtn = CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                Select Case nRtn
                    Case 50
                        '要素数が異なっていれば２世代を保持し、ポジションは一番後尾を差す
                    Case 0
                        '要素数が等しければ[New]を破棄し、ポジションは一つ前を差す
                        m_Rireki.RemoveAt(m_Rireki.Count - 1)
                    Case Else
                        PO_FocusCtl = txtHtuNo
                        Return nRet
                End Select
            End If

            ' The position always starts on the last entry, after any New leftover has been
            ' removed. Log rows come back ordered by MNT_YMD, so with no leftover this is the most
            ' recent one.
            m_nRirekiPos = m_Rireki.Count - 1

            ' Code 15 means the supplier is missing from the master. The order still loads with a
            ' blank supplier record, and the screen then shows the supplier as deleted in red.
            nRtn = m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If nRtn = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf nRtn = 15 Then
                m_Sirsk.Initialize(False)
            Else
                PO_FocusCtl = txtHtuNo
                Return nRet
            End If

            nRet = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return nRet
    End Function

    '-------------------------------------------------------------------------------
    '   機能：クイック表示 - 入力チェック
    '   引数：PO_ErrMsg                     エラーメッセージ
    '　戻値：0=OK
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255
        Dim nRtn As Integer

        Try
            PO_ErrMsg = ""

            ' Quick display looks up the current header first. Only when it is absent (15) does it
            ' fall back to the log, limited to delete rows, so a deleted order can still be
            ' viewed.
            nRtn = Read_D21_HTU_HD(m_nDataNo, PO_ErrMsg)
            If nRtn = 0 Then

                'NOP
            ElseIf nRtn = 15 Then
                '発注データＨＤに存在しない場合、ログから取得
                nRtn = Read_DR21_HTU_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                If nRtn = 0 Then
                    'NOP
                ElseIf nRtn = 15 Then
                    PO_ErrMsg = "指定された発注伝票は存在しません。" & vbNewLine & _
                                "（発注データヘッダ　データNo[" & CStr(m_nDataNo) & "]）"
                    Return nRet
                Else
                    Return nRet
                End If
            Else
                Return nRet
            End If

            ' Quick display always shows the first entry. After the delete-only fallback this is
            ' the earliest delete row by MNT_YMD.
            m_nRirekiPos = 0

            '---2020/01/22 INSERT Start
            nRtn = m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If nRtn = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf nRtn = 15 Then
                m_Sirsk.Initialize(False)
            Else
                Return nRet
            End If
            '---2020/01/22 INSERT End

            nRet = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return nRet
    End Function

    ''' <summary>
    ''' 発注データヘッダー（ログ）取得
    ''' </summary>
    ''' <param name="PI_HDataNo">発注データヘッダデータNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_DelOnly">削除ログのみ取得する場合True</param>
    Private Function Read_DR21_HTU_HD_LOG(ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String,
                                   Optional ByVal PI_DelOnly As Boolean = False) As Integer

        Dim nRet As Integer = -255
        Dim rrc As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim ds As DataSet = Nothing
        Dim typWork As New OrderHeader
        Dim i As Integer
        ' Single quotes in the company code are doubled so the code can sit inside the SQL string
        ' literals below without ending them early.
        Dim strKaiCd As String = Replace(AppColors.gstrKaiCd, "'", "''")

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" HHL.*, ")
            '配分類名
            strSQL.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            '返分類名
            strSQL.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ")
            '出庫倉庫
            strSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            '担当者
            strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            '事業所
            strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            '入力担当者
            strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR21_HTU_HD_LOG AS HHL ")

            strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ")
            strSQL.AppendLine("   HAIHEN_1.HAIHEN_FL = " & genmHaihenFl.Hait & " AND ")
            strSQL.AppendLine("   HAIHEN_1.HAIHEN_CD = HHL.HAIT_KBN AND ")
            strSQL.AppendLine("   HAIHEN_1.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ")
            strSQL.AppendLine("   HAIHEN_2.HAIHEN_FL = " & genmHaihenFl.Henk & " AND ")
            strSQL.AppendLine("   HAIHEN_2.HAIHEN_CD = HHL.HENK_KBN AND ")
            strSQL.AppendLine("   HAIHEN_2.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            strSQL.AppendLine("   TI.TIKU_CD = HHL.TIKU_CD AND ")
            strSQL.AppendLine("   TI.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSQL.AppendLine("   TN.TAN_CD = HHL.TAN_CD AND ")
            strSQL.AppendLine("   TN.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSQL.AppendLine("   JG.JIGYOU_CD = HHL.JIGYOU_CD AND ")
            strSQL.AppendLine("   JG.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSQL.AppendLine("   TN2.TAN_CD = HHL.INPMAN AND ")
            strSQL.AppendLine("   TN2.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" HHL.HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            ' The optional delete filter ends in AND, so the company condition that follows still
            ' completes the WHERE clause.
            If PI_DelOnly Then
                strSQL.AppendLine(" HHL.LOG_FL = " & genmLogKbn.Delete & " AND ")
            End If
            strSQL.AppendLine(" HHL.KAISYA_CD = '" & strKaiCd & "' ")

            ' Oldest first, so the last element in m_Rireki is the newest log row.
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" HHL.MNT_YMD ")

            ds = New DataSet()
            rrc = gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If rrc <> 0 Then
                ' Inv is reported as 15 (not found) with no message. Callers treat 15 differently
                ' from the -255 read failure.
                If rrc = Com01Def.Com01Err.Inv Then
                    nRet = 15
                    Return nRet
                Else
                    PO_ErrMsg = "発注履歴データヘッダの読み込みに失敗しました。"
                    Return nRet
                End If
            End If

            '発注データヘッダーが複数取得された場合
            For i = 0 To ds.Tables(0).Rows.Count - 1
                SetToStructHd(ds.Tables(0).Rows(i), typWork)
                '下請データ取得
                If Read_DR22_HTU_BD_LOG(typWork, PO_ErrMsg) < 0 Then
                    Return nRet
                End If

                m_Rireki.Add(typWork)
            Next

            nRet = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRet
    End Function

#End Region


End Class
