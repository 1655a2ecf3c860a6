' Holds the save and delete entry points of the sales-slip screen, plus the header reader that
' copies the form's controls into m_UriNew. Each entry point disables the form and checks the
' billing customer's closing state in m_Seqsk and the transfer flag of m_UriOld. It then asks the
' user to confirm, sets the task type and server time in m_BgKousin, and starts bgwKousin to do
' the work in the background. Any path that does not reach RunWorkerAsync writes an error result
' into m_BgKousin and calls SubAfterKousinBtn from Finally, so cancellations and failures end the
' same way. The plain delete also fills m_DoujiDeleteSirDataNo with the purchase data numbers to
' be deleted along with the slip. Dates are yyyyMMdd strings compared as strings, which orders
' them correctly because they all have the same fixed width.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ' 画面名

    ' 画面モード

    ' 遷移元データ

    ' 旧データ

    ' 新データ

    ' 得意先情報

    ' 請求処理先得意先情報

    ' 地区情報

    ' 同時削除の仕入伝票現地ＤＢと送伝ＤＢ上のデータ番号

    ' 遷移時データ

    ' -------------------------------------------------------------------------------
    '   一括修正削除時データ更新処理
    ' -------------------------------------------------------------------------------
    Private Sub SubDataUpdate_IkkatuZei()

        Dim strErrMsg As String
        Dim strCfmMsg As String
        Dim ctl As Control
        Dim iRow As Integer
        Dim iCol As Integer

        ' Set True only after RunWorkerAsync returns; while it is False, Finally treats the run as
        ' ended here and reports an error result through m_BgKousin.
        Dim blnBgKousinEx As Boolean

        Dim nErr As Integer

        Try

            strErrMsg = ""
            strCfmMsg = ""
            ' No control or cell is chosen for focus on any path of this method, so Nothing, -1
            ' and -1 reach m_BgKousin unchanged.
            ctl = Nothing
            iRow = -1
            iCol = -1

            blnBgKousinEx = False

            m_bLetSokudenNhn = False

            ' Called before the grid rows and header controls are read into m_UriNew.
            CellUpdateFromEditor(btnF5)
            ' The form stays disabled from here on; this method does not re-enable it itself.
            Me.Enabled = False

            '----- 明細バインド値 ----> m_UriNew
            nErr = ReadSpdToList_IkkatuZei(strErrMsg)
            ' A nonzero code stops the save, and Finally passes the reader's message to m_BgKousin
            ' as an error.
            If nErr <> 0 Then
                Exit Sub
            End If
            '------------------------->

            '----- 画面コントロール値 ----> m_UriNew
            nErr = UpdateUriNewStruct_IkkatuZei(strErrMsg)
            ' The header controls are read after the grid rows, so m_UriNew holds both before the
            ' closing checks run.
            If nErr <> 0 Then
                Exit Sub
            End If
            '-------------------------------->

            '----- 使用する付加データの選択 ----> m_UriNew
            With m_UriNew
                ' Clears the collection-schedule inputs: no auto-make mode, a zero total and an
                ' initialized master record.
                .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.None
                .GokeiKin_for_KaisyuYoteiData = 0
                .KaisyuMstRec.Initialize()
            End With
            '------------------------------------------------>

            ' 請求締切チェック (請求確定済み)
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                ' The confirmed date is normalized with Com06_99toDD, as the slip's closing date
                ' is, and compared as a string with the closing-date field; on or after that date
                ' the save is refused outright, with no prompt.
                Dim tmpSeqsk_Seiq_Kakutei_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim tmpSime_Ymd As String = txtSimeYmd.Text
                Dim tmpSime_Ymd_Show As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                If tmpSeqsk_Seiq_Kakutei_YMD >= tmpSime_Ymd Then
                    strErrMsg &= tmpSime_Ymd_Show & "の請求確定済みのため、登録できません。"
                    ' Exit Sub still runs Finally, which hands strErrMsg to m_BgKousin as an
                    ' error.
                    Exit Sub
                End If
            End If

            ' 請求締切チェック (請求締切済み)
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                Dim tmpSeqsk_Seiq_Sim_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                ' Uses the closing date of the slip as loaded (m_UriOld), not the on-screen field
                ' that the confirmed-date check uses.
                Dim tmpSime_Ymd As String = Com06_99toDD(m_UriOld.SIME_YMD)
                Dim tmpSime_Ymd_Show As String = Com06.ToYMDFormat(tmpSime_Ymd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' The single case fires only when the customer's last closing is on or after the
                ' slip's closing date; an earlier closing adds no message. Equal dates choose the
                ' text by SEIQ_FL and SEK_PRN_FL, and a later closing chooses it by SEK_PRN_FL
                ' alone.
                Select Case tmpSeqsk_Seiq_Sim_YMD
                    Case Is >= tmpSime_Ymd
                        If tmpSeqsk_Seiq_Sim_YMD = tmpSime_Ymd Then
                            ' 〆日と同日に締め(以降日付であれば締められる)
                            If m_Seqsk.SEIQ_FL = 1 Then
                                ' 売上データ作成済み
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    ' 請求書未発行
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    ' 請求書発行済み
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済み、請求書発行済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                                End If
                            Else
                                ' 売上データ未作成
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    ' 請求書未発行
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    ' 請求書発行済み
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済み、請求書未発行です。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf
                                End If
                            End If
                        Else
                            ' 当日に締めていない(以降日付であれば締められる)
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                ' 請求書未発行
                                strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf
                            Else
                                ' 請求書発行済み
                                strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                            End If
                        End If

                End Select
            End If

            ' Separates the closing warning from the transfer warning with a blank line, because
            ' the closing messages in this method end in a single line break.
            If strCfmMsg <> "" Then
                strCfmMsg &= vbCrLf
            End If

            ' 転記済みレコードの場合
            If m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                ' For a transferred slip, the second line depends on FK01.gunyAKAKUROTENKI_KBN. It
                ' tells the user either that red and black slips will be issued or that the
                ' accounting data must be corrected by hand.
                strCfmMsg &= "転記済みのデータを更新しようとしています。" & vbCrLf

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strCfmMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    strCfmMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If

                strCfmMsg &= vbCrLf
            End If

            ' 確認メッセージ表示
            If strCfmMsg <> "" Then
                ' Shown only when a warning was collected, so with no warnings the update starts
                ' without a prompt. No is the default button, and choosing it exits through
                ' Finally with an empty error message.
                If (MessageBox.Show(strCfmMsg & "この内容で更新してもよろしいですか？", _
                            C_GAMEN_NAME, _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
                Else
                    Exit Sub
                End If
            End If

            '----- 更新を行う前に、各テーブルのタイムスタンプをチェックする -----
            '----- バックグラウンドで「データ更新」処理を行う -----
            With m_BgKousin
                ' Initialize clears earlier result fields before the task type and the server time
                ' are set.
                .Initialize()
                .TaskType = bgKousinType.DataUpdate_IkkatuZei
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick.Initialize()

            ' RunWorkerAsync returns at once; if the worker is already busy it throws
            ' InvalidOperationException, and the Catch turns that into an error message.
            bgwKousin.RunWorkerAsync()

            blnBgKousinEx = True

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the form class and
            ' this method after the exception text.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally

            ' Reached after a refusal, a cancellation, a reader failure or an exception;
            ' SubAfterKousinBtn gets an error result of this task type.
            If blnBgKousinEx = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = iRow
                    .FocusCol = iCol
                    .FocusCtl = ctl
                End With
                SubAfterKousinBtn()
            End If

        End Try

    End Sub

    ' -------------------------------------------------------------------------------
    '   データ削除処理
    ' -------------------------------------------------------------------------------
    Private Sub SubDataDelete()

        Dim strErrMsg As String               '  エラーメッセージ
        Dim nErr As Integer                   '  エラー
        Dim ctlFocus As Control               '  フォーカス
        Dim irow As Integer      '  行
        Dim iCol As Integer      '  列
        Dim blnBgKousinEx As Boolean

        strErrMsg = ""
        ctlFocus = Nothing
        irow = -1
        iCol = -1
        blnBgKousinEx = False

        Try

            m_bLetSokudenNhn = False

            Me.Enabled = False

            '----- 旧構造体データをセットする -----
            m_UriOld.KousinSiji = CLS_D11_Uri.enmKouSiji.Del

            ' KousinSiji on m_UriOld is marked Del just above, before any check, and it is not
            ' reset if a check fails or the user declines. The log entry is likewise written
            ' before confirmation, so a cancelled delete is still logged.
            FK01_WriteOpeLog("削除", _
                                    "売上No: " & txtDenNo.Text & _
                                    ", 得意先コード: " & txtTokskCd.Text & _
                                    ", 伝票日付: " & txtDenYmd.Text.Trim)

            ' 同時削除の仕入伝票をチェック (同時削除データリストを作成) --->

            '----- 同時削除の仕入伝票現地ＤＢとチェック (仕入伝票が見つかればn=0) -----
            ReDim m_DoujiDeleteSirDataNo(0)

            ' Slot 0 of m_DoujiDeleteSirDataNo stays unused, and each distinct purchase data
            ' number whose slip is found is appended from slot 1. For rows numbered 5, 5, 0 and 7
            ' where both slips exist, the array ends with length 3, holding 5 in slot 1 and 7 in
            ' slot 2.
            Dim iUriMei As Integer
            For iUriMei = 0 To m_UriOld.Bd.Count - 1
                ' A zero number means the row has no linked purchase data.
                If m_UriOld.Bd(iUriMei).SIR_DATA_NO = 0 Then Continue For

                '----- 現在の売上データ行の仕入データ番号を
                '        すでにm_DoujiDeleteSirDataNo()に記録している場合はスキップ
                Dim blnDoujiDeleteSirDataContinue As Boolean
                blnDoujiDeleteSirDataContinue = False

                Dim iCnt As Integer
                ' A linear search from slot 1, so a number already recorded is not looked up a
                ' second time.
                For iCnt = 1 To m_DoujiDeleteSirDataNo.Length - 1
                    If m_DoujiDeleteSirDataNo(iCnt) = m_UriOld.Bd(iUriMei).SIR_DATA_NO Then
                        blnDoujiDeleteSirDataContinue = True
                        Exit For
                    End If
                Next iCnt
                If blnDoujiDeleteSirDataContinue = True Then Continue For

                nErr = Seek_D31_SIR_HD_2(m_UriOld.Bd(iUriMei).SIR_DATA_NO, strErrMsg)
                ' Code 15 means not found and the row is skipped; 0 appends the number; any other
                ' code ends the delete, and Finally reports strErrMsg.
                Select Case nErr
                    Case 15
                        '        仕入伝票が見つからなかった場合
                    Case 0
                        '        仕入伝票が見つかった場合
                        '        新しい配列に、現在の売上データ行の仕入データ番号を記録する
                        Dim iDoujiDeleteSirCnt As Integer
                        iDoujiDeleteSirCnt = m_DoujiDeleteSirDataNo.Length
                        ' ReDim Preserve grows the array by one and keeps earlier entries, so the
                        ' new last index equals the old length.
                        ReDim Preserve m_DoujiDeleteSirDataNo(iDoujiDeleteSirCnt)
                        m_DoujiDeleteSirDataNo(iDoujiDeleteSirCnt) = m_UriOld.Bd(iUriMei).SIR_DATA_NO

                    Case Else
                        Exit Sub
                End Select
            Next iUriMei
            ' <<<---

            ' (--->>> 返却入力済みのデータを通常削除していないかをチェック)
            Dim strMsgForBtn2 As String
            strMsgForBtn2 = ""

            ' Only one warning is added, however many rows carry a return date.
            For iUriMei = 0 To m_UriOld.Bd.Count - 1
                If m_UriOld.Bd(iUriMei).HENK_YMD_Min.Trim <> "" Then
                    strMsgForBtn2 &= "返却入力済みですので、通常は削除すべきではありません。" & vbCrLf & _
                                    "（削除すると返却データも自動で削除されます。）" & vbCrLf & vbCrLf
                    Exit For
                End If
            Next iUriMei
            ' <<<---

            ' (--->>> 納品書発行済みのデータを通常削除していないかをチェック)
            If m_UriOld.DEN_FL = 1 Then
                ' Warnings build up in strMsgForBtn2, each ending in a blank line, and are all
                ' shown in the single prompt below.
                strMsgForBtn2 &= "納品書発行済みですので、通常は削除すべきではありません。" & vbCrLf & vbCrLf
            End If
            ' <<<---

            ' 請求締切チェック (請求確定済み)
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                Dim tmpSeqsk_Seiq_Kakutei_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim tmpSime_Ymd As String = txtSimeYmd.Text
                Dim tmpSime_Ymd_Show As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Same refusal rule as the update path: a billing confirmed on or after the
                ' closing-date field stops the delete before any prompt.
                If tmpSeqsk_Seiq_Kakutei_YMD >= tmpSime_Ymd Then
                    strErrMsg &= tmpSime_Ymd_Show & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If

            ' 請求締切チェック (請求締切済み)
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                ' Same closing-date cases as the update path, except that each message here
                ' carries its own trailing blank line.
                Dim tmpSeqsk_Seiq_Sim_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim tmpSime_Ymd As String = Com06_99toDD(m_UriOld.SIME_YMD)
                Dim tmpSime_Ymd_Show As String = Com06.ToYMDFormat(tmpSime_Ymd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                Select Case tmpSeqsk_Seiq_Sim_YMD
                    Case Is >= tmpSime_Ymd
                        If tmpSeqsk_Seiq_Sim_YMD = tmpSime_Ymd Then
                            ' 〆日と同日に締め(以降日付であれば締められる)
                            If m_Seqsk.SEIQ_FL = 1 Then
                                ' 売上データ作成済み
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    ' 請求書未発行
                                    strMsgForBtn2 &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                     "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    ' 請求書発行済み
                                    strMsgForBtn2 &= tmpSime_Ymd_Show & "の請求締切済み、請求書発行済みです。" & vbCrLf & _
                                                     "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            Else
                                ' 売上データ未作成
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    ' 請求書未発行
                                    strMsgForBtn2 &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                     "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    ' 請求書発行済み
                                    strMsgForBtn2 &= tmpSime_Ymd_Show & "の請求締切済み、請求書未発行です。" & vbCrLf & _
                                                     "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        Else
                            ' 当日に締めていない(以降日付であれば締められる)
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                ' 請求書未発行
                                strMsgForBtn2 &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                     "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                ' 請求書発行済み
                                strMsgForBtn2 &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                     "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If

                End Select
            End If


            ' 転記済みレコードの場合
            If m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                ' For a delete with red/black transfer on, the message mentions only the red slip
                ' issued before deletion.
                strMsgForBtn2 &= "転記済みのデータを削除しようとしています。" & vbCrLf

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strMsgForBtn2 &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    strMsgForBtn2 &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If

                strMsgForBtn2 &= vbCrLf
            End If

            ' Unlike the update path, this prompt is always shown, even when no warning was
            ' collected; No is the default.
            If (System.Windows.Forms.MessageBox.Show(strMsgForBtn2 & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                      MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
            Else
                Exit Sub
            End If

            '----- 更新を行う前に、各テーブルのタイムスタンプをチェックする -----
            '----- バックグラウンドで「データ更新」処理を行う -----
            With m_BgKousin
                ' Only TaskType differs from the other entry points; m_DoujiDeleteSirDataNo, built
                ' above, stays in the field for the background run.
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick.Initialize()

            bgwKousin.RunWorkerAsync()

            blnBgKousinEx = True

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally

            ' Any exit before RunWorkerAsync, including a failed purchase-slip lookup, ends here
            ' with an error result of type DataDelete.
            If blnBgKousinEx = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = irow
                    .FocusCol = iCol
                    .FocusCtl = ctlFocus
                End With
                SubAfterKousinBtn()
            End If

        End Try

    End Sub

    ' -------------------------------------------------------------------------------
    '   一括修正削除時データ削除処理
    ' -------------------------------------------------------------------------------
    Private Sub SubDataDelete_IkkatuZei()

        Dim strErrMsg As String               '  エラーメッセージ
        Dim strCfmMsg As String               '  確認メッセージ
        Dim ctlFocus As Control               '  フォーカス
        Dim irow As Integer      '  行
        Dim iCol As Integer      '  列
        Dim blnBgKousinEx As Boolean

        strErrMsg = ""
        strCfmMsg = ""
        ctlFocus = Nothing
        irow = -1
        iCol = -1
        blnBgKousinEx = False

        Try

            m_bLetSokudenNhn = False

            Me.Enabled = False

            '----- 旧構造体データをセットする -----
            m_UriOld.KousinSiji = CLS_D11_Uri.enmKouSiji.Del

            ' Like SubDataDelete, this marks m_UriOld for deletion and logs before checking. It
            ' skips the linked purchase-slip scan and the return and delivery-note warnings, and
            ' goes straight to the closing and transfer checks.
            FK01_WriteOpeLog("削除", _
                                    "売上No: " & txtDenNo.Text & _
                                    ", 得意先コード: " & txtTokskCd.Text & _
                                    ", 伝票日付: " & txtDenYmd.Text.Trim)

            ' 請求締切チェック (請求確定済み)
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                Dim tmpSeqsk_Seiq_Kakutei_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim tmpSime_Ymd As String = txtSimeYmd.Text
                Dim tmpSime_Ymd_Show As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' A refusal exits before the prompt, and strErrMsg reaches SubAfterKousinBtn
                ' through Finally.
                If tmpSeqsk_Seiq_Kakutei_YMD >= tmpSime_Ymd Then
                    strErrMsg &= tmpSime_Ymd_Show & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If

            ' 請求締切チェック (請求締切済み)
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                Dim tmpSeqsk_Seiq_Sim_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim tmpSime_Ymd As String = Com06_99toDD(m_UriOld.SIME_YMD)
                Dim tmpSime_Ymd_Show As String = Com06.ToYMDFormat(tmpSime_Ymd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                Select Case tmpSeqsk_Seiq_Sim_YMD
                    Case Is >= tmpSime_Ymd
                        If tmpSeqsk_Seiq_Sim_YMD = tmpSime_Ymd Then
                            ' 〆日と同日に締め(以降日付であれば締められる)
                            If m_Seqsk.SEIQ_FL = 1 Then
                                ' 売上データ作成済み
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    ' 請求書未発行
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    ' 請求書発行済み
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済み、請求書発行済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            Else
                                ' 売上データ未作成
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    ' 請求書未発行
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    ' 請求書発行済み
                                    strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済み、請求書未発行です。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        Else
                            ' 当日に締めていない(以降日付であれば締められる)
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                ' 請求書未発行
                                strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                ' 請求書発行済み
                                strCfmMsg &= tmpSime_Ymd_Show & "の請求締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & tmpSime_Ymd_Show & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If

                End Select
            End If

            ' 転記済みレコードの場合
            If m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                strCfmMsg &= "転記済みのデータを削除しようとしています。" & vbCrLf

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strCfmMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    strCfmMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If

                strCfmMsg &= vbCrLf
            End If

            ' Always prompts, with any collected warnings placed before the question.
            If (System.Windows.Forms.MessageBox.Show(strCfmMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                      MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
            Else
                Exit Sub
            End If

            '----- 更新を行う前に、各テーブルのタイムスタンプをチェックする -----
            '----- バックグラウンドで「データ更新」処理を行う -----
            With m_BgKousin
                .Initialize()
                ' The same task type is written by Finally on failure, so SubAfterKousinBtn can
                ' tell which entry point ended.
                .TaskType = bgKousinType.DataDelete_IkkatuZei
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick.Initialize()

            bgwKousin.RunWorkerAsync()

            blnBgKousinEx = True

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally

            If blnBgKousinEx = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = irow
                    .FocusCol = iCol
                    .FocusCtl = ctlFocus
                End With
                SubAfterKousinBtn()
            End If

        End Try

    End Sub

    ''' <summary>日付欄の値を DB の形（yyyyMMdd、空欄は ""）で返す（表示の曜日や区切りは含めない）</summary>
    Private Shared Function YmdOf(ByVal PI_Ctl As GrapeCity.Win.Editors.GcDate) As String
        ' Formats the DateTime value rather than the editor's text, so a filled field always gives
        ' eight digits.
        If PI_Ctl.Value.HasValue Then Return PI_Ctl.Value.Value.ToString("yyyyMMdd")
        Return ""
    End Function

    ' -------------------------------------------------------------------------------
    '   コントロールの値をデータ更新用のセットをする  (PO_ErrMsg <> String.Empty のときエラー)
    ' -------------------------------------------------------------------------------
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and becomes 0 only on the last line of the Try, so any Exit Function or
        ' exception leaves the failure code.
        ReadHdControlsToStruct = -255

        Try

            PO_ErrMsg = ""

            With m_UriNew
                .KAISYA_CD = gstrKaiCd

                Dim nErr As Integer
                ' Runs before every field except KAISYA_CD, and a nonzero code stops the read.
                ' Only -100 gets a message, about a date older than the oldest registered fiscal
                ' period; other codes leave PO_ErrMsg empty while the result stays -255.
                nErr = FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                If nErr <> 0 Then
                    If nErr = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                    "売上日に入力することはできません。"
                    End If
                    Exit Function
                End If

                ' The return code is ignored here. This call gets the yyyyMMdd form from YmdOf,
                ' whereas the call above took the raw field text.
                Call FK01_CalcMonSimYmd(YmdOf(txtDenYmd), .MON_SIMYMD)

                .DEN_YMD = YmdOf(txtDenYmd)

                .SIYO_NITTEI = txtSiyoNittei.Text

                ' 催し情報
                .START_YMD = YmdOf(txtStartYmd)
                .HAIT_YMD = YmdOf(txtHaitYmd)

                ' DisplayText is used only when a time is present, so a cleared time editor stores
                ' "".
                If txtHaitTime.Value.HasValue = True Then
                    .HAIT_TIME = txtHaitTime.DisplayText
                Else
                    .HAIT_TIME = ""
                End If

                ' Stores the Tag of the selected item; with no selection, SelectedItem is Nothing,
                ' and the resulting exception is reported by the Catch with the failure code.
                .HAIT_KBN = cboHaitKbn.SelectedItem.Tag
                .HAIT_JOKEN = txtHaitJoken.Text
                .END_YMD = YmdOf(txtEndYmd)
                If txtHenkTime.Value.HasValue = True Then
                    .HENK_TIME = txtHenkTime.DisplayText
                Else
                    .HENK_TIME = ""
                End If

                .HENK_KBN = cboHenkKbn.SelectedItem.Tag
                .HENK_JOKEN = txtHenkJoken.Text

                ' 期間情報
                .KIKAN = txtKikan.Text
                .KIKAN_END_YMD = YmdOf(txtKikanEndYmd)

                ' 地区
                .TIKU_CD = txtTikuCd.Text

                ' 請求先
                .SEQSK_CD = m_Seqsk.CD.Trim

                ' 得意先
                .TOKSK_CD = txtTokskCd.Text
                .TOKSK_NM1 = txtTokskNm1.Text
                .TOKSK_NM2 = txtTokskNm2.Text
                .GOTANTOU = cboGotantou.Text
                .SIME_TYPE = m_Target.SIME_TYPE       ' 締切区分
                .GENKAKE_FL = m_Target.GENKAKE_FL     ' 現掛取引区分
                .TAX_PROC_FL = m_Target.TAX_PROC_FL   ' 消費税処理区分

                ' 受注ロットデータNo.
                .JDATA_NO = m_Target.JDATA_NO

                .JYU_NO = txtJyuNo.Text
                .TOKSK_TNO = txtTokskTno.Text
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = lblBukaCd.Text.Trim
                .JIGYOU_CD = lblJigyouCd.Text.Trim
                .KENMEI = txtKenmei.Text
                ' Follows the label text: only "済" gives Sumi and anything else gives Mi, and the
                ' next check can override it.
                .SYUKKA_KENPIN_FL = If(lblSyukkaKenpinFl.Text = "済", _
                                            FKDef.genmSyukkaKenpinFl.Sumi, _
                                            FKDef.genmSyukkaKenpinFl.Mi)

                ' ハンディオプション無しの場合は"済"で固定(ⅷ.-2)
                If gunyHANDY_OPTION = 0 Then
                    .SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.Sumi
                End If

                .NOUNYU_CD = txtNounyuCd.Text
                .NOUNYU_NM1 = txtNounyuNm1.Text
                .NOUNYU_NM2 = txtNounyuNm2.Text
                .POST_NO = txtPostNo.Text
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text
                .TELNO = txtTelNo.Text
                ' The value is stored through Com06_DDto99 as yyyyMMdd (yyyyMM99 for a month end). The
                ' closing checks convert it back with Com06_99toDD before comparing.
                .SIME_YMD = Com06_DDto99(YmdOf(txtSimeYmd))

                ' Only tag 2 sets KAISYU_YMD; for other closing types, this method leaves the
                ' value m_UriNew already had.
                Select Case CInt(cboSimeType.SelectedItem.Tag)
                    Case 2              '現掛取引(締切後売上作成)
                        .KAISYU_YMD = Com06_DDto99(YmdOf(txtKaisyuYmd))
                End Select

                If chkKeijoFl.Checked = True Then
                    .KEIJO_FL = FKDef.genmKeijoFl.Sumi
                Else
                    .KEIJO_FL = FKDef.genmKeijoFl.Mi
                End If

                ' 摘要
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text

                '   備考(欄外)
                .MEMO = m_Target.MEMO
                .TORIHIKI_HOU = txtTorihikiHou.Text
                .SIHARAI_CD = cboSiharai.SelectedItem.Tag
                .MOKUTEKI_CD = cboMokuteki.SelectedItem.Tag

                .DEN_FL = 0             ' 納品書発行フラグは常に0
                .INPMAN = gstrInpMan

                ' 地区・請求
                .M27_TAN_CD = m_Tiku.TAN_CD.Trim    ' 地区.担当者コード
                .M32_TAN_CD = m_Toksk.EIG_TNT_CD.Trim    ' 営業用の担当者コード

                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL      ' 金額端数処理区分
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL      ' 消費税額端数処理区分
                .TIKU_NM = lblTikuNm.Text        ' 地区名
                .TOKSK_RM = m_Toksk.RM    ' 得意先名略称
                .M32_POST_NO = m_Toksk.POST_NO.Trim    ' 郵便番号
                .M32_ADR1 = m_Toksk.ADR1.Trim     ' 送り先住所１
                .M32_ADR2 = m_Toksk.ADR2.Trim     ' 送り先住所２
                .M32_TELNO = m_Toksk.TELNO.Trim    ' 電話番号
                .TAN_RM = lblTanRm.Text       ' 担当者名略称
                .JIGYOU_RM = lblJigyouRm.Text    ' 事業所名略称

                ' Only Add_2 and Edit_2 are handled; in any other mode, DATA_NO, DEN_NO, TENSO_FL,
                ' SEIQ_FL and KousinSiji keep their earlier values.
                Select Case m_Mode
                    Case MyMode.Add_2
                        ' （部分 追加）
                        .DATA_NO = 0
                        ' CInt throws on non-numeric text, which the Catch reports with the -255
                        ' result.
                        .DEN_NO = CInt(txtDenNo.Text)     ' 売上番号
                        .BATCH_JYU_RELAY_FL = 0
                        .TENSO_FL = FKDef.genmTensoFl.Mi    ' 転送フラグは常に未転記で作成する
                        .SEIQ_FL = 0       ' 請求フラグは常に未請求で作成する
                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Add

                    Case MyMode.Edit_2
                        ' （部分 修正）
                        .DATA_NO = m_UriOld.DATA_NO       ' データ番号
                        .DEN_NO = m_UriOld.DEN_NO    ' 売上番号

                        ' 修正を行った売上データが"転記済み"で、赤黒転記ありの場合、転送フラグは"修正"とする。
                        ' それ以外の場合は、元の転送フラグのままとする。

                        If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari _
                            AndAlso m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                            ' For example, an old slip with TENSO_FL Sumi and red/black transfer
                            ' Ari becomes Henko; with the setting off it keeps Sumi, and an
                            ' untransferred slip keeps Mi.
                            .TENSO_FL = FKDef.genmTensoFl.Henko    ' 転送フラグ
                        Else
                            .TENSO_FL = m_UriOld.TENSO_FL     ' 転送フラグは元のレコードのものをそのまま継承する
                        End If

                        .SEIQ_FL = 0     ' 請求フラグは常に未請求で作成する
                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                End Select
            End With                          '  <<<---

            ReadHdControlsToStruct = 0

        Catch ex As Exception
            ' Unlike the Sub callers, this puts the exception text in PO_ErrMsg for the caller to
            ' show.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function

End Class
