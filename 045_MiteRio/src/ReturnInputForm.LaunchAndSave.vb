' Starts the external sales-entry program for the slip behind the selected grid row and uses the
' bgwKick worker to poll until it shows up. It also copies grid edits back into g_UriBd, validates
' them and writes them to the database on the bgwKousin worker. Both flows disable the form first;
' the form is enabled again either in their own Finally block when the worker was never started,
' or in the matching completion handler. The worker and UI threads share only m_sBgKickErrMsg for
' the launch and m_BgKousin for the update. A final routine builds the title menu and wires one
' click handler to its items.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001

#Region "売上入力 Kick"

    ''' <summary>
    ''' Result is reported only through message boxes. b_FkKikanNo, b_StartPG and b_Kicked record
    ''' how far the launch got, so the Finally block can undo exactly that much. Once the worker
    ''' starts, cleanup belongs to bgwKick_RunWorkerCompleted instead.
    ''' </summary>
    Private Sub KickUriInp()

        Dim strErrMsg As String = ""
        Dim iRtn As Integer
        Dim strDataNo As String = ""
        Dim strExePath As String = ""
        Dim strExeArg As String = ""
        Dim strHANDYDIR As String = ""
        Dim strHANDYDB As String = ""
        Dim b_FkKikanNo As Boolean = False
        Dim b_StartPG As Boolean = False
        Dim b_Kicked As Boolean = False

        Try

            m_sBgKickErrMsg = ""
            ' The form stays disabled across the whole launch, including the background poll, so a
            ' second launch cannot start meanwhile.
            Me.Enabled = False

            ' With an empty list or a current row outside 0..Count-1, the method leaves quietly:
            ' strErrMsg is still empty, so Finally only re-enables the form.
            If g_UriBd.Count = 0 Then Exit Try
            If m_curRow < 0 OrElse g_UriBd.Count - 1 < m_curRow Then Exit Try

            ' The row index leads to the detail element, its HdIdx to the header, and that
            ' header's DATA_NO becomes the last argument passed to the launched program.
            strDataNo = CStr(g_UriHd(g_UriBd(m_curRow).HdIdx).DATA_NO)

            Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, strExePath)

            '-- DataNo,プログラムID,実行権限（未使用）,即時修正版として起動
            strExeArg = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & 0 & " " & "即時修正" & " " & strDataNo

            '-- 売上入力PG等が表示されていないこと
            If CheckHyojiPG(C_URIINP_PGID, "売上入力", "伝票表示", strErrMsg) <> 0 Then Exit Try

            '-- トップ画面に移動
            If FK01_FncToTopGamen(Me.Handle, strErrMsg) < 0 Then Exit Try

            '-- 売上入力PG起動可能かチェックして占有する
            iRtn = FK01_FncEntry_PGID(C_URIINP_PGID, strHANDYDIR, strHANDYDB, strErrMsg, False)
            ' A positive result means the program ID is already held elsewhere, and strHANDYDB
            ' then names the holder. That message goes into m_sBgKickErrMsg, not strErrMsg. A
            ' negative result leaves its text in strErrMsg for the Finally block.
            If iRtn <> 0 Then
                If iRtn > 0 Then
                    '-- 他の端末で既に使用中
                    m_sBgKickErrMsg = "他の端末で 『" & strHANDYDB & "』 が起動されているため、" & vbCrLf &
                        "この端末で 『売上入力』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' From here on, the program ID is registered for this terminal and must be cleared if
            ' the process does not start.
            b_FkKikanNo = True

            '-- 売上入力PGを起動
            If Process.Start(strExePath, strExeArg) Is Nothing Then
                strErrMsg = "『" & "売上入力" & "』の起動に失敗しました。"
                Exit Try
            End If
            b_StartPG = True
            ' Launch is complete once the worker is queued. Setting b_Kicked hands re-enabling the
            ' form to the worker's completion handler.
            bgwKick.RunWorkerAsync()
            b_Kicked = True

        Catch ex As Exception
            Dim stBuf As New StackTrace
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        Finally
            ' This block runs only when the worker was never started: it brings this window back
            ' to the top, re-enables the form and shows any error.
            If Not b_Kicked Then
                Call FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' The registration is released only when it succeeded and the process then failed
                ' to start. A failure to release shows its own message after the first.
                If b_FkKikanNo AndAlso Not b_StartPG Then
                    '-- KickできなかったらPG起動フラグをクリア
                    iRtn = FK01_FncClear_PGID(C_URIINP_PGID, strErrMsg)
                    If iRtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Polls ReadPgHandle every 100 ms. A result of 0 ends the wait at once. A result of 15 is
    ''' counted and retried. Any other result returns immediately, leaving e.Result at -255 and the
    ''' reason in m_sBgKickErrMsg.
    ''' </summary>
    Private Sub bgwKick_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Try
            ' -255 is the failure value that survives any early Exit Sub or exception; only a
            ' normal loop exit overwrites it with 0.
            e.Result = -255

            m_sBgKickErrMsg = ""

            Dim cntLoop As Integer = 0
            Do
                '売上入力PG(D11)の最初のWindowHandleが取得できたらOK
                Sleep(100)
                Select Case ReadPgHandle(C_URIINP_PGID, m_sBgKickErrMsg)
                    Case 0
                        Exit Do
                    Case 15             '-- データはありません (開放異常)
                        cntLoop += 1
                        ' cntLoop is never reset, so the wait gives up after the 501st result of
                        ' 15 (roughly 50 seconds of sleeps). The loop then exits the same way as
                        ' success and sets Result to 0.
                        If cntLoop > 500 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop
            e.Result = 0

        Catch ex As Exception
            Dim stBuf As New StackTrace
            m_sBgKickErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the poll. Any non-zero Result is shown, preferring the worker's
    ''' own message and falling back to a generic one.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            If CType(e.Result, Integer) <> 0 Then
                If m_sBgKickErrMsg <> "" Then
                    strErrMsg = m_sBgKickErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim stBuf As New StackTrace
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name

        Finally
            ' This is the re-enable point for every launch that got as far as starting the worker.
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Returns 0 once FK01_FncCheckHyojiPG reports the target program not shown. Code 15 brings
    ''' that window forward and asks the user to close it. OK re-checks, and Cancel or any other
    ''' code returns -255.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Const PROCNAME As String = "CheckHyojiPG"

        Dim iRtn As Integer
        Dim uWork As IntPtr
        Dim strMsg As String

        ' Every Exit Function below returns this -255. On Cancel, PO_ErrMsg keeps whatever the
        ' check call last put there, so the caller may stop without showing a message.
        CheckHyojiPG = -255

        Try

            PO_ErrMsg = ""

            '-- 売上入力PGが表示されていないこと
            Do
                ' uWork receives the handle of the open window, which the 15 branch passes to
                ' FK01_FncToTopGamen so the user can see what to close.
                iRtn = FK01_FncCheckHyojiPG(PI_TargetPgId, uWork, PO_ErrMsg)
                Select Case iRtn
                    Case 0                      '-- 非表示
                        Exit Do
                    Case 15                     '-- 複数オープン
                        '-- トップ画面に移動
                        If FK01_FncToTopGamen(uWork, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If

                        strMsg = PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                            PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"
                        ' OK does not leave the loop, so the check repeats until the window is
                        ' gone or the user cancels.
                        If MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Function
                        End If
                    Case Else                   '-- エラー発生
                        Exit Function
                End Select
            Loop

            ' Reached only through Exit Do, which means the target program was reported not shown.
            CheckHyojiPG = 0

        Catch ex As Exception
            Dim stBuf As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '************************************************************************************************
    '* プログラムID毎のWindow Handle
    '************************************************************************************************
    Private Function ReadPgHandle( _
            ByVal PI_PgId As String _
          , ByRef PO_ErrMsg As String _
        ) As Integer

        Const FUNCTION_NAME As String = "ReadPgHandle"

        Dim strSQL As String
        Dim udtComErr As Com01Def.Com01Err
        Dim dsHandle As DataSet = Nothing

        ' Codes returned: -255 for a blank ID, a read failure or an exception (message in
        ' PO_ErrMsg), 15 when ExecuteAdapter reports Com01Err.Inv, and 0 when the query runs
        ' without error.
        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""

            ' The trimmed ID is the one used in the query, so surrounding spaces never reach the
            ' WHERE clause.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '-- ActivePmTbl開放状態チェック
            strSQL = ""
            strSQL = strSQL & "SELECT HWND "
            strSQL = strSQL & "FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HWND <> 0 AND "
            ' Each value is quoted with its single quotes doubled, so an ID such as A'B is sent as
            ' 'A''B'.
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dsHandle = New DataSet

            ' Success here depends only on the return code of ExecuteAdapter; the rows placed in
            ' dsHandle are not inspected before returning 0.
            udtComErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dsHandle, "")
            If udtComErr <> 0 Then
                ' Only Inv maps to 15, which bgwKick_DoWork treats as retry. Other errors give
                ' -255 and stop the poll.
                If udtComErr = Com01Def.Com01Err.Inv Then
                    '-- 開放異常
                    ReadPgHandle = 15
                Else
                    '-- 起動PG検索で失敗
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ReadPgHandle = 0

            Exit Try

        Catch ex As Exception
            Dim stBuf As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' The DataSet is disposed on every path, including early exits and exceptions.
                ' Errors while disposing are ignored so they cannot replace the return code.
                If Not dsHandle Is Nothing Then
                    dsHandle.Dispose()
                    dsHandle = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region


#Region "更新処理"

    ''' <summary>
    ''' Runs four steps in order: commit the open cell editor, copy grid values into g_UriBd, log
    ''' the search conditions, and validate. Only then does it start bgwKousin. Each failure routes
    ''' into the same after-update handling that the worker's completion uses.
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim iFocusRow As Integer = -1, iFocusCol As Integer = -1

        Dim bUpdate As Boolean = False

        Try

            '-- スプレッドを更新
            Call CellUpdateFromEditor(btnF5)

            '-- 押せないボタンでも押せるので、念のため
            Me.Enabled = False

            '-- Gridの変更点をリストに反映
            If ReadSpdToList(strErrMsg) <> 0 Then Exit Try

            ' The log records the search conditions currently in the header text boxes, and is
            ' written before validation, so rejected attempts are logged too.
            FK01_WriteOpeLog("更新", _
                "終了日: " & Me.txtMeiEndYmd_Fr.Text.Trim & " ～ " & Me.txtMeiEndYmd_To.Text.Trim & _
                ", 得意先コード: " & Me.txtTokskCd.Text.Trim _
            )

            ' On failure, ctlFocus, iFocusRow and iFocusCol hold the cell to reopen; the Finally
            ' block copies them into m_BgKousin.
            If ErrCheck_2(ctlFocus, iFocusRow, iFocusCol, strErrMsg) <> 0 Then Exit Try

            With m_BgKousin
                .Initialize()
                ' The server time is taken once on the UI thread and handed to the worker, so all
                ' rows of one update share the same maintenance timestamp.
                .MaintenanceYmd = gcnnMain.GetSvrTime(False)

                '-- Dbに書き込み
                bgwKousin.RunWorkerAsync()

                ' Set only after the worker is queued; from then on, bgwKousin_RunWorkerCompleted
                ' finishes the flow.
                bUpdate = True
            End With
        Catch ex As Exception
            Dim stBuf As New StackTrace
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        Finally
            ' m_BgKousin is rebuilt as an Err result carrying the message and focus target.
            ' SubAfterKousinBtn is then called directly, so re-enabling and messages behave
            ' exactly as after a background failure.
            If Not bUpdate Then
                '-- エラーをセットして、更新後処理セットする
                With m_BgKousin
                    .Initialize()
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = iFocusRow
                    .FocusCol = iFocusCol
                    .FocusCtl = ctlFocus
                    Call SubAfterKousinBtn()
                End With
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Returns 0 after copying the four editable values of every grid row into g_UriBd, or -255
    ''' with an exception message in PO_ErrMsg.
    ''' </summary>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        Const PROCNAME As String = "ReadSpdToList"

        Dim iRow As Integer
        Dim iBd As Integer
        Dim udtBd As DetailRow

        ReadSpdToList = -255

        Try

            PO_ErrMsg = ""

            With m_SpdInfo
                For iRow = 0 To g_UriBd.Count - 1
                    ' Grid row iRow does not map to the same list index. Field BdLstIdx holds the
                    ' g_UriBd index for that row, read with its Dan row offset added, while fields
                    ' 7–10 are read at iRow itself. The loop assumes the grid has one row per
                    ' element of g_UriBd.
                    iBd = SpdComm.GetCellValue_Integer(spd1_Main, iRow + .Fld(FieldId.BdLstIdx).Dan, .Fld(FieldId.BdLstIdx).Retu)
                    ' The element is taken out, changed and stored back, so the list holds the
                    ' edits whether DetailRow is a value or a reference type.
                    udtBd = g_UriBd(iBd)

                    udtBd.HENK_ZAN_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, iRow, .Fld(FieldId.HENK_ZAN_SUR).Retu)
                    udtBd.KON_HENK_YMD = SpdComm.GetCellValue_Date(spd1_Main, iRow, .Fld(FieldId.KON_HENK_YMD).Retu)
                    udtBd.KON_HENK_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, iRow, .Fld(FieldId.KON_HENK_SUR).Retu)
                    udtBd.KON_TUISEKI_CD = SpdComm.GetCellValue_String(spd1_Main, iRow, .Fld(FieldId.KON_TUISEKI_CD).Retu)

                    g_UriBd(iBd) = udtBd
                Next
            End With

            ReadSpdToList = 0

        Catch ex As Exception
            Dim stBuf As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when every row passes. Otherwise it returns -255 at the first failing check, with
    ''' PO_ErrRow as the grid row and PO_ErrCol as the column to reopen, and PO_ErrMsg as the text.
    ''' PO_FocusCtl is always left Nothing here.
    ''' </summary>
    Private Function ErrCheck_2( _
            ByRef PO_FocusCtl As Control _
          , ByRef PO_ErrRow As Integer _
          , ByRef PO_ErrCol As Integer _
          , ByRef PO_ErrMsg As String _
        ) As Integer

        Const PROCNAME As String = "ErrCheck_2"

        Dim iRow As Integer
        Dim iBd As Integer

        Dim iRtn As Integer

        Dim i_UriDataNo As Integer
        Dim i_UriSetMeiSeq As Integer
        Dim iKouseiHinBd As Integer
        Dim iCnt As Integer
        Dim i_KouseiUriDataNo As Integer
        Dim i_KouseiUriSetMeiSeq As Integer

        ErrCheck_2 = -255

        Try

            ' Outputs start as "no error" (Nothing, -1, -1, empty), which SubAfterKousinBtn reads
            ' as "no cell to reopen".
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            '-- 単価・小数点桁数
            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            '-- 変更データをチェック
            With m_SpdInfo
                ' Rows with a return quantity of 0 skip the date, quantity and tracking checks,
                ' but their delete-checked history entries are still checked below.
                For iRow = 0 To g_UriBd.Count - 1

                    '-- Gridの行番から、Bdのインデックスを表してるフィールドを読み込み
                    iBd = SpdComm.GetCellValue_Integer(spd1_Main, iRow + .Fld(FieldId.BdLstIdx).Dan, .Fld(FieldId.BdLstIdx).Retu)

                    '-- 今回返却数があるか
                    If g_UriBd(iBd).KON_HENK_SUR <> 0 Then

                        '-- ③今回返却日が未入力の場合はエラー
                        If g_UriBd(iBd).KON_HENK_YMD.Trim = "" Then
                            PO_ErrRow = iRow
                            PO_ErrCol = .Fld(FieldId.KON_HENK_YMD).Retu
                            PO_ErrMsg = "今回返却日を入力して下さい。"
                            Exit Try
                        End If

                        '-- ③今回返却日が明細開始日の前日以前の場合はエラー
                        If g_UriBd(iBd).KON_HENK_YMD < g_UriBd(iBd).MEI_START_YMD Then
                            ' Dates are compared as strings here and below, which orders them
                            ' correctly only when both sides use the same fixed-width digit
                            ' layout.
                            PO_ErrRow = iRow
                            PO_ErrCol = .Fld(FieldId.KON_HENK_YMD).Retu
                            PO_ErrMsg = "今回返却日には開始日(" & Com06.ToYMDFormat(g_UriBd(iBd).MEI_START_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付を入力して下さい。"
                            Exit Try
                        End If
                        ''-- ④残数より、今回返却数が大きい場合はエラー
                        If g_UriBd(iBd).KON_HENK_SUR > g_UriBd(iBd).HENK_ZAN_SUR Then
                            ' Returning exactly the remaining quantity is allowed; only a larger
                            ' number fails, for example 5 against a remainder of 4.
                            PO_ErrRow = iRow
                            PO_ErrCol = .Fld(FieldId.KON_HENK_SUR).Retu
                            PO_ErrMsg = "返却残数を超える返却（過返却）はできません。"
                            Exit Try
                        End If

                        ''-- ⑦会社情報（共通情報（単体））.入力可能年月日【自】が入力されている場合に「今回返却日」が小さい場合はエラー
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            ' A blank company limit disables that bound; the upper bound at the
                            ' next check works the same way.
                            If gunyINP_MIN_YMD > g_UriBd(iBd).KON_HENK_YMD.Trim Then
                                PO_ErrRow = iRow
                                PO_ErrCol = .Fld(FieldId.KON_HENK_YMD).Retu
                                PO_ErrMsg = "返却日が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、登録できません"
                                Exit Try
                            End If
                        End If

                        ''-- ⑧会社情報（共通情報（単体））.入力可能年月日【至】が入力されている場合に「今回返却日」が大きい場合はエラー
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            If g_UriBd(iBd).KON_HENK_YMD.Trim > gunyINP_MAX_YMD Then
                                PO_ErrRow = iRow
                                PO_ErrCol = .Fld(FieldId.KON_HENK_YMD).Retu
                                PO_ErrMsg = "返却日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、登録できません"
                                Exit Try
                            End If
                        End If

                        '-- ②-1追跡情報有りのチェック
                        If gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then

                            ' Tracking checks run only when the handy option is Ari. A negative
                            ' result keeps the message that CheckUriBd_TuisekiCd wrote.
                            iRtn = CheckUriBd_TuisekiCd(g_UriBd(iBd), PO_ErrMsg)
                            If iRtn < 0 Then
                                PO_ErrRow = iRow
                                PO_ErrCol = .Fld(FieldId.KON_TUISEKI_CD).Retu
                                Exit Try
                            End If

                            ''-- 親の場合は構成品もチェック
                            If g_UriBd(iBd).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then

                                'これ以降は親1件に対して構成品　hdno+メインSeq+子部品No
                                i_UriDataNo = g_UriHd(g_UriBd(iBd).HdIdx).DATA_NO
                                i_UriSetMeiSeq = g_UriBd(iBd).SET_MEI_SEQ

                                '-- 子部品の数だけループ
                                For iKouseiHinBd = 0 To g_KouseiHin.Count - 1
                                    '-- 追跡情報有りの構成品を発見した場合
                                    If g_KouseiHin(iKouseiHinBd).Hin_TUISEKI_FL = FKDef.genmTuisekiFl.Need Then
                                        '-- 構成品の売上№とｾｯﾄ明細№取得
                                        i_KouseiUriDataNo = g_UriHd(g_KouseiHin(iKouseiHinBd).HdIdx).DATA_NO
                                        ' A component belongs to this parent when both its header
                                        ' DATA_NO and its SET_MEI_SEQ match the parent's. Only
                                        ' components whose item tracking flag is Need are checked.
                                        i_KouseiUriSetMeiSeq = g_KouseiHin(iKouseiHinBd).SET_MEI_SEQ

                                        '-- 売上№とｾｯﾄ明細№が一致する場合
                                        If i_KouseiUriDataNo = i_UriDataNo AndAlso _
                                           i_KouseiUriSetMeiSeq = i_UriSetMeiSeq Then
                                            '-- 追跡
                                            iRtn = CheckUriBd_TuisekiCd(g_KouseiHin(iKouseiHinBd), PO_ErrMsg)
                                            If iRtn < 0 Then
                                                PO_ErrRow = iRow
                                                PO_ErrCol = .Fld(FieldId.KON_TUISEKI_CD).Retu
                                                ' For a component, the callee's message is replaced
                                                ' by a fixed text, and the error still points at the
                                                ' parent row's tracking column.
                                                PO_ErrMsg = "セット品(構成品)の返却追跡番号が入力されていないか、貸出中ではありません。確認してください。"
                                                Exit Try

                                            End If

                                        End If
                                    End If
                                Next iKouseiHinBd

                            End If

                        End If
                    End If


                    ''-- 変更がある明細のみ　**************************************
                    For iCnt = 0 To g_UriBd(iBd).HenkLst.Count - 1
                        ''-- 削除にチェックが入っている

                        Dim strHenkYmd As String
                        ' Only history entries marked for deletion are checked. Their stored
                        ' return date must fall inside the same company input range as new
                        ' returns.
                        If g_UriBd(iBd).HenkLst(iCnt).DelChk Then

                            strHenkYmd = g_UriBd(iBd).HenkLst(iCnt).HENK_YMD

                            ''-- ①削除にチェックが入っていて、返却日が会社情報（共通情報（単体））.入力可能年月日【自】より前の場合はエラー
                            If Trim(gunyINP_MIN_YMD) <> "" Then
                                If gunyINP_MIN_YMD > strHenkYmd.Trim Then
                                    PO_ErrRow = iRow
                                    PO_ErrCol = .Fld(FieldId.KON_HENK_YMD).Retu
                                    PO_ErrMsg = "返却削除するデータの返却日が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、削除できません"
                                    Exit Try
                                End If
                            End If

                            ''-- ②削除にチェックが入っていて、返却日が会社情報（共通情報（単体））.入力可能年月日【至】より後の場合はエラー
                            If Trim(gunyINP_MAX_YMD) <> "" Then
                                If strHenkYmd.Trim > gunyINP_MAX_YMD Then
                                    PO_ErrRow = iRow
                                    PO_ErrCol = .Fld(FieldId.KON_HENK_YMD).Retu
                                    PO_ErrMsg = "返却削除するデータの返却日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、削除できません"
                                    Exit Try
                                End If
                            End If

                        End If

                    Next

                Next
            End With

            ' Reached only when no row triggered an Exit Try.
            ErrCheck_2 = 0

        Catch ex As Exception
            Dim stBuf As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Runs on the worker thread and only maps UpdateDbFromList's code to m_BgKousin.Result; the
    ''' error text is written straight into m_BgKousin.ErrMsg.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim iRtn As Integer

        '-- DBに書き込み
        iRtn = UpdateDbFromList(m_BgKousin.MaintenanceYmd, m_BgKousin.ErrMsg)

        ' -210 maps to UriDeleted, -200 to UriUpdated and 0 to Ok; any other code falls through to
        ' Err.
        Select Case iRtn

            Case -210
                m_BgKousin.Result = bgKousinResult.UriDeleted
                Exit Sub

            Case -200
                m_BgKousin.Result = bgKousinResult.UriUpdated
                Exit Sub

            Case 0
                m_BgKousin.Result = bgKousinResult.Ok
                Exit Sub

        End Select

        m_BgKousin.Result = bgKousinResult.Err

    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' Raises AfterBgwKousin on the UI thread; its handler below calls SubAfterKousinBtn, the same
    ''' routine that SubDataUpdate calls on early failure.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        RaiseEvent_AfterBgwKousin()

    End Sub

    Private Sub ReturnInputForm_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        SubAfterKousinBtn()

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Private Sub SubAfterKousinBtn()

        Const PROCNAME As String = "AfterBgwKousin"

        Dim strErrMsg As String = ""

        Try

            '-- アクティブは更新時のため、改めて検索
            Select Case m_BgKousin.Result
                ' On Ok, the screen returns to search-condition mode and focus goes to the first
                ' end-date box. Deleted or changed sales data only add an instruction to cancel
                ' and search again.
                Case bgKousinResult.Ok
                    SubChangeMode(MyMode.Joken)
                    m_BgKousin.FocusCtl = txtMeiEndYmd_Fr
                Case bgKousinResult.UriDeleted, bgKousinResult.UriUpdated
                    strErrMsg = "取消ボタンを押して検索条件指定へ戻り、再度検索して下さい。"
            End Select

        Catch ex As Exception
            Dim stBuf As New StackTrace
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name

        Finally
            ' Runs for every result, including Err and exceptions, so the form is always shown,
            ' enabled and brought to the top.
            Call FK01_FncToTopGamen(Me.Handle, "")

            Me.Show()
            Me.Enabled = True

            '-- フォーカスのある行を再表示
            Try
                ' A validation row means the grid editor is closed and reopened on that cell.
                ' Otherwise focus goes to the stored control when it is enabled. Focus errors are
                ' ignored so the messages below still appear.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    ResultSpread.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True)
                Else
                    If Not m_BgKousin.FocusCtl Is Nothing AndAlso m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' The update or validation message is shown first, then any message produced in this
            ' routine.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If strErrMsg <> "" Then
                '-- エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adds an "Other" menu with font-size and column-width items after the common title menu. It
    ''' then wires TitleMenuItem_Click to each top-level menu item and to their direct drop-down
    ''' items.
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Const FUNCTION_NAME As String = "SetMyTitleMenu"

        Dim strErrName As String = ""

        Try
            Call FK01_SetTitleMenu(titleMenu)
            Dim mItemOther As New ToolStripMenuItem()
            mItemOther.Text = "その他(&O)"
            titleMenu.Items.Add(mItemOther)

            Dim mItemFontSizeBig As New ToolStripMenuItem()
            mItemFontSizeBig.Text = "フォントサイズ大(&B)"
            mItemOther.DropDownItems.Add(mItemFontSizeBig)

            Dim mItemFontSizeSmall As New ToolStripMenuItem()
            mItemFontSizeSmall.Text = "フォントサイズ小(&S)"
            mItemOther.DropDownItems.Add(mItemFontSizeSmall)

            Dim mItemCrearSpd1Width As New ToolStripMenuItem()
            mItemCrearSpd1Width.Text = "明細列幅クリア(&W)"
            mItemOther.DropDownItems.Add(mItemCrearSpd1Width)

            ' Handlers go one level deep, so TitleMenuItem_Click receives clicks from every
            ' top-level item and each of its immediate sub-items, including those
            ' FK01_SetTitleMenu added.
            For i As Integer = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler DirectCast(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim mi As ToolStripMenuItem = DirectCast(titleMenu.Items(i), ToolStripMenuItem)

                    For j As Integer = 0 To mi.DropDownItems.Count - 1
                        AddHandler mi.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next
        Catch ex As Exception
            Dim stBuf As New StackTrace
            strErrName = ex.Message & vbCrLf & vbCrLf & stBuf.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stBuf.GetFrame(0).GetMethod.Name
        Finally
            If strErrName <> "" Then
                MessageBox.Show(strErrName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
