Imports System.IO

''' <summary>
''' タイトルメニュー: the menu at the top of a screen that opens the other programs the login
''' may use, and the start of another program the way the main menu starts it.
''' </summary>
Partial Public Module FK01

    ''' <summary>
    ''' Menu groups of the title menu by the first letter of the program ID (D 伝票, L 帳票,
    ''' M マスタ, F 処理). System programs (C...) are started from the main menu only.
    ''' </summary>
    Private ReadOnly m_aryTitleMenuGrp As String(,) = {
        {"D", "伝票(&D)"},
        {"L", "帳票(&L)"},
        {"M", "マスタ(&M)"},
        {"F", "処理(&F)"}}

    ''' <summary>
    ''' Adds to PI_Menu one heading per menu group (no Tag) with an item per program of that
    ''' group that the login may start (Text = program name, Tag = program ID); this program
    ''' itself is left out. The screen's click handler starts an item with FK01_OpenPg(Tag).
    ''' Errors are shown and leave the menu as far as it was built.
    ''' </summary>
    ''' <param name="PI_Menu">画面のタイトルメニュー（MenuStrip）</param>
    Public Sub FK01_SetTitleMenu(ByVal PI_Menu As ToolStrip)
        Try
            Dim ds As New DataSet
            Dim strSql As String =
                "SELECT P.PG_ID, P.PG_NM, P.KYOKA_KBN, ISNULL(K.KYOKA_KBN, -1) AS KYOKA_KBN_Login" &
                " FROM C12_PROGRAM AS P" &
                " LEFT JOIN M30_KENGEN AS K ON K.PG_ID = P.PG_ID AND K.TAN_CD = @p1 AND K.KAISYA_CD = @p0" &
                " WHERE P.PG_ID <> @p2 ORDER BY P.PG_ID"
            Select Case gcnnMain.ExecuteAdapter(strSql, ds, "", gstrKaiCd, gstrInpMan, gstrPgID)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Exit Sub
                Case Else
                    MessageBox.Show("プログラムマスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage, gstrPgNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select

            For i As Integer = 0 To m_aryTitleMenuGrp.GetUpperBound(0)
                Dim miGrp As New ToolStripMenuItem With {.Text = m_aryTitleMenuGrp(i, 1)}
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim strPgID As String = CStr(dr("PG_ID")).Trim
                    If Not strPgID.StartsWith(m_aryTitleMenuGrp(i, 0), StringComparison.Ordinal) Then Continue For
                    Dim intKbn As Integer = CInt(dr("KYOKA_KBN_Login"))
                    If intKbn = -1 Then intKbn = If(IsDBNull(dr("KYOKA_KBN")), 0, CInt(dr("KYOKA_KBN")))
                    If gstrInpMan <> C_KENGEN_ADMIN_TAN AndAlso Not FK01_Kengen_CanUse(intKbn) Then Continue For
                    miGrp.DropDownItems.Add(New ToolStripMenuItem With {.Text = NzStr(dr("PG_NM")).Trim, .Tag = strPgID})
                Next
                If miGrp.DropDownItems.Count > 0 Then PI_Menu.Items.Add(miGrp)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_SetTitleMenu", gstrPgNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables every item of PI_Menu (at any depth) whose text is PI_Text.
    ''' </summary>
    Public Sub FK01_SetMenuItemEnable(ByVal PI_Menu As ToolStrip, ByVal PI_Text As String, ByVal PI_Enabled As Boolean)
        If PI_Menu Is Nothing Then Exit Sub
        SetMenuItemEnable(PI_Menu.Items, PI_Text, PI_Enabled)
    End Sub

    Private Sub SetMenuItemEnable(ByVal PI_Items As ToolStripItemCollection, ByVal PI_Text As String, ByVal PI_Enabled As Boolean)
        For Each itm As ToolStripItem In PI_Items
            If itm.Text = PI_Text Then itm.Enabled = PI_Enabled
            Dim mi As ToolStripMenuItem = TryCast(itm, ToolStripMenuItem)
            If mi IsNot Nothing AndAlso mi.HasDropDownItems Then SetMenuItemEnable(mi.DropDownItems, PI_Text, PI_Enabled)
        Next
    End Sub

    ''' <summary>
    ''' Starts program PI_PgID (FkHb_&lt;PG_ID&gt;.exe in gstrExeDirNm) with the start arguments
    ''' company, login, terminal and terminal name, as the main menu does: a screen of it already
    ''' shown on this terminal is brought to the front instead; a start that another terminal's
    ''' program blocks is refused with a message; the registration is undone when the start
    ''' fails. Messages are shown here. Returns 0 when started or brought to the front, 1 when
    ''' blocked, -255 on error.
    ''' </summary>
    Public Function FK01_OpenPg(ByVal PI_PgID As String) As Integer
        Dim strErrMsg As String = ""
        Dim blnEntry As Boolean = False
        FK01_OpenPg = -255
        Try
            PI_PgID = Trim(PI_PgID)
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", ds, "", PI_PgID)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    strErrMsg = "プログラム情報が見つかりません。（プログラムID[" & PI_PgID & "]）"
                    Exit Try
                Case Else
                    strErrMsg = "プログラムマスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Exit Try
            End Select
            Dim strPgNm As String = NzStr(ds.Tables(0).Rows(0)("PG_NM")).Trim

            '既に表示中なら最前面へ
            Dim hWnd As IntPtr = IntPtr.Zero
            Select Case FK01_FncCheckHyojiPG(PI_PgID, hWnd, strErrMsg)
                Case C_PG_HYOJI
                    If FK01_FncToTopGamen(hWnd, strErrMsg) = 0 Then FK01_OpenPg = 0
                    Exit Try
                Case 0
                Case Else
                    Exit Try
            End Select

            Dim strExe As String = Path.Combine(gstrExeDirNm, "FkHb_" & PI_PgID & ".exe")
            If Not File.Exists(strExe) Then
                strErrMsg = "プログラム（" & strExe & "）が見つかりません。"
                Exit Try
            End If

            '起動登録
            Dim strTanmatuNm As String = "", strUsePgNm As String = "", blnDouble As Boolean = False
            Select Case FK01_FncEntry_PGID(PI_PgID, strTanmatuNm, strUsePgNm, strErrMsg, blnDouble)
                Case 0
                    blnEntry = True
                Case Is > 0
                    If blnDouble Then
                        strErrMsg = "『" & strUsePgNm & "』 が表示中のため、" & vbCrLf & "『" & strPgNm & "』 を起動することはできません。"
                    Else
                        strErrMsg = "他の端末（" & strTanmatuNm & "）で 『" & strUsePgNm & "』 が起動されているため、" & vbCrLf &
                                    "この端末で 『" & strPgNm & "』 を起動することはできません。"
                    End If
                    FK01_OpenPg = 1
                    Exit Try
                Case Else
                    Exit Try
            End Select

            Dim strArgs As String = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName
            If StartExe(strExe, strArgs) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。"
                Exit Try
            End If
            blnEntry = False
            FK01_WriteOpeLog("起動", strPgNm)
            FK01_OpenPg = 0
        Catch ex As Exception
            strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ex.Message
        Finally
            If blnEntry Then
                Dim strClrMsg As String = ""
                FK01_FncClear_PGID(PI_PgID, strClrMsg)
            End If
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, gstrPgNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Starts a .NET program. Under Mono on Linux an .exe is not directly executable, so it is
    ''' run by the same runtime as this program.
    ''' </summary>
    Private Function StartExe(ByVal PI_Exe As String, ByVal PI_Args As String) As Process
        Dim psi As ProcessStartInfo
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Environment.OSVersion.Platform = PlatformID.Unix Then
            Dim strRuntime As String = Process.GetCurrentProcess().MainModule.FileName
            psi = New ProcessStartInfo(strRuntime, """" & PI_Exe & """ " & PI_Args)
        Else
            psi = New ProcessStartInfo(PI_Exe, PI_Args)
        End If
        psi.UseShellExecute = False
        psi.WorkingDirectory = Path.GetDirectoryName(PI_Exe)
        Return Process.Start(psi)
    End Function

End Module
