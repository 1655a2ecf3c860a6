Imports System.IO

''' <summary>
''' 起動中プログラム管理: the running-program table C14_ACTIVE_PG (one row per company, terminal
''' and program: the window handle once the screen shows, the process, who and when), the
''' exclusive start check against other terminals, and bringing a shown screen to the front.
''' </summary>
Partial Public Module FK01

    ''' <summary>表示中（画面が表示されている）を表す戻り値</summary>
    Private Const C_PG_HYOJI As Integer = 15

    ''' <summary>起動登録だけでウィンドウがまだ無い行を、起動失敗とみなすまでの秒数</summary>
    Private Const C_ENTRY_TIMEOUT_SEC As Integer = 120

    ''' <summary>最前面表示の依頼ファイルの接頭辞（端末の作業フォルダに置く）</summary>
    Private Const C_TOTOP_PREFIX As String = "ToTop_"

    ''' <summary>この処理の画面で、最前面表示の依頼を待ち受けているもの（ハンドル → フォーム）</summary>
    Private ReadOnly m_dicToTopForm As New Dictionary(Of Long, Form)
    Private m_tmrToTop As System.Windows.Forms.Timer

#Region "FK01_FncEntry_PGID : 起動登録"
    ''' <summary>
    ''' Registers PI_PgID as started on this terminal (a C14_ACTIVE_PG row without window yet),
    ''' unless something blocks it: the same program already registered on this terminal, or,
    ''' when the program has an exclusive key (C12_PROGRAM.HAITA_KEY), a program with that key
    ''' running on any terminal of the company.
    ''' Returns 0 when registered; 1 when blocked, with PO_TanmatuNm and PO_PgNm naming the
    ''' terminal and the program that block and PO_DoubleFl True when that program is on this
    ''' terminal (shown here) and False when on another terminal; -255 on error (PO_ErrMsg).
    ''' </summary>
    ''' <param name="PI_PgID">起動するプログラムID</param>
    ''' <param name="PO_TanmatuNm">(OUT)起動を妨げている端末名</param>
    ''' <param name="PO_PgNm">(OUT)起動を妨げているプログラム名</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PO_DoubleFl">(OUT)True:この端末で表示中 False:他の端末で起動中</param>
    Public Function FK01_FncEntry_PGID(ByVal PI_PgID As String, ByRef PO_TanmatuNm As String, ByRef PO_PgNm As String,
                                       ByRef PO_ErrMsg As String, ByRef PO_DoubleFl As Boolean) As Integer
        Dim intRtn As Integer = -255
        ' A blocking row that goes away between the check and the read is tried again.
        For intTry As Integer = 1 To 3
            intRtn = EntryPgOnce(PI_PgID, PO_TanmatuNm, PO_PgNm, PO_ErrMsg, PO_DoubleFl)
            If intRtn <> 2 Then Exit For
        Next
        If intRtn = 2 Then
            PO_ErrMsg = "起動中プログラムの登録に失敗しました。"
            intRtn = -255
        End If
        Return intRtn
    End Function

    ''' <summary>FK01_FncEntry_PGID once: 0 registered, 1 blocked, 2 blocked by a row gone since, -255 error.</summary>
    Private Function EntryPgOnce(ByVal PI_PgID As String, ByRef PO_TanmatuNm As String, ByRef PO_PgNm As String,
                                 ByRef PO_ErrMsg As String, ByRef PO_DoubleFl As Boolean) As Integer
        EntryPgOnce = -255
        PO_TanmatuNm = "" : PO_PgNm = "" : PO_ErrMsg = "" : PO_DoubleFl = False
        Try
            PI_PgID = Trim(PI_PgID)
            If PI_PgID = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If
            If ClearDeadEntries(PO_ErrMsg) < 0 Then Exit Function

            ' One statement checks and registers, so two terminals cannot both pass the check.
            ' The values in the SELECT list carry their column's type, so each parameter has one type
            ' wherever it stands (a server that types parameters by use needs it).
            Dim intRows As Integer = 0
            Dim strSql As String =
                "INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID, TANMATU_NM, TAN_CD, TRK_YMD)" &
                " SELECT CAST(@p0 AS NVARCHAR(4)), CAST(@p1 AS NVARCHAR(20)), CAST(@p2 AS NVARCHAR(10)), 0, 0, CAST(@p3 AS NVARCHAR(64)), CAST(@p4 AS NVARCHAR(4)), GETDATE()" &
                " WHERE NOT EXISTS (SELECT 1 FROM C14_ACTIVE_PG AS A WHERE A.KAISYA_CD = @p0 AND A.TANID = @p1 AND A.PG_ID = @p2)" &
                " AND NOT EXISTS (SELECT 1 FROM C14_ACTIVE_PG AS A" &
                "   INNER JOIN C12_PROGRAM AS P ON P.PG_ID = A.PG_ID" &
                "   INNER JOIN C12_PROGRAM AS M ON M.PG_ID = @p2" &
                "   WHERE A.KAISYA_CD = @p0 AND M.HAITA_KEY <> '' AND P.HAITA_KEY = M.HAITA_KEY)"
            Select Case gcnnMain.RunSql(strSql, intRows, gstrKaiCd, gstrTanmatu, PI_PgID, gstrTanmatuName, gstrInpMan)
                Case Com01Def.Com01Err.Ok
                    If intRows > 0 Then Return 0
                Case Com01Def.Com01Err.PrKeyErr
                    ' Registered at the same moment by another start on this terminal: blocked below.
                Case Else
                    PO_ErrMsg = "起動中プログラムの登録に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Exit Function
            End Select

            ' Blocked: name the program and terminal that hold it, this terminal first.
            Dim ds As New DataSet
            strSql = "SELECT A.TANID, A.TANMATU_NM, A.PG_ID, ISNULL(P.PG_NM, A.PG_ID) AS PG_NM" &
                     " FROM C14_ACTIVE_PG AS A LEFT JOIN C12_PROGRAM AS P ON P.PG_ID = A.PG_ID" &
                     " WHERE A.KAISYA_CD = @p0 AND (A.PG_ID = @p2 AND A.TANID = @p1" &
                     "   OR A.PG_ID IN (SELECT P2.PG_ID FROM C12_PROGRAM AS P2 INNER JOIN C12_PROGRAM AS M ON M.PG_ID = @p2" &
                     "                  WHERE M.HAITA_KEY <> '' AND P2.HAITA_KEY = M.HAITA_KEY))" &
                     " ORDER BY CASE WHEN A.TANID = @p1 THEN 0 ELSE 1 END, A.TRK_YMD"
            Select Case gcnnMain.ExecuteAdapter(strSql, ds, "", gstrKaiCd, gstrTanmatu, PI_PgID)
                Case Com01Def.Com01Err.Ok
                    Dim dr As DataRow = ds.Tables(0).Rows(0)
                    PO_TanmatuNm = NzStr(dr("TANMATU_NM")).Trim
                    If PO_TanmatuNm = "" Then PO_TanmatuNm = NzStr(dr("TANID")).Trim
                    PO_PgNm = NzStr(dr("PG_NM")).Trim
                    PO_DoubleFl = (NzStr(dr("TANID")).Trim = gstrTanmatu)
                    Return 1
                Case Com01Def.Com01Err.Inv
                    Return 2
                Case Else
                    PO_ErrMsg = "起動中プログラムの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            End Select
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_FncEntry_PGID"
        End Try
    End Function
#End Region

#Region "FK01_FncClear_PGID : 起動登録の解除"
    ''' <summary>
    ''' Removes this terminal's registration of PI_PgID from C14_ACTIVE_PG (program ended, or its
    ''' start failed). Returns 0 (also when there was none), or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_FncClear_PGID(ByVal PI_PgID As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            If gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2", 0,
                               gstrKaiCd, gstrTanmatu, Trim(PI_PgID)) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動中プログラムの解除に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_FncClear_PGID"
            Return -255
        End Try
    End Function
#End Region

#Region "FK01_UpdateActivePG : 画面表示の登録"
    ''' <summary>
    ''' Called by a program when its screen shows: records the window handle and the process of
    ''' PI_PgID for this terminal (adds the row when the program was started without the menu's
    ''' registration), and lets this screen be brought to the front on request
    ''' (FK01_FncToTopGamen from another program). Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_UpdateActivePG(ByVal PI_PgID As String, ByVal PI_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            PI_PgID = Trim(PI_PgID)
            Dim lngHwnd As Long = PI_Hwnd.ToInt64()
            Dim intPid As Integer = Process.GetCurrentProcess().Id
            Dim intRows As Integer = 0
            If gcnnMain.RunSql("UPDATE C14_ACTIVE_PG SET HWND = @p3, PROCESS_ID = @p4, TANMATU_NM = @p5, TAN_CD = @p6" &
                               " WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2", intRows,
                               gstrKaiCd, gstrTanmatu, PI_PgID, lngHwnd, intPid, gstrTanmatuName, gstrInpMan) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動中プログラムの更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
            End If
            If intRows = 0 Then
                Select Case gcnnMain.RunSql("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID, TANMATU_NM, TAN_CD, TRK_YMD)" &
                                            " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, GETDATE())", 0,
                                            gstrKaiCd, gstrTanmatu, PI_PgID, lngHwnd, intPid, gstrTanmatuName, gstrInpMan)
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.PrKeyErr
                    Case Else
                        PO_ErrMsg = "起動中プログラムの登録に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                        Return -255
                End Select
            End If
            WatchToTop(PI_Hwnd)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_UpdateActivePG"
            Return -255
        End Try
    End Function
#End Region

#Region "FK01_FncCheckHyojiPG : 表示中チェック"
    ''' <summary>
    ''' Whether PI_PgID (or, with PI_PgID empty, any program other than this one) shows a screen
    ''' on this terminal. Returns 15 with its window in PO_Hwnd when it does, 0 when not, -255
    ''' on error (PO_ErrMsg). Rows of programs that ended without clearing are removed first.
    ''' </summary>
    Public Function FK01_FncCheckHyojiPG(ByVal PI_PgID As String, ByRef PO_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_Hwnd = IntPtr.Zero
        Try
            If ClearDeadEntries(PO_ErrMsg) < 0 Then Return -255
            PI_PgID = Trim(PI_PgID)
            Dim ds As New DataSet
            Dim udtErr As Com01Def.Com01Err
            If PI_PgID = "" Then
                udtErr = gcnnMain.ExecuteAdapter("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID <> @p2 AND HWND <> 0 ORDER BY TRK_YMD DESC",
                                                 ds, "", gstrKaiCd, gstrTanmatu, gstrPgID)
            Else
                udtErr = gcnnMain.ExecuteAdapter("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND HWND <> 0",
                                                 ds, "", gstrKaiCd, gstrTanmatu, PI_PgID)
            End If
            Select Case udtErr
                Case Com01Def.Com01Err.Ok
                    PO_Hwnd = New IntPtr(CLng(ds.Tables(0).Rows(0)("HWND")))
                    Return C_PG_HYOJI
                Case Com01Def.Com01Err.Inv
                    Return 0
                Case Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_FncCheckHyojiPG"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Removes this terminal's rows whose program is gone: the recorded process no longer runs,
    ''' or a registration without process is older than C_ENTRY_TIMEOUT_SEC (the start failed).
    ''' Other terminals' rows cannot be checked from here and stay.
    ''' </summary>
    Private Function ClearDeadEntries(ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Select Case gcnnMain.ExecuteAdapter("SELECT PG_ID, PROCESS_ID, TRK_YMD, GETDATE() AS NOW_YMD FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1",
                                            ds, "", gstrKaiCd, gstrTanmatu)
            Case Com01Def.Com01Err.Ok
            Case Com01Def.Com01Err.Inv
                Return 0
            Case Else
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim intPid As Integer = If(IsDBNull(dr("PROCESS_ID")), 0, CInt(dr("PROCESS_ID")))
            Dim blnDead As Boolean
            If intPid = 0 Then
                blnDead = Not IsDBNull(dr("TRK_YMD")) AndAlso CDate(dr("NOW_YMD")).Subtract(CDate(dr("TRK_YMD"))).TotalSeconds > C_ENTRY_TIMEOUT_SEC
            Else
                blnDead = Not ProcessRuns(intPid)
            End If
            If blnDead Then
                gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND PROCESS_ID = @p3", 0,
                                gstrKaiCd, gstrTanmatu, CStr(dr("PG_ID")), intPid)
            End If
        Next
        Return 0
    End Function

    Private Function ProcessRuns(ByVal PI_Pid As Integer) As Boolean
        Try
            Using p As Process = Process.GetProcessById(PI_Pid)
                Return Not p.HasExited
            End Using
        Catch ex As ArgumentException
            Return False
        Catch ex As Exception
            ' Not allowed to look at it: it exists.
            Return True
        End Try
    End Function
#End Region

#Region "FK01_FncToTopGamen / FK01_FncToTopGamenEx : 最前面表示"
    ''' <summary>
    ''' Brings the screen of a program shown on this terminal (PI_Hwnd from
    ''' FK01_FncCheckHyojiPG) to the front and waits until it is there (at most 2 seconds).
    ''' Returns 0, or -255 with PO_ErrMsg when the screen is not registered as shown or did not
    ''' answer.
    ''' There is no Win32 here (Mono on X11: no SetForegroundWindow, and window handles of other
    ''' processes cannot be driven), so a screen of another program is asked to come to the front
    ''' itself: a request file for its handle goes into this terminal's work folder, which the
    ''' program that registered the handle with FK01_UpdateActivePG watches. A screen of this
    ''' program is activated directly.
    ''' </summary>
    Public Function FK01_FncToTopGamen(ByRef PI_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            If PI_Hwnd = IntPtr.Zero Then
                PO_ErrMsg = "最前面に表示する画面が指定されていません。"
                Return -255
            End If
            If ActivateOwnForm(PI_Hwnd) Then Return 0
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND HWND = @p2",
                                                ds, "", gstrKaiCd, gstrTanmatu, PI_Hwnd.ToInt64())
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "最前面に表示する画面が見つかりません。"
                    Return -255
                Case Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
            If Not RequestToTop(PI_Hwnd, 2000) Then
                PO_ErrMsg = "画面を最前面に表示できませんでした。"
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_FncToTopGamen"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Brings any screen to the front by its handle: a screen of this program (for example the
    ''' caller's own form after a long process) directly, a screen of another program on this
    ''' terminal (for example the caller whose handle came as a start argument) by request, as
    ''' in FK01_FncToTopGamen, without waiting for it. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_FncToTopGamenEx(ByRef PI_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            If PI_Hwnd = IntPtr.Zero Then
                PO_ErrMsg = "最前面に表示する画面が指定されていません。"
                Return -255
            End If
            If ActivateOwnForm(PI_Hwnd) Then Return 0
            RequestToTop(PI_Hwnd, 0)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_FncToTopGamenEx"
            Return -255
        End Try
    End Function

    ''' <summary>Activates the form of this process that owns PI_Hwnd; False when none does.</summary>
    Private Function ActivateOwnForm(ByVal PI_Hwnd As IntPtr) As Boolean
        Dim ctl As Control = Control.FromHandle(PI_Hwnd)
        If ctl Is Nothing Then Return False
        Dim frm As Form = ctl.FindForm()
        If frm Is Nothing OrElse frm.IsDisposed Then Return False
        If frm.InvokeRequired Then
            frm.Invoke(New Action(Of Form)(AddressOf BringFormToFront), frm)
        Else
            BringFormToFront(frm)
        End If
        Return True
    End Function

    Private Sub BringFormToFront(ByVal PI_Form As Form)
        If PI_Form.WindowState = FormWindowState.Minimized Then PI_Form.WindowState = FormWindowState.Normal
        If Not PI_Form.Visible Then PI_Form.Show()
        ' A short TopMost makes the window manager raise it even when another program has focus.
        Dim blnTopMost As Boolean = PI_Form.TopMost
        PI_Form.TopMost = True
        PI_Form.BringToFront()
        PI_Form.Activate()
        PI_Form.TopMost = blnTopMost
    End Sub

    Private Function ToTopRequestPath(ByVal PI_Hwnd As IntPtr) As String
        Return Path.Combine(gstrMyTmpDirNm, C_TOTOP_PREFIX & PI_Hwnd.ToInt64().ToString() & ".req")
    End Function

    ''' <summary>
    ''' Leaves a request for the screen PI_Hwnd and, with PI_WaitMs &gt; 0, waits until its
    ''' program has taken it. True when taken (or not waited for).
    ''' </summary>
    Private Function RequestToTop(ByVal PI_Hwnd As IntPtr, ByVal PI_WaitMs As Integer) As Boolean
        Directory.CreateDirectory(gstrMyTmpDirNm)
        Dim strReq As String = ToTopRequestPath(PI_Hwnd)
        File.WriteAllText(strReq, Now.ToString("yyyy/MM/dd HH:mm:ss"))
        If PI_WaitMs <= 0 Then Return True
        Dim dtEnd As Date = Now.AddMilliseconds(PI_WaitMs)
        Do While Now < dtEnd
            If Not File.Exists(strReq) Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        If File.Exists(strReq) Then
            Try
                File.Delete(strReq)
            Catch ex As Exception
            End Try
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lets the form that owns PI_Hwnd answer requests to come to the front: a timer on the
    ''' user-interface thread looks for the request files of the watched screens.
    ''' </summary>
    Private Sub WatchToTop(ByVal PI_Hwnd As IntPtr)
        Dim ctl As Control = Control.FromHandle(PI_Hwnd)
        If ctl Is Nothing Then Exit Sub
        Dim frm As Form = ctl.FindForm()
        If frm Is Nothing Then Exit Sub
        Dim lngHwnd As Long = PI_Hwnd.ToInt64()
        SyncLock m_dicToTopForm
            If m_dicToTopForm.ContainsKey(lngHwnd) Then Exit Sub
            m_dicToTopForm(lngHwnd) = frm
        End SyncLock
        ' A request left from an earlier screen with the same handle is not for this one.
        Try
            File.Delete(ToTopRequestPath(PI_Hwnd))
        Catch ex As Exception
        End Try
        AddHandler frm.HandleDestroyed, Sub(sender As Object, e As EventArgs)
                                            SyncLock m_dicToTopForm
                                                m_dicToTopForm.Remove(lngHwnd)
                                            End SyncLock
                                        End Sub
        If m_tmrToTop Is Nothing Then
            m_tmrToTop = New System.Windows.Forms.Timer With {.Interval = 500}
            AddHandler m_tmrToTop.Tick, AddressOf ToTopTimer_Tick
            m_tmrToTop.Start()
        End If
    End Sub

    Private Sub ToTopTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim lst As List(Of KeyValuePair(Of Long, Form))
        SyncLock m_dicToTopForm
            lst = m_dicToTopForm.ToList()
        End SyncLock
        For Each kv As KeyValuePair(Of Long, Form) In lst
            Try
                Dim strReq As String = ToTopRequestPath(New IntPtr(kv.Key))
                If Not File.Exists(strReq) Then Continue For
                File.Delete(strReq)
                If Not kv.Value.IsDisposed Then BringFormToFront(kv.Value)
            Catch ex As Exception
            End Try
        Next
    End Sub
#End Region

End Module
