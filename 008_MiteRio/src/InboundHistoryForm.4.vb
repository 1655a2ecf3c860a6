Imports FarPoint.Win.Spread

Partial Public Class InboundHistoryForm
    Inherits BaseForm

#Region "画面共通処理"
    ''' <summary>
    ''' Hides header panels that contain no visible control and resizes grpHd to fit the panels that
    ''' remain. Returns 0 on success and -255 on any exception, with the message and method name in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ' Preset to the failure code so that an exception leaves -255 as the result.
        ShrinkHeaderPanel = -255

        '復帰値初期化
        PO_ErrMsg = ""

        Try

            Dim cCTL As New System.Windows.Forms.Control
            Dim cTmp As New System.Windows.Forms.Control

            Dim bVisibleExist As Boolean
            Dim nTate As Integer = 0
            Dim nYoko As Integer = 0
            Dim nYokoMax As Integer = 0
            Dim nTateMax As Integer = 0


            For Each cCTL In pnlHd.Controls
                ' The type name is compared exactly, so controls of a class derived from Panel are
                ' neither hidden nor counted.
                If cCTL.GetType().Name = "Panel" Then
                    bVisibleExist = False
                    For Each cTmp In cCTL.Controls
                        If cTmp.Visible Then
                            bVisibleExist = True
                            Exit For
                        End If
                    Next
                    If bVisibleExist = False Then
                        cCTL.Visible = False
                    Else
                        cCTL.Visible = True
                    End If
                End If
            Next

            For Each cCTL In pnlHd.Controls
                If cCTL.GetType().Name = "Panel" And cCTL.Visible = True Then
                    With cCTL
                        If .Top + .Height > nTate Then
                            nTate = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' The height is the lowest bottom edge among the visible panels plus a fixed 37.
            ' Panels ending at 50 and 120 give 157, and with no visible panel the height is 37.
            grpHd.Height = nTate + 37

            For Each cCTL In pnlHd.Controls
                If cCTL.GetType().Name = "Panel" AndAlso cCTL.Height > 0 Then
                    For Each cTmp In cCTL.Controls
                        If cTmp.Visible Then
                            If cCTL.Left + cTmp.Left + cTmp.Width > nYokoMax Then
                                nYokoMax = cCTL.Left + cTmp.Left + cTmp.Width
                            End If
                            If cCTL.Top + cTmp.Top + cTmp.Height > nTateMax Then
                                nTateMax = cCTL.Top + cTmp.Top + cTmp.Height
                            End If
                        End If
                    Next
                End If
            Next

            ShrinkHeaderPanel = 0

        Catch ex As Exception

            ' Frame 0 is this method, so the message names this class and method rather than the
            ' place where the exception was raised.
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        End Try

    End Function
    ''' <summary>
    ''' Sets up the read-only detail grid and hides every column that no displayed field uses.
    ''' Returns 0 on success and -255 on any exception.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer

        SpdInitialize = -255

        '復帰値初期化
        PO_ErrMsg = ""

        Try
            '-----------------------------------
            'SPDの初期設定
            '-----------------------------------
            '-----------------------------------
            '常に表示の項目
            '-----------------------------------
            'スプレッドの初期化

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill

            'スプレッドのフォーカス位置設定
            Call SpdComm.SetFocusIndicator(spd1)

            'スプレッドの入力モードを設定
            Call SpdComm.ChangeInputmap(spd1)

            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            'アクティブシートに設定
            With spd1_Main
                '行/列ヘッダの基本設定
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                '行選択可能
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single

                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                .OperationMode = OperationMode.ReadOnly

                .Rows.Default.Height = 20

                ' Index -1 addresses every row, so the user cannot resize any row.
                .Rows(-1).Resizable = False

                '列見出しの設定
                .ColumnHeader.Rows(-1).Resizable = False

                '総列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '非表示の列は隠しておく
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
            End With


            'ヘッダ情報を参照し、表示したい列のフラグをTrueにする
            Dim lCol As Boolean() = New Boolean(m_SpdInfo.ColCnt_Dsp - 1) {}
            For i = 0 To lCol.Length - 1
                ' 列数分ループ処理
                lCol(i) = False
            Next i

            ' Exactly ten field definitions, Fld(0) to Fld(9), are read, so Fld needs at least ten
            ' entries. A displayed field claims columns Retu to Retu+ColSpan-1, so Retu 2 with
            ' ColSpan 3 marks columns 2, 3 and 4.
            For i = 0 To 9 Step 1
                With m_SpdInfo.Fld(i)
                    If .IsDisp Then
                        ' A field that reaches past column ColCnt_Dsp-1 raises an index error,
                        ' which ends the method with -255.
                        For j As Integer = .Retu To .Retu + .ColSpan - 1
                            lCol(j) = True
                        Next j
                    End If
                End With

            Next

            ' Display columns claimed by no displayed field are hidden, so clearing a field's
            ' IsDisp also hides its columns.
            For i = 0 To lCol.Length - 1
                ' 列数分ループ処理
                If lCol(i) = False Then
                    spd1_Main.Columns(i).Visible = False
                    ' 表示フラグFalse
                End If

            Next i

            SpdInitialize = 0

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        End Try

    End Function
    ''' <summary>
    ''' Maps a slip type code to its processing name. Any other code, including an empty one, gives
    ''' "(不明)".
    ''' </summary>
    Private Function GetSyoriKbnNm(ByVal PI_HdDenkuCd As String) As String

        Select Case PI_HdDenkuCd
            Case "711" : GetSyoriKbnNm = "入庫処理"
            Case "712" : GetSyoriKbnNm = "出庫処理"
            Case "710" : GetSyoriKbnNm = "倉庫間移動"
            Case "714" : GetSyoriKbnNm = "在庫振替"
            Case "713" : GetSyoriKbnNm = "棚卸処理"
            Case Else : GetSyoriKbnNm = "(不明)"
        End Select

    End Function
    ''' <summary>
    ''' 711 shows only the receiving warehouse, and 712 and 713 show only the issuing warehouse. 710
    ''' shows both, and any other code, including 714 and an empty string, shows neither.
    ''' </summary>
    Private Sub ChangeSoukoVisible(ByVal PI_HdDenkuCd As String)

        '処理区分により入庫倉庫コード、出庫倉庫コードの表示/非表示を制御する。

        Select Case PI_HdDenkuCd
            Case "711" '入庫処理
                lblNyuSouko_Title.Visible = True
                lblNyuSoukoCd.Visible = True
                lblNyuSoukoRm.Visible = True
                lblSyuSouko_Title.Visible = False
                lblSyuSoukoCd.Visible = False
                lblSyuSoukoRm.Visible = False
            Case "712" '出庫処理
                lblNyuSouko_Title.Visible = False
                lblNyuSoukoCd.Visible = False
                lblNyuSoukoRm.Visible = False
                lblSyuSouko_Title.Visible = True
                lblSyuSoukoCd.Visible = True
                lblSyuSoukoRm.Visible = True
            Case "710" '倉庫間移動
                lblNyuSouko_Title.Visible = True
                lblNyuSoukoCd.Visible = True
                lblNyuSoukoRm.Visible = True
                lblSyuSouko_Title.Visible = True
                lblSyuSoukoCd.Visible = True
                lblSyuSoukoRm.Visible = True
            Case "713" '棚卸処理
                lblNyuSouko_Title.Visible = False
                lblNyuSoukoCd.Visible = False
                lblNyuSoukoRm.Visible = False
                lblSyuSouko_Title.Visible = True
                lblSyuSoukoCd.Visible = True
                lblSyuSoukoRm.Visible = True
            Case Else
                lblNyuSouko_Title.Visible = False
                lblNyuSoukoCd.Visible = False
                lblNyuSoukoRm.Visible = False
                lblSyuSouko_Title.Visible = False
                lblSyuSoukoCd.Visible = False
                lblSyuSoukoRm.Visible = False
        End Select

    End Sub
    ''' <summary>
    ''' Shows or hides the key, header, body and history areas for the given mode and records the
    ''' mode in m_Mode. F6 is usable only in history display mode, and an unrecognised mode shows a
    ''' message instead of changing the controls.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Dim cTmp As System.Windows.Forms.Control

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期エラー時
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.KeyInp
                    '入力(キー)モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    cTmp = pnlKey
                    SetChildCtrlEnabled(cTmp, True)         '内包コントロールにタブを設定

                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                Case MyMode.RirekiDsp
                    '履歴表示モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    cTmp = pnlKey
                    ' The key area stays visible but its inputs are disabled, so the slip number
                    ' cannot be changed while a record is shown.
                    SetChildCtrlEnabled(cTmp, False)        '内包コントロールからタブを外す

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With pnlRireki

                        .Enabled = True
                        .Visible = True
                    End With

                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)


                Case MyMode.QuickDsp
                    '明細クイック表示モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    cTmp = pnlKey
                    SetChildCtrlEnabled(cTmp, False)        '内包コントロールからタブを外す

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Quick display shows a single record, so the history navigation panel stays
                    ' hidden.
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf _
                              & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' SubModeInit reads m_Mode to decide whether cancelling returns to key input.
            m_Mode = PI_Mode

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Enables or disables the input controls inside a container and descends into nested Panel and
    ''' GroupBox controls. Matching uses the exact runtime type name, so any type not listed is left
    ''' unchanged.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)

        Dim cCTL As System.Windows.Forms.Control

        For Each cCTL In PI_Container.Controls
            Select Case TypeName(cCTL)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    cCTL.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If cCTL.HasChildren Then
                        SetChildCtrlEnabled(cCTL, PI_ChildEnabled)          '再帰呼び出し
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' The text is cleared first, so F5, F7 to F11 and any control not listed leave the description
    ''' empty.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        lblSetumei.Text = ""

        Select Case PI_CtrlName

            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"

            Case spd1.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"

            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"

            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"

            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name
                'F5は不可

            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name
                'F7は不可

            Case btnF8.Name
                'F8は不可

            Case btnF9.Name
                'F9は不可

            Case btnF10.Name
                'F10は不可

            Case btnF11.Name
                'F11は不可

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select

    End Sub
    ''' <summary>
    ''' Clears the slip number and the header labels and returns to key input with the focus on the
    ''' slip number.
    ''' </summary>
    Private Sub SubModeKeyInp()

        Dim strErrMsg As String = ""
        Dim cFcs As System.Windows.Forms.Control = Nothing

        Try

            '画面項目の初期化
            With txtDenNo
                .Text = ""
                .Modified = False
            End With

            m_nDataNo = 0
            lblSyoriKbn.Text = ""
            ' An empty code hides both warehouse rows.
            ChangeSoukoVisible("")
            lblNyuSoukoCd.Text = ""
            lblNyuSoukoRm.Text = ""
            lblSyuSoukoCd.Text = ""
            lblSyuSoukoRm.Text = ""

            '入力(キー)モードに
            cFcs = txtDenNo
            SubChangeMode(MyMode.KeyInp)


        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            ' Focus errors are swallowed so that the message below is still shown.
            Try
                ' The form is shown before focusing, because a control on a hidden form cannot
                ' take focus.
                MyBase.Show()
                If Not cFcs Is Nothing AndAlso cFcs.Enabled Then
                    cFcs.Focus()
                Else
                    ' If the slip number box cannot take focus, the next tab stop after pnlKey is
                    ' selected, wrapping around the form.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                cFcs = Nothing

            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Validates the slip number, loads its history and shows the record at m_nRirekiPos in history
    ''' display mode. On any failure the message is shown and the mode is not switched.
    ''' </summary>
    Private Sub SubModeRirekiDsp()

        Dim strErrMsg As String = ""
        Dim cFcs As System.Windows.Forms.Control = Nothing
        Dim typHd As HeaderRecord


        Try

            ' The form is disabled while loading so that no input arrives midway, and Finally
            ' always enables it again.
            Me.Enabled = False

            '画面項目の初期化
            HensuuClear_On_DataInput()

            '入力チェック
            If CheckInputAndLoadHistory(cFcs, strErrMsg) <> 0 Then
                Exit Try
            End If

            ' Once the input check has returned 0, m_nRirekiPos must index an existing entry of
            ' m_Rireki.
            typHd = m_Rireki(m_nRirekiPos)
            'ヘッダ情報セット
            lblSyoriKbn.Text = GetSyoriKbnNm(typHd.DENKU_CD)
            ChangeSoukoVisible(typHd.DENKU_CD)
            lblNyuSoukoCd.Text = typHd.NYUSOUKO_CD
            lblNyuSoukoRm.Text = typHd.NYUSOUKO_RM
            lblSyuSoukoCd.Text = typHd.SYUSOUKO_CD
            lblSyuSoukoRm.Text = typHd.SYUSOUKO_RM

            typHd = Nothing

            ' The order number is shown only for issue slips (712).
            If m_Rireki(m_nRirekiPos).DENKU_CD = "712" Then
                lblJyuNo_Title.Visible = True
                lblJyuNo.Visible = True
            Else
                lblJyuNo_Title.Visible = False
                lblJyuNo.Visible = False
            End If

            '総件数
            lblRirekiCnt.Text = m_Rireki.Count

            lblNotice.Visible = False
            ' The operation log is written before RefreshRireki, so a display is logged even when
            ' that step fails.
            AppGlobals.FK01_WriteOpeLog("表示", "入出庫No: " & txtDenNo.Text _
                                   & ", 処理区分: " & lblSyoriKbn.Text)

            '履歴関連項目集計
            If RefreshRireki(strErrMsg) <> 0 Then
                Exit Try
            End If

            '履歴表示モードに
            SubChangeMode(MyMode.RirekiDsp)

            cFcs = btnMovePrevious

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            Me.Enabled = True

            Try
                ' cFcs is also passed to the input check. If it is Nothing or disabled, focus
                ' moves to the next tab stop after pnlHd.
                If Not cFcs Is Nothing AndAlso cFcs.Enabled Then
                    cFcs.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                cFcs = Nothing

            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Shows the single record m_Rireki(0) for data number PI_DataNo in quick display mode and
    ''' fills the slip number from that record.
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        Dim strErrMsg As String = ""
        Dim cFcs As System.Windows.Forms.Control = Nothing
        Dim bQuickDspMode As Boolean = False

        Try

            Me.Enabled = False

            '画面項目の初期化
            HensuuClear_On_DataInput()

            m_nDataNo = PI_DataNo

            '入力チェック
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                Exit Try
            End If

            '表示
            With m_Rireki(0)
                txtDenNo.Text = .DEN_NO
                lblSyoriKbn.Text = GetSyoriKbnNm(.DENKU_CD)
                ChangeSoukoVisible(.DENKU_CD)
                lblNyuSoukoCd.Text = .NYUSOUKO_CD
                lblNyuSoukoRm.Text = .NYUSOUKO_RM
                lblSyuSoukoCd.Text = .SYUSOUKO_CD
                lblSyuSoukoRm.Text = .SYUSOUKO_RM
            End With
            If m_Rireki(0).DENKU_CD = "712" Then
                lblJyuNo_Title.Visible = True
                lblJyuNo.Visible = True
            Else
                lblJyuNo_Title.Visible = False
                lblJyuNo.Visible = False
            End If

            With m_Rireki(0)
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblJyuNo.Text = .JYU_NO
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2
            End With

            '明細
            If SetSpdFromList(m_Rireki(0).Body, strErrMsg) <> 0 Then
                Exit Try
            End If

            'フッター
            With m_Rireki(0)
                ' The deletion notice is shown only when the record's log flag is Delete.
                lblNotice.Visible = (.LOG_FL = FKDef.genmLogKbn.Delete)
                SetNumericLabelText(lblGokeiSur, .TotalQuantity)
            End With

            '明細クイック表示モードに
            SubChangeMode(MyMode.QuickDsp)

            cFcs = btnF12
            ' Set only after every step has succeeded, so quick display mode is kept only for a
            ' complete display.
            bQuickDspMode = True

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            ' Any failure here, including an exception, switches the screen to the initial error
            ' state, which hides the key, header, body and history areas and leaves F6 out of use.
            If Not bQuickDspMode Then
                SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True
            MyBase.Show()

            Try
                If Not cFcs Is Nothing AndAlso cFcs.Enabled Then
                    cFcs.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                cFcs = Nothing

            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Handles cancel. It acts only in history display mode, where it returns to key input, and any
    ''' other mode is ignored.
    ''' </summary>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""

        Try

            Select Case m_Mode
                Case MyMode.RirekiDsp
                    SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()

                    If m_bAutoDenpyoBox = True Then
                        ' When m_bAutoDenpyoBox is set, an F4 press is passed to the text box's
                        ' own KeyDown handler after the focus has been placed there.
                        Call txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region


End Class
