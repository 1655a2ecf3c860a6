' Chains launches of the external purchase-entry executable after a sales slip update, then
' restores the form once the chain ends. DoujiSir_AddEdtRelay (and the delete path) picks the next
' slip, checks with CheckHyojiPG that the purchase screen is not already showing, registers the
' program entry and starts bgwKick. bgwKick_DoWork builds the arguments, runs the child process
' and waits for it to exit. RunWorkerCompleted hands off to the AfterBgwKick handler, which either
' launches the next slip or calls SubAfterKousinBtn to switch mode, restore focus and show
' collected errors. Every step shares m_BgKick: task type, command line, per-list indexes, _Sumi
' flags, ErrMsg and the IsEntryOk/IsKickOk pair.
Option Explicit On
Option Strict On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "仕入入力起動定数"
#End Region

#Region "変数"

    '890ADD -- 同時仕入を可能にする ------------------------------------ START

#End Region

    '890ADD ------------------------------------------------------------ START
    Private Function DoujiSir_AddEdtRelay(ByRef PO_ErrMsg As String) As Boolean


        ' Starts at most one purchase-entry launch per call and returns True only when bgwKick was
        ' started; False tells FRM_D11_001_AfterBgwKick the chain is over. The edit list is worked
        ' first (needs edit permission), then the new list, then the order/relay list (both need
        ' add permission); a branch is passed over once its _Sumi flag is set, so repeated calls
        ' walk the lists in that order.
        DoujiSir_AddEdtRelay = False

        Try

            Dim nRet As Integer
            Dim strTanmatuNm As String = ""
            Dim strPgNm As String = ""

            PO_ErrMsg = ""

            ' With all three lists finished the function returns False at once.
            If m_BgKick.DoujiSir_Sumi = True AndAlso m_BgKick.DoujiHtuSir_Sumi = True AndAlso m_BgKick.DoujiEditSir_Sumi = True Then
                Exit Function
            End If

            Dim bDoubleFl As Boolean


            If FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) = True AndAlso m_BgKick.DoujiEditSir_Sumi = False Then

                ' Only the first call of the edit chain, while the index is still 0 or below,
                ' resets m_BgKick and builds the fixed part of the command line; later calls keep
                ' it, and bgwKick_DoWork appends the slip number for the current index.
                If m_BgKick.DoujiEditSirIdx <= 0 Then
                    With m_BgKick
                        .Initialize()
                        .TaskType = bgKickType.KickSir_AddEdtRelay
                        .TargetPgId = C_SIRINP_PGID
                        .DoujiEditSirIdx = 0
                        Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, .ExeFullPath)
                        .ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CType(Handle, Integer) & " " & "即時限定修正"
                    End With
                End If

                ' Element 0 is skipped: the index goes to 1 before the first launch and stops at
                ' Length - 1. Example: with Length 3 the first call launches slip 1, the second
                ' launches slip 2 and sets DoujiEditSir_Sumi, and a third call falls through to
                ' the next branch.
                Do While m_BgKick.DoujiEditSirIdx <= m_DoujiSir_Edit.Length - 2
                    '修正対象伝票の為、常に最後の伝票がチェック済

                    m_BgKick.DoujiEditSirIdx += 1

                    ' The inner loop returns on its first pass in every path, so each call handles
                    ' one slip.
                    Do

                        ' The finished flag is set before the launch, so a failure below still
                        ' ends this list.
                        If m_BgKick.DoujiEditSirIdx = m_DoujiSir_Edit.Length - 1 Then
                            m_BgKick.DoujiEditSir_Sumi = True
                        End If

                        ' Raises this form to the top and shows it before any dialog below; the
                        ' return value is not used.
                        If FK01_FncToTopGamenEx(Handle, "") <> 0 Then

                        End If
                        Me.Show()

                        'D31/D6起動チェック
                        nRet = CheckHyojiPG(C_SIRINP_PGID, "仕入入力", "同時仕入修正処理", PO_ErrMsg)
                        ' On Cancel or a failed check the index is set to 256 so later calls skip
                        ' this loop, and the function returns False.
                        If nRet <> 0 Then
                            m_BgKick.DoujiEditSirIdx = 256
                            Exit Function
                        End If

                        'D31/D6起動
                        bDoubleFl = False
                        ' A positive return means this or another terminal holds the program,
                        ' named in strPgNm. On a negative return the message set by the
                        ' call is kept. Both cases get the advice to process later from the menu.
                        nRet = FK01_FncEntry_PGID(m_BgKick.TargetPgId, strTanmatuNm, strPgNm, PO_ErrMsg, bDoubleFl)
                        If nRet <> 0 Then
                            If nRet > 0 Then
                                PO_ErrMsg = "他端末もしくは自端末で 『" & strPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『仕入入力』 を起動することはできません。"
                            End If
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "同時仕入できませんので、後で[メニュー]→[仕入入力]で処理して下さい。"

                            m_BgKick.DoujiEditSirIdx = 256 '同時仕入以降の処理をさせない
                            Exit Function
                        End If

                        ' IsEntryOk marks that the program entry is registered; if bgwKick_DoWork
                        ' fails before setting IsKickOk, the AfterBgwKick handler sees this pair
                        ' and clears the entry.
                        m_BgKick.IsEntryOk = True

                        '仕入入力プログラム起動
                        bgwKick.RunWorkerAsync()

                        ' True tells the caller a child process is starting, so SubAfterKousinBtn
                        ' is held back until the worker finishes and this function is called
                        ' again.
                        DoujiSir_AddEdtRelay = True
                        Exit Function
                    Loop While True

                Loop

            ElseIf FK01_Kengen_CanAdd(m_nKyokaKbn_SirInp) = True AndAlso m_BgKick.DoujiSir_Sumi = False Then

                ' Same pattern as the edit branch for new purchase slips; the command line carries
                ' the sales DATA_NO, and bgwKick_DoWork appends SIRSK_CD of m_DoujiSir_New at the
                ' current index.
                If m_BgKick.DoujiSirIdx <= 0 Then
                    With m_BgKick
                        .Initialize()
                        .TaskType = bgKickType.KickSir_AddEdtRelay
                        .TargetPgId = C_SIRINP_PGID
                        .DoujiSirIdx = 0
                        Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, .ExeFullPath)
                        .ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CType(Handle, Integer) & " " & "売上同時仕入" & " " & CStr(m_UriNew.DATA_NO)
                    End With
                End If

                ' As with the edit list, index 0 is unused and the last launch is at Length - 1.
                Do While m_BgKick.DoujiSirIdx <= m_DoujiSir_New.Length - 2

                    m_BgKick.DoujiSirIdx += 1

                    Do

                        If m_BgKick.DoujiSirIdx = m_DoujiSir_New.Length - 1 Then
                            m_BgKick.DoujiSir_Sumi = True
                        End If

                        If FK01_FncToTopGamenEx(Handle, "") <> 0 Then

                        End If
                        Me.Show()

                        'D31/D6起動チェック
                        nRet = CheckHyojiPG(C_SIRINP_PGID, "仕入入力", "同時仕入処理", PO_ErrMsg)
                        If nRet <> 0 Then
                            m_BgKick.DoujiSirIdx = 256
                            Exit Function
                        End If

                        'D31/D6起動
                        bDoubleFl = False
                        nRet = FK01_FncEntry_PGID(m_BgKick.TargetPgId, strTanmatuNm, strPgNm, PO_ErrMsg, bDoubleFl)
                        If nRet <> 0 Then
                            If nRet > 0 Then
                                PO_ErrMsg = "他端末もしくは自端末で 『" & strPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『仕入入力』 を起動することはできません。"
                            End If
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "同時仕入できませんので、後で[メニュー]→[仕入入力]で処理して下さい。"

                            m_BgKick.DoujiSirIdx = 256
                            Exit Function
                        End If

                        m_BgKick.IsEntryOk = True

                        '仕入入力プログラム起動
                        bgwKick.RunWorkerAsync()

                        DoujiSir_AddEdtRelay = True
                        Exit Function
                    Loop While True

                Loop

            ElseIf FK01_Kengen_CanAdd(m_nKyokaKbn_SirInp) = True AndAlso m_BgKick.DoujiHtuSir_Sumi = False Then

                '発注/リレー仕入データ新規追加


                If m_BgKick.DoujiHtuSirIdx < 0 Then
                    ' This list starts at -1 so its first launch uses item 0; with Count 2 the
                    ' first call launches item 0 and the second launches item 1 and sets
                    ' DoujiHtuSir_Sumi.
                    With m_BgKick
                        .Initialize()
                        .TaskType = bgKickType.KickSir_AddEdtRelay
                        .TargetPgId = C_SIRINP_PGID
                        .DoujiHtuSirIdx = -1
                        Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, .ExeFullPath)
                        .ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CType(Handle, Integer) & " " & "売上同時発注リレー仕入" & " " & CStr(m_UriNew.DATA_NO)
                    End With
                End If

                ' The range is 0-based here because it runs over a collection's Count rather than
                ' a padded array.
                Do While m_BgKick.DoujiHtuSirIdx <= m_DoujiSir_New_HtuRelay.Sirsk.Count - 2

                    m_BgKick.DoujiHtuSirIdx += 1

                    Do

                        If m_BgKick.DoujiHtuSirIdx = m_DoujiSir_New_HtuRelay.Sirsk.Count - 1 Then
                            m_BgKick.DoujiHtuSir_Sumi = True
                        End If

                        If FK01_FncToTopGamenEx(Handle, "") <> 0 Then

                        End If
                        Me.Show()

                        'D31/D6起動チェック
                        nRet = CheckHyojiPG(C_SIRINP_PGID, "仕入入力", "同時仕入処理", PO_ErrMsg)
                        If nRet <> 0 Then
                            ' A failed check pushes the index to Count + 1 so the loop condition
                            ' fails on any later call.
                            m_BgKick.DoujiHtuSirIdx = m_DoujiSir_New_HtuRelay.Sirsk.Count + 1
                            Exit Function
                        End If

                        'D31/D6起動
                        bDoubleFl = False
                        nRet = FK01_FncEntry_PGID(m_BgKick.TargetPgId, strTanmatuNm, strPgNm, PO_ErrMsg, bDoubleFl)
                        If nRet <> 0 Then
                            If nRet > 0 Then
                                PO_ErrMsg = "他端末もしくは自端末で 『" & strPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『仕入入力』 を起動することはできません。"
                            End If
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "同時仕入できませんので、後で[メニュー]→[仕入入力]で処理して下さい。"

                            m_BgKick.DoujiHtuSirIdx = m_DoujiSir_New_HtuRelay.Sirsk.Count + 1
                            Exit Function
                        End If

                        m_BgKick.IsEntryOk = True

                        '仕入入力プログラム起動
                        bgwKick.RunWorkerAsync()

                        DoujiSir_AddEdtRelay = True
                        Exit Function
                    Loop While True

                Loop

            End If


        Catch ex As Exception
            ' Any exception returns False with the message and the failing method in PO_ErrMsg,
            ' and sets DoujiSirIdx to 256.
            Dim st As New StackTrace(ex, True)
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

            m_BgKick.DoujiSirIdx = 256
            Exit Function

        Finally

        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when the target program is not showing, else -255. A result of 15 brings the open
    ''' window to the front and asks the user to close it; OK repeats the check, Cancel jumps past
    ''' the assignment of 0. Any other nonzero result, or a failed bring-to-front, also returns -255
    ''' with whatever message those calls left in PO_ErrMsg.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer
        CheckHyojiPG = -255

        Try
            Dim hWnd As IntPtr
            PO_ErrMsg = ""

            Do
                nRet = FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                If nRet = 0 Then
                    Exit Do
                Else
                    If nRet = 15 Then   'already bootmem
                        If FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If
                    Else
                        Exit Function
                    End If
                End If
                If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    ' The GoTo lands after the success assignment, so the function keeps its
                    ' initial -255.
                    GoTo RtnCheckFromIdx
                End If

            Loop While True

            CheckHyojiPG = 0
RtnCheckFromIdx:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally

        End Try
    End Function
    ''' <summary>
    ''' Looks for a C14_ACTIVE_PG row with a nonzero HWND for the program, this terminal and this
    ''' company. Returns 0 when ExecuteAdapter reports Ok, 15 when it reports Inv, and -255 with a
    ''' message for an empty id, any other error or an exception; the HWND value itself is not read.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ReadPgHandle = -255

        Dim objRet As Com01Def.Com01Err
        Dim dstRet As DataSet = Nothing
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then PO_ErrMsg = "プログラムIDが指定されていません。" : Exit Function


            strSQL = ""
            strSQL = strSQL & "SELECT HWND "
            strSQL = strSQL & "FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HWND <> 0 AND "
            ' Single quotes in each value are doubled so they stay inside the SQL string literals.
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dstRet = New DataSet

            objRet = gcnnMain.ExecuteAdapter(strSQL, dstRet, "")
            If objRet <> Com01Def.Com01Err.Ok Then
                If objRet = Com01Def.Com01Err.Inv Then
                    ' 15 is the value the wait loop in bgwKick_DoWork retries on.
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            '失敗する場合（タイミングの関連により）もあるがとりあえず
            ReadPgHandle = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            Try
                ' Disposing in Finally releases the data set on every exit path, including the
                ' early returns.
                If Not dstRet Is Nothing Then
                    dstRet.Dispose()
                    dstRet = Nothing
                End If

            Catch ex As Exception
                'NOP
            End Try

        End Try
    End Function
    ''' <summary>
    ''' Runs on the BackgroundWorker thread. KickYoteiLst polls ReadPgHandle; every other task type
    ''' appends per-slip arguments to m_BgKick.ExeCmdLine, starts the executable and blocks until it
    ''' exits. Errors are appended to m_BgKick.ErrMsg in Finally, separated by a blank line, rather
    ''' than thrown.
    ''' </summary>
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Dim strErrMsg As String = ""
        Dim strStartPara As String

        Try


            Select Case m_BgKick.TaskType
                Case bgKickType.KickYoteiLst
                    'メモリ常駐化処理によりFK01MenuPGが週明けしたかどうかを調べる

                    e.Result = -255
                    Dim nIdx As Integer = 0
                    ' Polls every 100 ms; each result of 15 counts a retry and the loop gives up
                    ' after the 501st, about 50 seconds plus query time, still ending with Result
                    ' 0.
                    Do

                        Sleep(100)

                        Select Case ReadPgHandle(m_BgKick.TargetPgId, strErrMsg)
                            Case 0
                                Exit Do

                            Case 15
                                nIdx += 1
                                If nIdx > 500 Then

                                    Exit Do
                                End If

                                Continue Do

                            ' Any other ReadPgHandle result leaves Result at -255; Exit Sub still
                            ' passes through Finally, which records the message.
                            Case Else

                                Exit Sub

                        End Select

                    Loop While True


                    e.Result = 0

                Case Else
                    strStartPara = m_BgKick.ExeCmdLine

                    Select Case m_BgKick.TaskType
                        Case bgKickType.KickDeleteSir
                            strStartPara = strStartPara & " " & m_DoujiDeleteSirDataNo(m_BgKick.DoujiDeleteSirIdx)
                        Case bgKickType.KickSir_AddEdtRelay
                            ' The list is chosen by which index differs from -255: order/relay
                            ' first, then the new list, else the edit list. An order/relay item
                            ' appends its SIRSK_CD followed by each HDATA_NO of HtuLst,
                            ' space-separated.
                            If m_BgKick.DoujiHtuSirIdx <> -255 Then

                                With m_DoujiSir_New_HtuRelay.Sirsk.Item(m_BgKick.DoujiHtuSirIdx)
                                    strStartPara = strStartPara & " " & .SIRSK_CD
                                    For nIdx As Integer = 0 To .HtuLst.Count - 1
                                        strStartPara = strStartPara & " " & .HtuLst.Item(nIdx).HDATA_NO
                                    Next

                                End With



                            ElseIf m_BgKick.DoujiSirIdx <> -255 Then
                                strStartPara = strStartPara & " " & m_DoujiSir_New(m_BgKick.DoujiSirIdx).SIRSK_CD
                            Else
                                strStartPara = strStartPara & " " & m_DoujiSir_Edit(m_BgKick.DoujiEditSirIdx).SIR_DATA_NO
                            End If

                        Case Else
                            'NOP

                    End Select

                    ' IsKickOk is true only while the child runs, and both flags are reset after
                    ' it exits. If Process.Start throws, IsKickOk stays False while IsEntryOk
                    ' stays True, which is the pair the AfterBgwKick handler checks.
                    Using proc As Process = Process.Start(m_BgKick.ExeFullPath, strStartPara)
                        m_BgKick.IsKickOk = True

                        proc.WaitForExit()
                    End Using

                    m_BgKick.IsKickOk = False
                    m_BgKick.IsEntryOk = False
            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg = m_BgKick.ErrMsg & strErrMsg
            End If
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. For KickYoteiLst a nonzero Result shows the collected
    ''' error, or a generic one, after the form is re-enabled; every other task type continues
    ''' through RaiseEvent_AfterBgwKick.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Select Case m_BgKick.TaskType
            Case bgKickType.KickYoteiLst


                If CInt(e.Result) <> 0 Then

                    If m_BgKick.ErrMsg <> "" Then

                        strErrMsg = m_BgKick.ErrMsg
                    Else

                        strErrMsg = "バックグラウンド処理でエラーが発生しました。"

                    End If

                End If

                Me.Enabled = True


                If strErrMsg <> "" Then

                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

            Case Else
                RaiseEvent_AfterBgwKick()
        End Select
    End Sub

    ''' <summary>
    ''' Decides what follows a finished child process: another launch in the delete or purchase
    ''' chain, or the final SubAfterKousinBtn. bIsKick is True only when another launch has started,
    ''' which keeps Finally from calling SubAfterKousinBtn.
    ''' </summary>
    Private Sub FRM_D11_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick
        Dim strErrMsg As String = ""
        Dim bIsKick As Boolean = False

        Try


            ' Entry registered but no process ran, so the program entry is cleared here. For the
            ' two chain task types the handler then returns, ending the chain; Finally still
            ' records the clear error and calls SubAfterKousinBtn.
            If m_BgKick.IsEntryOk = True AndAlso m_BgKick.IsKickOk = False Then
                m_BgKick.IsKickOk = False
                m_BgKick.IsEntryOk = False

                FK01_FncClear_PGID(m_BgKick.TargetPgId, strErrMsg)
                If m_BgKick.TaskType = bgKickType.KickSir_AddEdtRelay OrElse m_BgKick.TaskType = bgKickType.KickDeleteSir Then
                    Exit Sub
                End If
                If strErrMsg <> "" Then
                    If m_BgKick.ErrMsg <> "" Then
                        m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                    End If
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg & strErrMsg
                    strErrMsg = ""
                End If

            End If

            Select Case m_BgKick.TaskType
                Case bgKickType.KickNhn
                    ' Element 0 is not counted: Length 3 reports 2 slips.
                    If m_DoujiDeleteSirDataNo.Length > 1 Then

                        If MessageBox.Show("削除した売上伝票には" & CStr(m_DoujiDeleteSirDataNo.Length - 1) & "件の同時仕入伝票が存在します。" & vbCrLf & "同時仕入伝票の削除も行いますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then


                            bIsKick = DoujiDeleteSir(strErrMsg)

                            If bIsKick = True Then
                                Exit Sub

                            End If
                        End If

                    Else
                        Dim strMsg_SirDele As String = ""
                        Dim strMsg_SirAdd As String = ""
                        Dim strMsg_SirAdd_HtuRelay As String = ""

                        ' The three messages are joined in the order order/relay, new, then
                        ' strMsg_SirDele, one per line, before the question is added.
                        Make_DoujiSirMeg(strMsg_SirDele, strMsg_SirAdd, strMsg_SirAdd_HtuRelay)


                        If strMsg_SirDele <> "" OrElse strMsg_SirAdd <> "" OrElse strMsg_SirAdd_HtuRelay <> "" Then
                            Dim strMsg As String = ""


                            If strMsg_SirAdd_HtuRelay <> "" Then
                                strMsg = strMsg & strMsg_SirAdd_HtuRelay
                            End If
                            If strMsg_SirAdd <> "" Then
                                strMsg = strMsg & If(strMsg <> "", vbCrLf, "") & strMsg_SirAdd
                            End If

                            If strMsg_SirDele <> "" Then
                                strMsg = strMsg & If(strMsg <> "", vbCrLf, "") & strMsg_SirDele
                            End If
                            strMsg = strMsg & vbCrLf & "を行いますか？"

                            If MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                                bIsKick = DoujiSir_AddEdtRelay(strErrMsg)
                                If bIsKick = True Then
                                    Exit Sub

                                End If

                            End If
                        End If

                    End If

                Case bgKickType.KickDeleteSir

                    bIsKick = DoujiDeleteSir(strErrMsg)

                    If bIsKick = True Then
                        Exit Sub

                    End If

                ' Continues the purchase chain; a True result skips SubAfterKousinBtn in Finally.
                Case bgKickType.KickSir_AddEdtRelay

                    bIsKick = DoujiSir_AddEdtRelay(strErrMsg)

            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg = m_BgKick.ErrMsg & strErrMsg
            End If


            If bIsKick = False Then
                SubAfterKousinBtn()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Ends the update cycle after a save. On Ok or OkMikakutei it switches the form to the next
    ''' mode and picks a focus target; Finally then restores and enables the form, moves focus, and
    ''' shows m_BgKousin.ErrMsg and then the background launch errors.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim strErrMsg As String = ""

        Try
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.OkMikakutei

                    ' Only a fully Ok insert made in copy-add mode offers to open the source slip
                    ' in delete mode; the Exit Sub still runs Finally.
                    If m_BgKousin.TaskType = bgKousinType.DataInsert AndAlso m_bCopyAddExMode = True _
                            AndAlso m_BgKousin.Result = bgKousinResult.Ok Then

                        If MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf & _
                                    "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf & _
                                    "　しますので、そこで[更新]ボタンを押せば削除されます。）", C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                            SubModeQuickEdit_2(MDL_Main.g_CopySetting.Old_DATA_NO, MyMode.Delete_2)
                            Exit Sub

                        End If

                    End If


                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            SubChangeMode(MyMode.Add_1)
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                m_KjnDate.DefaultDenYmd = m_UriNew.DEN_YMD
                                m_Target.DATA_NO = 0 '売上データNO
                            End If

                            ' With Nyuryoku numbering focus goes to the slip number box; otherwise
                            ' the saved number plus one is filled in, e.g. 1000 becomes 1001, with
                            ' Modified reset to False.
                            If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                                m_BgKousin.FocusCtl = txtDenNo
                            Else
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    txtDenNo.Text = CStr(m_UriNew.DEN_NO + 1)
                                    txtDenNo.Modified = False
                                End If
                                If txtJyuNo.TabStop = True Then
                                    m_BgKousin.FocusCtl = txtJyuNo
                                Else
                                    m_BgKousin.FocusCtl = txtTokskCd
                                End If

                            End If

                        Case bgKousinType.DataUpdate, bgKousinType.DataUpdate_IkkatuZei
                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case bgKousinType.DataDelete, bgKousinType.DataDelete_IkkatuZei
                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtDenNo

                    End Select
                Case Else
                    'NOP

            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If FK01_FncToTopGamenEx(Me.Handle, "") <> 0 Then

            End If
            Me.Show()

            Me.Enabled = True

            Try
                ' A grid row target takes precedence over a control target; FocusCtl is cleared
                ' afterwards so a later cycle does not reuse it.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If Not m_BgKousin.FocusCtl Is Nothing Then
                        If m_BgKousin.FocusCtl.Enabled = True Then
                            m_BgKousin.FocusCtl.Focus()
                        End If
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing

            Catch ex As Exception
                'NOP
            End Try


            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' m_BgKick.ErrMsg is placed before this method's own error text, and both appear in
            ' one dialog after the update message.
            If strErrMsg = "" Then
                strErrMsg = m_BgKick.ErrMsg
            Else
                If m_BgKick.ErrMsg <> "" Then
                    strErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf & strErrMsg
                End If

            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If


            ' After a fully Ok save that left the form in Edit_1 or Delete_1 mode with
            ' m_bAutoDenpyoBox set, an F4 key press on the slip number box is simulated.
            If m_bAutoDenpyoBox = True AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                End If
            End If
        End Try
    End Sub
    '890ADD -------------------------------------------------------------- E N D


End Class
