' Saves edits to one repair slip, or deletes it, from the form. The update and delete entry points
' run on the UI thread, where they check the input, write an operation log entry and confirm with
' the user, then hand the database work to the bgwKousin background worker. ErrCheck_2 validates
' the screen and calls ZaikoCheck for stock levels, and ReadHdControlsToStruct copies the controls
' into m_SyuriNew, so the worker reads only prepared fields and never the controls. m_BgKousin
' carries the task type, server timestamp, result and messages between the UI thread, the worker
' and the completion handler. Early failures call SubAfterKousinBtn directly, and the
' AfterBgwKousin handler calls it after the background work.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

    '***************************************************************************************
    '   SubDataUpdate()       : データ更新実行
    '***************************************************************************************
    Private Sub SubDataUpdate()

        ' Update entry point. Validation, logging and copying the controls into m_SyuriNew must
        ' all finish before RunWorkerAsync, because the worker only reads m_SyuriNew and
        ' m_BgKousin. These locals collect the error text and the control, row and column to
        ' focus, and the Finally block passes them on when the worker was never started.
        Dim WK_ERR_MSG As String = ""
        Dim WK_WRN_MSG As String = ""
        Dim WK_FocusCtl As Control = Nothing
        Dim WK_FocuRow As Integer = -1
        Dim WK_FocuCol As Integer = -1

        ' Set only after RunWorkerAsync returns. Any Exit Try or exception before that leaves it
        ' False, so the Finally block reports the outcome itself instead of waiting for the
        ' worker.
        Dim BgwRunned As Boolean = False

        Try
            '実行ボタンを押下不可へ
            '-------------------------------
            Me.Enabled = False

            '入力チェック
            '-------------------------------
            If ErrCheck_2(WK_FocusCtl, WK_FocuRow, WK_FocuCol, WK_ERR_MSG) <> 0 Then

                ' A failed check leaves WK_ERR_MSG and the focus target as ErrCheck_2 filled them,
                ' and the Finally block forwards them.
                Exit Try
            End If

            '処理情報を記録する
            '-------------------------------
            Dim strMode As String = ""
            ' Select Case True takes the first checked radio button; if none is checked, strMode
            ' stays empty and the log shows an empty state.
            Select Case True
                Case radReserve.Checked
                    strMode = radReserve.Text
                Case radRepair.Checked
                    strMode = radRepair.Text
                Case radMaint.Checked
                    strMode = radMaint.Text
                Case radRepMaint_End.Checked
                    strMode = radRepMaint_End.Text
            End Select
            ' The log entry is written before the header is read and before the user confirms, so
            ' a cancelled or failed update still leaves a "修正" record.
            FK01.FK01_WriteOpeLog("修正", _
                                  "伝票No: " & txtDenNo.Text & ", " & _
                                  "状況: " & strMode & ", " & _
                                  "商品コード: " & Me.txtHinCd.Text.Trim & ", " & _
                                  "伝票日付: " & Me.txtDenYmd.Text.Trim & _
                                  "")

            '画面の全ヘッダ項目を構造体に格納
            If ReadHdControlsToStruct(WK_ERR_MSG) <> 0 Then

                ' ReadHdControlsToStruct can return -255 with an empty message, for example when
                ' the settlement date calculation fails with a code other than -100.
                Exit Try
            End If

            ' m_SyuriOld holds the slip as it was loaded. ReadHdControlsToStruct writes DEN_FL = 0
            ' into m_SyuriNew, so saving an issued slip clears its issued flag, which is why the
            ' user is warned here.
            If m_SyuriOld.DEN_FL = 1 Then

                WK_WRN_MSG &= "伝票発行済みのデータを変更しようとしています。" & vbCrLf & _
                              "（[はい]を選択した場合は伝票の再発行をして下さい。）" & vbCrLf
            End If


            '警告メッセージ
            If WK_WRN_MSG <> "" Then

                ' Adds a blank line so the warning text stands apart from the question appended
                ' below.
                WK_WRN_MSG &= vbCrLf
            End If
            ' With no warning, the update goes ahead without any confirmation dialog; only an
            ' issued slip triggers the Yes/No prompt.
            If WK_WRN_MSG <> "" Then

                ' Button2 makes No the default, so pressing Enter cancels. Any answer but Yes
                ' exits with an empty error message.
                If MessageBox.Show(WK_WRN_MSG & "この内容で更新してもよろしいですか？", _
                                     C_GAMEN_NAME, _
                                     System.Windows.Forms.MessageBoxButtons.YesNo, _
                                     System.Windows.Forms.MessageBoxIcon.Question, _
                                     System.Windows.Forms.MessageBoxDefaultButton.Button2) _
                    <> Windows.Forms.DialogResult.Yes Then

                    Exit Try
                End If
            End If

            With m_BgKousin
                ' Initialize runs first so no result or message from an earlier run survives.
                ' MntYmd comes from the server clock rather than the local one, and the worker
                ' passes it to the update call.
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With


            'メッセージエリアの初期化
            '-------------------------------------------
            MessageInit()

            '更新処理は全てバックグラウンドで実行
            'BackGround Start...
            '-------------------   
            With m_BgKick
                ' m_BgKick is cleared before starting because the completion handler appends
                ' exception text to its ErrMsg.
                .Initialize()
            End With
            ' If the worker is still busy, RunWorkerAsync throws; the Catch then records the
            ' message and the Finally reports it as an error.
            bgwKousin.RunWorkerAsync()


            ' From here on, the outcome is reported through the RunWorkerCompleted path, not by
            ' this method.
            BgwRunned = True

        Catch ex As Exception

            ' A StackTrace built inside the Catch starts at this method, so frame 0 names the
            ' class and method that caught the exception, not the place it was thrown. Every Catch
            ' block in the file uses the same pattern.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally

            ' Reached on a validation failure, a user cancel or an exception. On a cancel
            ' WK_ERR_MSG is empty, so the result is Err with no message text.
            If BgwRunned = False Then

                'ボタンは戻さないエラー時

                With m_BgKousin
                    ' Fills m_BgKousin the same way the worker path would, so SubAfterKousinBtn
                    ' handles an early stop and a finished background run alike.
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = WK_ERR_MSG
                    .FocusRow = WK_FocuRow
                    .FocusCol = WK_FocuCol
                    .FocusCtl = WK_FocusCtl
                End With
                'E0000
                SubAfterKousinBtn()

            End If
        End Try
    End Sub

    '***************************************************************************************
    '   SubDataDelete()       : データ削除
    '***************************************************************************************
    Private Sub SubDataDelete()

        ' Delete entry point. Unlike the update path, it runs no ErrCheck_2 and does not read the
        ' controls into m_SyuriNew; the worker deletes using m_SyuriOld, the slip as loaded.
        Dim WK_ERR_MSG As String = ""
        Dim WK_WRN_MSG As String = ""
        Dim WK_FocusCtl As Control = Nothing
        Dim WK_FocuRow As Integer = -1
        Dim WK_FocuCol As Integer = -1

        Dim BgwRunned As Boolean = False

        Try
            '実行ボタンを押下不可へ
            '-------------------------------
            Me.Enabled = False

            ' The delete instruction is stored on m_SyuriOld before the user confirms, so it stays
            ' set even if the user answers No.
            m_SyuriOld.KousinSiji = CLS_D61_Syu.enmKouSiji.Del

            '警告メッセージセット
            If m_SyuriOld.DEN_FL = 1 Then

                ' This is only a warning: an issued slip can still be deleted if the user answers
                ' Yes.
                WK_WRN_MSG &= "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf
            End If

            '警告メッセージ
            If WK_WRN_MSG <> "" Then

                WK_WRN_MSG &= vbCrLf
            End If

            '確認メッセージ表示
            '-------------------------------
            If MessageBox.Show(WK_WRN_MSG & "この伝票を削除してもよろしいですか？", _
                                 C_GAMEN_NAME, _
                                 System.Windows.Forms.MessageBoxButtons.YesNo, _
                                 System.Windows.Forms.MessageBoxIcon.Question, _
                                 System.Windows.Forms.MessageBoxDefaultButton.Button2) _
                <> Windows.Forms.DialogResult.Yes Then

                ' Unlike the update path, the confirmation is shown every time. No is the default
                ' button, and declining leaves BgwRunned False with an empty message.
                Exit Try
            End If

            '処理情報を記録する
            '-------------------------------
            Dim strMode As String = ""
            Select Case True
                Case radReserve.Checked
                    strMode = radReserve.Text
                Case radRepair.Checked
                    strMode = radRepair.Text
                Case radMaint.Checked
                    strMode = radMaint.Text
                Case radRepMaint_End.Checked
                    strMode = radRepMaint_End.Text
            End Select
            ' Logged only after the user has confirmed, whereas the update path logs before
            ' confirming.
            FK01.FK01_WriteOpeLog("削除", _
                                  "伝票No: " & txtDenNo.Text & ", " & _
                                  "状況: " & strMode & ", " & _
                                  "商品コード: " & Me.txtHinCd.Text.Trim & ", " & _
                                  "伝票日付: " & Me.txtDenYmd.Text.Trim & _
                                  "")


            ' Same preparation as the update path, with DataDelete selecting the DeleteOneDenpyo
            ' branch in the worker.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            'メッセージエリアの初期化
            '-------------------------------------------
            MessageInit()

            '更新処理は全てバックグラウンドで実行
            'BackGround Start...
            '-------------------   
            With m_BgKick
                .Initialize()
            End With
            bgwKousin.RunWorkerAsync()

            BgwRunned = True
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally

            ' Same early-exit reporting as in SubDataUpdate. WK_FocusCtl and the row and column
            ' stay at Nothing and -1 because nothing in this method sets them.
            If BgwRunned = False Then

                'ボタンは戻さないエラー時

                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = WK_ERR_MSG
                    .FocusRow = WK_FocuRow
                    .FocusCol = WK_FocuCol
                    .FocusCtl = WK_FocusCtl
                End With
                'E0000
                SubAfterKousinBtn()

            End If
        End Try
    End Sub

    '***************************************************************************************
    '   ReadHdControlsToStruct()    : 画面の全ヘッダ項目を構造体に格納
    '   [引数]　           PO_ErrMsg: エラーメッセージ
    '***************************************************************************************
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' Copies the header controls into m_SyuriNew and returns 0, or -255 with PO_ErrMsg set,
        ' although the message can be empty for an unrecognised failure. Fields are overwritten
        ' one by one, so after a failure m_SyuriNew may be partly filled.
        Dim ret As Integer = -255

        Try

            PO_ErrMsg = ""

            Dim wkRetCode As Integer

            With m_SyuriNew

                '会社コード
                .KAISYA_CD = FK01.gstrKaiCd

                '決算年月の編集
                wkRetCode = FK01.FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                ' FK01_CalcKessanYmd fills .SETL_YMD from the slip date. Only code -100 gets a
                ' message, which says the date is older than the oldest registered fiscal period;
                ' any other nonzero code exits silently with -255.
                If wkRetCode <> 0 Then

                    If wkRetCode = -100 Then

                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                       "入出庫日に入力することはできません。"

                    Else

                        '不明なエラー
                    End If

                    Exit Try
                End If

                'MON_SIMYMDの編集
                FK01.FK01_CalcMonSimYmd(txtDenYmd.Text, .MON_SIMYMD)

                '納入先コード
                .TOKSK_CD = txtTokskCd.Text

                '納品コード
                .NOUNYU_CD = txtNounyuCd.Text

                '納入先/納品先名称
                .NOUNYU_NM1 = txtNounyuNm1.Text
                .NOUNYU_NM2 = txtNounyuNm2.Text

                '納入先/納品先郵便番号
                .POST_NO = txtPostNo.Text

                '住所
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text

                '納入先/納品先電話番号
                .TELNO = txtTelNo.Text

                'FAX番号
                .FAXNO = txtFaxNo.Text

                '御担当
                .GOTANTOU = txtGotantou.Text

                '修理期間状況
                If radReserve.Checked Then
                    ' Tested in the same order as strMode in the entry points, except that with no
                    ' button checked the log shows an empty state while the record gets Sumi.
                    .SYURI_STATE = genmSyuriState.Yoyaku
                ElseIf radRepair.Checked Then
                    .SYURI_STATE = genmSyuriState.Syuri
                ElseIf radMaint.Checked Then
                    .SYURI_STATE = genmSyuriState.Maintenance
                Else
                    ' When none of the first three options is checked, the state falls to Sumi.
                    ' This includes the end option.
                    .SYURI_STATE = genmSyuriState.Sumi
                End If

                '修理商品コード
                .HIN_CD = txtHinCd.Text

                '商品名1
                .HIN_NM1 = lblHinNm1.Text

                '規格
                .KIKAKU = lblHinNm2.Text

                '伝票日付
                .DEN_YMD = txtDenYmd.Text

                '担当者コード
                .TAN_CD = txtTanCd.Text

                '部課コード
                .BUKA_CD = m_Tanto.BUKA_CD

                'JIGYOU_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD

                '数量
                .SUR = txtSur.Value.Value

                '倉庫コード
                .SOUKO_CD = txtSoukoCd.Text

                '修理期間(開始)
                .START_YMD = txtRepYmdFr.Text
                '修理期間(終了)
                .END_YMD = txtRepYmdTo.Text

                '修理先名称
                .SYRSK_NM1 = txtRepNm1.Text
                .SYRSK_NM2 = txtRepNm2.Text

                '修理先郵便番号
                .SYRSK_POST_NO = txtPostNo_Rep.Text

                '修理先住所
                .SYRSK_ADR1 = txtAdr1_Rep.Text
                .SYRSK_ADR2 = txtAdr2_Rep.Text

                '修理先電話番号
                .SYRSK_TELNO = txtTelNo_Rep.Text

                '修理先FAX番号
                .SYRSK_FAXNO = txtFaxNo_Rep.Text

                '修理先御担当
                .SYRSK_GOTANTOU = txtGotantou_Rep.Text

                '修理費
                .KIN = txtRepairCost.Value.Value

                '修理内容
                .NAIYOU = txtRepairContent.Text

                '修理結果
                .KEKKA = txtRepairResult.Text

                '伝票フラグ
                .DEN_FL = 0


                '登録
                .TRK_YMD = ""

                '最終保守
                .MNT_YMD = ""

                '最終変更
                .CHG_YMD = ""

                '入力者
                .INPMAN = FK01.gstrInpMan

                '担当者名備考
                .TAN_RM = lblTanRm.Text

                '事業所名備考
                .JIGYOU_RM = lblJigyouRm.Text

                ' Only Add_2 and Edit_2 set the key fields. In any other mode DATA_NO, DEN_NO,
                ' KousinSiji and HIN_JIGYOU_CD keep whatever m_SyuriNew already held.
                Select Case m_Mode
                    ' For a new slip, DATA_NO is 0 and DEN_NO comes from the text box. CInt throws
                    ' on a blank or non-numeric entry, and the Catch turns that into an error
                    ' message.
                    Case MyMode.Add_2

                        '新規追加方式の場合
                        '-----------------------------------

                        'データNo.
                        .DATA_NO = 0

                        '伝票No.
                        .DEN_NO = CInt(txtDenNo.Text)

                        '参照している売上修理伝票データNo.
                        .URI_DATA_NO = Me.m_UriNew.DATA_NO
                        '参照している売上修理伝票伝票No.
                        .URI_DEN_NO = Me.m_UriNew.DEN_NO

                        '更新指示
                        .KousinSiji = CLS_D61_Syu.enmKouSiji.Add

                        '商品事業所コード(納品管理は、D41で事前に入力完了している)
                        .HIN_JIGYOU_CD = m_Hin.JIGYOU_CD

                        '商品在庫要否
                        .HIN_ZAIKO_YOUHI = Me.m_Target.ZAIKO_YOUHI

                    ' An edit keeps the record number, slip number and product office code of the
                    ' loaded slip, so the screen cannot change them. The sales-slip links still
                    ' come from m_UriNew, as in the add case.
                    Case MyMode.Edit_2

                        '修正の場合
                        '-----------------------------------

                        'データNo.
                        .DATA_NO = m_SyuriOld.DATA_NO

                        '伝票No.
                        .DEN_NO = m_SyuriOld.DEN_NO

                        '参照している売上修理伝票データNo.
                        .URI_DATA_NO = Me.m_UriNew.DATA_NO
                        '参照している売上修理伝票伝票No.
                        .URI_DEN_NO = Me.m_UriNew.DEN_NO

                        '更新指示
                        .KousinSiji = CLS_D61_Syu.enmKouSiji.Upd

                        '商品事業所コード
                        .HIN_JIGYOU_CD = m_SyuriOld.HIN_JIGYOU_CD

                        '商品在庫要否
                        .HIN_ZAIKO_YOUHI = Me.m_Target.ZAIKO_YOUHI

                End Select

            End With

            ' Reached only if every field was copied without an exception.
            ret = 0
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

        Return ret

    End Function

    '***************************************************************************************
    '   ErrCheck_2()              : 入力チェック   (レベル2)
    '   [引数]　　 PO_FocusCtl    : エラー時フォーカスをセットすべきコントロール参照
    '              PO_ErrRow      : エラー時フォーカスをセットすべき行インデックス
    '              PO_ErrCol      : エラー時フォーカスをセットすべき列インデックス
    '              PO_ErrMsg      : エラーメッセージ
    '***************************************************************************************
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, _
                                ByRef PO_ErrRow As Integer, _
                                ByRef PO_ErrCol As Integer, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Validates the screen before an update. Returns 0 when every check passes, otherwise -255
        ' with the control to focus and a message in the ByRef outputs. The checks run in a fixed
        ' order and the first failure ends the method, so the user sees one problem at a time.
        ' PO_ErrRow and PO_ErrCol are only ever set to -1 here.
        Dim ret As Integer = -255
        Dim wkRtn As Integer
        Dim wkExistLst As New List(Of CLS_D61_Syu.gtypSyuri)

        Try

            ' Outputs are reset first so a caller never sees values from an earlier call.
            ' m_ZaikoChecked is then reset to one unused slot so that stock is checked afresh on
            ' every validation.
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            '運用情報の再取得
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            '在庫チェックの実施状態保持クリア
            ReDim m_ZaikoChecked(0)


            '伝票No(項目単位チェック）
            '-------------------------------------
            If m_Mode = MyMode.Add_2 AndAlso _
               m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then

                ' The slip number is checked only when adding with the manual-entry numbering
                ' method.
                If txtDenNo.Text = "" Then

                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Try
                End If

                '存在チェック
                'ExistDenpyoのLstを条件を削除して再描画
                With m_clsSyu.m_Joken
                    ' Searches for slips whose number range is exactly the entered number. The
                    ' shared m_Joken search condition is reset with Initialize first so that older
                    ' conditions do not narrow the search.
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                End With

                wkRtn = m_clsSyu.GetDenpyoLst _
                            (wkExistLst, PO_ErrMsg, True)


                ' Code 15 is treated as no match and 0 as at least one existing slip with this
                ' number.
                Select Case wkRtn
                    Case 15

                        '問題ない(対象データ無し)
                        '-------------------------
                    Case 0

                        ' A duplicate slip number is allowed if the user confirms, and No is the
                        ' default button. Declining exits with focus on txtDenNo and an empty
                        ' message.
                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                           "この伝票Noで新規伝票の登録を続行しますか？", _
                                           C_GAMEN_NAME, _
                                           System.Windows.Forms.MessageBoxButtons.YesNo, _
                                           System.Windows.Forms.MessageBoxIcon.Question, _
                                           System.Windows.Forms.MessageBoxDefaultButton.Button2) _
                            = Windows.Forms.DialogResult.Yes Then

                            '続行する

                            '（特になにもしない）

                        Else

                            PO_FocusCtl = txtDenNo
                            Exit Try
                        End If

                    ' Any other code from GetDenpyoLst stops the check, leaving whatever message
                    ' it wrote in PO_ErrMsg.
                    Case Else

                        Exit Try
                End Select

            End If

            '修正/削除時の事業所チェック
            '-------------------------------------
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then

                '修正・削除可否判定
                '-------------------------------------------------------

                '入力可能年月日自
                If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then

                    '入力可能年月日自とDB読込時の伝票日付を比較(DBの伝票日付は、昭和～西暦8ケタ形式で比較)
                    If FK01.gunyINP_MIN_YMD_JYUHTU > m_SyuriOld.DEN_YMD Then

                        ' Compares the slip date as loaded, not the edited one, as text.
                        ' Equal-length 8-digit strings compare the same way as their numeric
                        ' values, so a stored date before the window start blocks the change. Each
                        ' bound is skipped when it is blank.
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの伝票日付が受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                        Exit Try
                    End If
                End If

                '入力可能年月日至
                If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then

                    '入力可能年月日至とDB読込時の伝票日付を比較(DBの伝票日付は、昭和～西暦8ケタ形式で比較)
                    If m_SyuriOld.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then

                        ' Same rule for the upper bound: a loaded slip dated after the window end
                        ' cannot be changed or deleted.
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの伝票日付が受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                        Exit Try
                    End If
                End If

            End If


            '伝票日付(項目単位チェック）
            '-------------------------------------
            If Not txtDenYmd.Value.HasValue Then
                ' Value has no value when the date box is empty; the text comparisons below depend
                ' on this check having passed.
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "伝票日付を入力して下さい。"
                Exit Try
            End If

            '入力可能年月日自
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then

                ' The new slip date must lie inside the same window. Both ends are inclusive
                ' because only strictly earlier or later strings fail.
                If FK01.gunyINP_MIN_YMD_JYUHTU > txtDenYmd.Text Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '入力可能年月日至
            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then

                If txtDenYmd.Text > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If


            '担当者コード(項目単位チェック）
            '-------------------------------------
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            '商品コード(項目単位チェック）
            '-------------------------------------
            If Trim(txtHinCd.Text) = "" Then
                PO_FocusCtl = txtHinCd
                PO_ErrMsg = "商品コードを入力して下さい。"
                Exit Try
            End If

            '修理期間(開始)(項目単位チェック）
            '-------------------------------------
            If Not txtRepYmdFr.Value.HasValue Then
                ' The repair start date must be present and inside the same input window.
                PO_FocusCtl = txtRepYmdFr
                PO_ErrMsg = "修理期間の開始日を入力して下さい。"
                Exit Try
            End If

            '入力可能年月日自
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then

                If FK01.gunyINP_MIN_YMD_JYUHTU > txtRepYmdFr.Text Then
                    PO_FocusCtl = txtRepYmdFr
                    PO_ErrMsg = "修理期間の開始日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '入力可能年月日至
            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then

                If txtRepYmdFr.Text > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = txtRepYmdFr
                    PO_ErrMsg = "修理期間の開始日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '修理期間(終了)(項目単位チェック）
            '-------------------------------------
            If radRepMaint_End.Checked Then
                ' The end date is required only when the finished option is selected; in the other
                ' states it may be left empty.
                If Not txtRepYmdTo.Value.HasValue Then
                    PO_FocusCtl = txtRepYmdTo
                    PO_ErrMsg = "修理期間の終了日を入力して下さい。"
                    Exit Try
                End If

                '入力可能年月日自
                If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then

                    If FK01.gunyINP_MIN_YMD_JYUHTU > txtRepYmdTo.Text Then
                        PO_FocusCtl = txtRepYmdTo
                        PO_ErrMsg = "修理期間の終了日には、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                        Exit Try
                    End If
                End If

                '入力可能年月日至
                If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then

                    If txtRepYmdTo.Text > FK01.gunyINP_MAX_YMD_JYUHTU Then
                        PO_FocusCtl = txtRepYmdTo
                        PO_ErrMsg = "修理期間の終了日には、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                        Exit Try
                    End If
                End If
            End If

            '修理期間(項目間チェック）
            '-------------------------------------
            If Trim(txtRepYmdTo.Text) <> "" Then
                ' Runs whenever an end date has been typed, whatever the state. A start after the
                ' end is rejected; equal dates pass.
                If txtRepYmdFr.Text > txtRepYmdTo.Text Then
                    PO_FocusCtl = txtRepYmdFr
                    PO_ErrMsg = "修理期間の範囲指定が不正です。"
                    Exit Try
                End If
            End If

            '数量(項目単独チェック　0だったらエラー)
            '-------------------------------------
            If txtSur.Value.Value = 0 Then
                ' Only zero is rejected here; a negative quantity passes this check.
                PO_FocusCtl = txtSur
                PO_ErrMsg = "数量が0では登録できません。数量を再入力して下さい。"
                Exit Try
            End If

            '倉庫コード（項目単位チェック）
            If m_Target.URI_DATA_NO = 0 Then
                ' Warehouse and stock checks apply only when m_Target has no linked sales slip
                ' (URI_DATA_NO = 0); otherwise the method goes straight to success.
                If m_Target.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                    '必須の場合

                    If Trim(txtSoukoCd.Text) = "" Then

                        ' The warehouse is mandatory only for products whose stock management is
                        ' Need.
                        PO_FocusCtl = txtSoukoCd
                        PO_ErrMsg = "倉庫コードを入力して下さい。"

                        Exit Try
                    End If
                End If

                '在庫チェックレベルに応じた整合性チェック
                If FK01.gunyCHECK_ZAIKO <> 0 Then

                    ' Stock is checked only when the stock-check level is not 0 and a warehouse is
                    ' entered. CalcKbn 0 is passed instead of ZaikoCheck's default of 1.
                    If Trim(txtSoukoCd.Text) <> "" Then
                        Select Case ZaikoCheck(txtSoukoCd.Text, lblSoukoNm.Text, txtHinCd.Text, PO_ErrMsg, 0)

                            Case 0
                                '問題ない
                                '------------------

                            Case 100, 200

                                '問題あり...次の処理へ
                                '--------------------
                                Select Case FK01.gunyCHECK_ZAIKO

                                    ' At the Warning level the user may override a stock
                                    ' shortfall. The form is enabled only while the dialog is
                                    ' open, then disabled again so the save carries on in the
                                    ' state the caller set.
                                    Case FKDef.genmCheck3Type.Warning

                                        '重要エラーは警告表示し、続行OKの場合は継続する
                                        '----------------------------------------------
                                        Me.Enabled = True
                                        wkRtn = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf & _
                                                "このまま続行してもよろしいですか？", _
                                                C_GAMEN_NAME, _
                                                System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                System.Windows.Forms.MessageBoxIcon.Question, _
                                                System.Windows.Forms.MessageBoxDefaultButton.Button2)
                                        Me.Enabled = False

                                        ' Cleared in both branches. On Yes the check carries on
                                        ' toward success; on No the method returns -255 with no
                                        ' message.
                                        PO_ErrMsg = ""
                                        '-------------
                                        'Yesの場合
                                        '-------------
                                        If wkRtn = Windows.Forms.DialogResult.Yes Then

                                            PO_ErrRow = -1
                                            PO_ErrCol = -1
                                        Else
                                            '中止の場合は処理終了
                                            Exit Try
                                        End If
                                        '---------------------------------------------

                                    Case Else
                                        '重要エラーの場合は警告せず必ず中止
                                        Exit Try
                                End Select

                            ' Codes other than 0, 100 and 200, such as -255, stop the check with
                            ' ZaikoCheck's own message.
                            Case Else
                                Exit Try
                        End Select
                    End If

                End If

            End If


            ' Reached only when every check above passed or was overridden by the user.
            ret = 0
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

        Return ret

    End Function
    '''
    ''' <summary>在庫計算と在庫チェックを行う</summary>
    '''
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <param name="PI_SoukoRm">倉庫名/備考/倉庫名など</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(Warningも返却)</param>
    ''' <param name="PI_CalcKbn">計算区分</param>
    ''' <returns>0, -255, 100(実在庫&lt;最低在庫)</returns>
    '''
    Private Function ZaikoCheck(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, _
                                ByRef PO_ErrMsg As String, _
                                Optional PI_CalcKbn As Integer = 1 _
                                ) As Integer

        ' Checks whether a warehouse and product pair has fallen below minimum stock. Returns 0
        ' when the stock is fine or the pair was already checked in this validation pass, 100 with
        ' a message when the latest actual quantity is below the minimum, and -255 on error.
        ' PO_ErrMsg is filled for 100 too, so the caller decides whether to treat it as a warning.
        Dim ret As Integer = -255
        Dim wkRtn As Integer
        Dim wkGenZaiko As typGenZaiko

        Try

            PO_ErrMsg = ""
            ' Inputs are trimmed so that recorded pairs and the message match regardless of
            ' padding.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            '既にチェック済みか？
            For i As Integer = 1 To m_ZaikoChecked.Length - 1
                ' Index 0 is never used: ErrCheck_2 resets the array to one element and entries
                ' start at 1. A matching pair returns 0 at once, so the same pair is warned about
                ' only once per validation.
                If m_ZaikoChecked(i).SOUKO_CD = PI_SoukoCd AndAlso _
                   m_ZaikoChecked(i).HIN_CD = PI_HinCd Then

                    ret = 0
                    Exit Try

                End If
            Next

            'チェック済みとして記録
            '---------------------------------------------
            With m_ZaikoChecked
                ' J is the current length, so ReDim Preserve grows the array by one and J becomes
                ' the new last index. After the reset the length is 1, so the first pair goes to
                ' index 1. The pair is recorded before the calculation, so it counts as checked
                ' even if the calculation fails.
                Dim J As Integer = m_ZaikoChecked.Length
                ReDim Preserve m_ZaikoChecked(J)
                With m_ZaikoChecked(J)
                    .SOUKO_CD = PI_SoukoCd
                    .SOUKO_RM = PI_SoukoRm
                    .HIN_CD = PI_HinCd
                End With
            End With

            '在庫計算
            wkRtn = CalcGenZaiko _
                    (PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, wkGenZaiko, PO_ErrMsg, PI_CalcKbn)
            ' A CalcGenZaiko result of -255 is an error and ends the method with -255 and its
            ' message. 0 means a stock figure is available; any other code skips the minimum check
            ' and returns 0.
            If wkRtn <> -255 Then

                If wkRtn = 0 Then
                    Dim wkItuSur As String

                    '実在庫数量のFormat
                    wkItuSur = Format(wkGenZaiko.JituSur, FK01.gstrFmtSurSyosuDisp)

                    '最低在庫チェック
                    If wkGenZaiko.SaiteiZai > wkGenZaiko.JituSur Then

                        ' Example: a minimum of 10 and an actual stock of 7 give 100. Equal values
                        ' pass because the test is strictly greater.
                        ret = 100
                        ' The message shows the warehouse name passed in, not its code, and the
                        ' quantity uses the shared display format.
                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の" & _
                                    "最新実在庫数量が、" & vbCrLf & _
                                    "最低在庫を割り込んでいます。" & vbCrLf & _
                                    "（最新実在庫数量＝ " & wkItuSur & " ）"
                        Exit Try
                    End If

                End If
            Else
                Exit Try
            End If

            ret = 0
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread, so it touches no controls. It reads only m_SyuriNew,
    ''' m_SyuriOld and m_BgKousin, all prepared on the UI thread, and writes the result and messages
    ''' back into m_BgKousin.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim RtnCode As Integer

        'BackGroundWorker処理
        '-----------------------------------------------
        Select Case m_BgKousin.TaskType

            ' Insert is the only task that also collects SaiWrnMsg, which the completion handler
            ' shows as a warning.
            Case bgKousinType.DataInsert

                RtnCode = m_clsSyu.InsertOneDenpyo _
                            (m_SyuriNew, m_BgKousin.MntYmd, True, _
                             m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)

                ' Codes -150 and -100 are both reported as Warikomi, separate from a general
                ' error; 0 is success and anything else is Err. The update and delete branches
                ' below map codes the same way.
                If RtnCode = -150 OrElse _
                   RtnCode = -100 Then

                    m_BgKousin.Result = bgKousinResult.Warikomi

                ElseIf RtnCode = 0 Then

                    m_BgKousin.Result = bgKousinResult.Ok

                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataUpdate
                ' Update writes m_SyuriNew, whose KousinSiji was set by ReadHdControlsToStruct.
                RtnCode = m_clsSyu.UpdateOneDenpyo _
                            (m_SyuriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)

                If RtnCode = -150 OrElse _
                   RtnCode = -100 Then

                    m_BgKousin.Result = bgKousinResult.Warikomi

                ElseIf RtnCode = 0 Then

                    m_BgKousin.Result = bgKousinResult.Ok

                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataDelete
                ' Delete works on m_SyuriOld, the slip as loaded, which carries the Del
                ' instruction set by SubDataDelete.
                RtnCode = m_clsSyu.DeleteOneDenpyo _
                            (m_SyuriOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)

                If RtnCode = -150 OrElse _
                   RtnCode = -100 Then

                    m_BgKousin.Result = bgKousinResult.Warikomi

                ElseIf RtnCode = 0 Then

                    m_BgKousin.Result = bgKousinResult.Ok

                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            ' For any other task type it returns without setting Result, leaving the value
            ' Initialize gave it.
            Case Else
                Return
        End Select


    End Sub

    Private Sub bgwKousin_ProgressChanged(
                                ByVal sender As System.Object, 
                                ByVal e As System.ComponentModel.ProgressChangedEventArgs
                                ) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread when the worker was started from it, after
    ''' DoWork ends. The outcome travels in m_BgKousin, since e is not read here.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(
                                ByVal sender As System.Object, 
                                ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs
                                ) Handles bgwKousin.RunWorkerCompleted

        RaiseEvent_AfterBgwKousin()

    End Sub

    ''' <summary>
    ''' Final step after the worker. It shows any extra warning, makes sure a failed result carries
    ''' a message, then calls SubAfterKousinBtn.
    ''' </summary>
    Private Sub FRM_D61_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim strApp As String = ""
        Dim EndFlg As Boolean = False

        Try

            ' In DoWork only the insert task fills SaiWrnMsg, and the warning is shown even when
            ' the save succeeded.
            If m_BgKousin.SaiWrnMsg <> "" Then

                'メッセージ表示
                '----------------------------------------
                MessageBox.Show(m_BgKousin.SaiWrnMsg, _
                                C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, _
                                System.Windows.Forms.MessageBoxIcon.Warning)
            End If


            ' Warikomi and Err both count as failure here. A blank message is replaced with a
            ' generic background-error text so a failure never reaches the next step without text.
            If m_BgKousin.Result <> bgKousinResult.Ok Then

                If m_BgKousin.ErrMsg = "" Then

                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"

                End If

            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strApp = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally

            ' An exception in this handler is appended to m_BgKick.ErrMsg, separated from earlier
            ' text by a blank line, rather than overwriting it.
            If strApp <> "" Then

                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg &= strApp
            End If


            ' EndFlg is never set True in this method, so SubAfterKousinBtn runs on every path,
            ' including after an exception.
            If EndFlg = False Then

                SubAfterKousinBtn()

            End If
        End Try

    End Sub


End Class
