' Drives a slip lookup form: it switches the panel, the grid and the F5–F11 keys by mode, launches
' a separate entry program for the slip under a double-clicked grid cell, exports the grid to
' Excel on F11, and normalizes the slip number and date range boxes. A double click works out the
' slip type and number from the cell and checks view permission. It then makes sure the target
' program is neither on display nor held by another terminal, starts the executable with a
' space-separated argument line, and polls ReadPgHandle until the new program has registered a
' window handle. The long handlers disable the form while they work and re-enable it in Finally,
' collecting one message that a warning box shows at the end. The checked radio button among
' radJyu, radUri, radHtu and radSir decides which slip type the lookups, the number padding, the
' log text and the first grid block follow.
Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001




    ''' <summary>
    ''' モード設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Stays empty unless the mode is unrecognized or an exception occurs; Finally shows a
        ' warning only when it holds text.
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                ' InitErr and Init disable the same seven keys, F5 through F11, and differ only in
                ' whether pnl1 is shown.
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Hyoji leaves F11, which runs the export in SubF11Syori, as the only enabled key
                ' among F5–F11, and shows spdMain with focus so it can be used from the keyboard
                ' at once.
                Case MyMode.Hyoji

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.spdMain.Visible = True

                    Me.ActiveControl = Me.spdMain

                ' An unknown value only produces a warning that names its numeric value; no
                ' control is changed.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf _
                           & "PI_Mode = " & CInt(PI_Mode) _
                           & "  SubChangeModeプロシージャ"
            End Select

            ' m_mode is set after the Select, so it records whatever value was passed in,
            ' including one that fell to Case Else.
            m_mode = PI_Mode


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.NewLine _
                   & ControlChars.NewLine _
                   & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                   & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレットドブルクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        ' Filled by the FK01 calls or by an exception and shown once in Finally; a path that must
        ' stay silent clears it before exiting.
        Dim strMsg As String = ""
        ' Assigned from cell text by implicit conversion, so non-numeric text throws, and the
        ' exception message is what gets shown.
        Dim nDenNo As Integer
        Dim strHandle As IntPtr
        Dim nRet As Integer

        Dim strPgId As String = ""

        Dim strExeNm As String = ""

        Dim strParam As String
        Dim strHyojiPgmNm As String = ""

        Dim strHyojiPtn As String = ""

        Dim strMenbersName As String = ""

        Try

            ' The grid holds side-by-side blocks of columns: 0–9 follow the checked radio button,
            ' 10–18 open 受注入力, 19–27 売上入力, 28–36 発注入力, and 37 onward 仕入入力; each block's first
            ' column holds its slip number. Example: a double click in column 22 falls in 19–27,
            ' reads column 19 and launches 売上入力.
            Select Case True
                ' In the first block the slip number is in column 0 and the program depends on the
                ' checked radio button; if none is checked, no program is chosen here.
                Case (e.Column < 10)
                    Select Case True
                        Case radJyu.Checked
                            ' Each branch first checks view permission for that slip type's
                            ' permission code and exits silently when it is denied, then exits on
                            ' a blank key cell so empty rows do nothing.
                            If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then Exit Sub

                            If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then Exit Sub

                            nDenNo = spdMain.ActiveSheet.Cells(e.Row, 0).Text

                            strPgId = C_JYU_PGID

                            strHyojiPgmNm = "受注入力"

                            Call Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, strExeNm)

                        Case radUri.Checked
                            If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then Exit Sub

                            If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then Exit Sub

                            nDenNo = spdMain.ActiveSheet.Cells(e.Row, 0).Text

                            strPgId = C_URI_PGID

                            strHyojiPgmNm = "売上入力"

                            Call Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, strExeNm)

                        Case radHtu.Checked
                            If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Htu) = False Then Exit Sub

                            If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then Exit Sub

                            nDenNo = spdMain.ActiveSheet.Cells(e.Row, 0).Text

                            strPgId = C_HTU_PGID

                            strHyojiPgmNm = "発注入力"

                            Call Com05_PathBuild(FK01.gstrExeDirNm, C_HTU_EXENAME, strExeNm)

                        Case radSir.Checked
                            If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then Exit Sub

                            If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then Exit Sub

                            nDenNo = spdMain.ActiveSheet.Cells(e.Row, 0).Text

                            strPgId = C_SIR_PGID

                            strHyojiPgmNm = "仕入入力"

                            Call Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, strExeNm)

                    End Select

                Case (e.Column >= 10 And e.Column < 19)
                    If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then Exit Sub

                    If spdMain.ActiveSheet.Cells(e.Row, 10).Text = "" Then Exit Sub

                    nDenNo = spdMain.ActiveSheet.Cells(e.Row, 10).Text

                    strPgId = C_JYU_PGID

                    strHyojiPgmNm = "受注入力"

                    Call Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, strExeNm)

                Case (e.Column >= 19 And e.Column < 28)
                    If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then Exit Sub

                    If spdMain.ActiveSheet.Cells(e.Row, 19).Text = "" Then Exit Sub

                    nDenNo = spdMain.ActiveSheet.Cells(e.Row, 19).Text

                    strPgId = C_URI_PGID

                    strHyojiPgmNm = "売上入力"

                    Call Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, strExeNm)

                Case (e.Column >= 28 And e.Column < 37)
                    If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Htu) = False Then Exit Sub

                    If spdMain.ActiveSheet.Cells(e.Row, 28).Text = "" Then Exit Sub

                    nDenNo = spdMain.ActiveSheet.Cells(e.Row, 28).Text

                    strPgId = C_HTU_PGID

                    strHyojiPgmNm = "発注入力"

                    Call Com05_PathBuild(FK01.gstrExeDirNm, C_HTU_EXENAME, strExeNm)

                ' Case Else covers column 37 and every column beyond, reading the slip number from
                ' column 37.
                Case Else
                    If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then Exit Sub

                    If spdMain.ActiveSheet.Cells(e.Row, 37).Text = "" Then Exit Sub

                    nDenNo = spdMain.ActiveSheet.Cells(e.Row, 37).Text

                    strPgId = C_SIR_PGID

                    strHyojiPgmNm = "仕入入力"

                    Call Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, strExeNm)

            End Select

            ' The form stays disabled during launch and polling; Finally re-enables it and
            ' restores the cursor on every exit path, including the Exit Sub statements inside
            ' Try.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Argument line of seven space-separated values: company code, input user, terminal,
            ' terminal name, a literal 0, the literal 即時修正, and the slip number. Example: slip
            ' 1234 makes the last token 1234.
            strParam = FK01.gstrKaiCd _
                     & " " & FK01.gstrInpMan _
                     & " " & FK01.gstrTanmatu _
                     & " " & FK01.gstrTanmatuName _
                     & " " & "0" _
                     & " " & "即時修正" _
                     & " " & CStr(nDenNo)

            ' A negative result exits with whatever message the check placed in strMsg; 15 means
            ' the target program is already on display, so a fixed warning replaces the launch.
            nRet = FK01.FK01_FncCheckHyojiPG(strPgId, strHandle, strMsg)
            If nRet < 0 Then
                Exit Sub
            ElseIf nRet = 15 Then
                MessageBox.Show(strHyojiPgmNm + "は表示中です。先に閉じてください", _
                                C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Registers the program ID before starting it. A positive result means another
            ' terminal holds it, and strMenbersName names that program in the message; a negative
            ' result keeps the call's own message.
            nRet = FK01.FK01_FncEntry_PGID(strPgId, strHyojiPtn, strMenbersName, strMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    strMsg = "他の端末で 『" + strMenbersName + "』 が起動されているため、" + vbCrLf & _
                             "この端末で 『" + strHyojiPgmNm + "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start returns Nothing when no new process was started; the failure text is
            ' put in front of any message already present.
            If System.Diagnostics.Process.Start(strExeNm, strParam) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" + vbCrLf & strMsg
                Exit Sub
            End If

            ' Waits for the started program to register a nonzero window handle for this program
            ' ID, terminal and company. Each pass sleeps 100 ms, and a result of 15 means not yet.
            ' After the 51st consecutive 15, about five seconds in, the loop gives up without a
            ' message.
            Dim nCount As Integer = 0
            Do
                System.Threading.Thread.Sleep(100)
                ' On results 0 and 15 ReadPgHandle hands back an empty message through strMsg, so
                ' a normal exit from the loop shows nothing.
                nRet = ReadPgHandle(strPgId, strMsg)

                Select Case nRet

                    Case 0
                        Exit Do
                    Case 15
                        nCount = nCount + 1
                        If nCount <= 50 Then
                            'OK
                        Else
                            Exit Do
                        End If
                    Case Else
                        ' ReadPgHandle has already shown its own warning, so the text is cleared
                        ' to keep Finally from showing a second box.
                        strMsg = ""
                        Exit Sub
                End Select

            Loop

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.NewLine _
                   & ControlChars.NewLine _
                   & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                   & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' PGハンドル取得
    ''' </summary>
    ''' <param name="PI_PgId">【 I/ 】プログラムID</param>
    ''' <param name="PO_ErrMsg">【O /】エラーの場合エラーメッセージ</param>
    ''' <returns> 0:正常終了
    '''          15:該当するデータなし
    '''          それ以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String _
                                  , ByRef PO_ErrMsg As String _
                                 ) As Integer

        Dim cErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        ' -255 is returned for a blank program ID, a failed read or an exception; only the two
        ' success paths overwrite it.
        Dim nRet As Integer = -255

        Try

            PO_ErrMsg = ""
            ' PI_PgId is passed ByVal, so trimming changes only the local copy used in the query.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            ' Selects rows with a nonzero handle for this program ID on the current terminal and
            ' company; single quotes in each value are doubled so they stay inside the SQL string
            ' literals.
            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' ExecuteAdapter reports a Com01Err code: negative values are read failures, Inv is
            ' treated as no matching row and mapped to 15, and any other value counts as found.
            ' The HWND value itself is never read.
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If cErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If cErr = Com01Def.Com01Err.Inv Then
                nRet = 15
                Exit Try
            End If
            nRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine _
                      & ControlChars.NewLine _
                      & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                      & st.GetMethod.Name
        Finally
            ' The function shows its own warning for any error, so a caller such as the
            ' double-click polling loop clears the returned text instead of showing it again.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return nRet

    End Function


    ''' <summary>
    ''' F5処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' F6処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub


    ''' <summary>
    ''' F8処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' F9処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' F10処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

    End Sub

    ''' <summary>
    ''' F11処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        ' Shown in Finally; it is set for an empty grid, by SetExceDirectOut, or by an exception.
        Dim strMsg As String = ""

        Try

            ' An empty grid stops the export before the log is written or the form is disabled;
            ' Finally still runs.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            ' The operation log records the checked slip type's caption and the current text of
            ' the number and date range boxes, as typed.
            Select Case True
                Case radJyu.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " + radJyu.Text + ", 伝票No: " + txtDenNoFr.Text + " ～ " + txtDenNoTo.Text + ", 伝票日付: " + txtDenYmdFr.Text + " ～ " + txtDenYmdTo.Text)
                Case radUri.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " + radUri.Text + ", 伝票No: " + txtDenNoFr.Text + " ～ " + txtDenNoTo.Text + ", 伝票日付: " + txtDenYmdFr.Text + " ～ " + txtDenYmdTo.Text)
                Case radHtu.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " + radHtu.Text + ", 伝票No: " + txtDenNoFr.Text + " ～ " + txtDenNoTo.Text + ", 伝票日付: " + txtDenYmdFr.Text + " ～ " + txtDenYmdTo.Text)
                Case radSir.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " + radSir.Text + ", 伝票No: " + txtDenNoFr.Text + " ～ " + txtDenNoTo.Text + ", 伝票日付: " + txtDenYmdFr.Text + " ～ " + txtDenYmdTo.Text)
            End Select


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '出力条件の設定
            m_prtJoken.Length = 0

            ' The printed conditions come from MDL_LU54_Main.m_Joken, not from the boxes the log
            ' above reads, so the two can differ. The builder is emptied just above, so each
            ' export starts fresh. Dates pass through Com06_DayFmt, and numbers are copied as they
            ' are.
            Select Case MDL_LU54_Main.m_Joken.Tyohyo
                Case MDL_LU54_001.TaisyoSyu.Jyu
                    m_prtJoken.AppendLine("受注No: " + MDL_LU54_Main.m_Joken.DenNoFr + "～" + MDL_LU54_Main.m_Joken.DenNoTo + " ")
                    m_prtJoken.AppendLine("受注日: " + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) + "～" + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) + " ")

                Case MDL_LU54_001.TaisyoSyu.Htu
                    m_prtJoken.AppendLine("発注No: " + MDL_LU54_Main.m_Joken.DenNoFr + "～" + MDL_LU54_Main.m_Joken.DenNoTo + " ")
                    m_prtJoken.AppendLine("発注日: " + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) + "～" + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) + " ")

                Case MDL_LU54_001.TaisyoSyu.Uri
                    m_prtJoken.AppendLine("売上No: " + MDL_LU54_Main.m_Joken.DenNoFr + "～" + MDL_LU54_Main.m_Joken.DenNoTo + " ")
                    m_prtJoken.AppendLine("売上日: " + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) + "～" + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) + " ")

                Case MDL_LU54_001.TaisyoSyu.Sir
                    m_prtJoken.AppendLine("仕入No: " + MDL_LU54_Main.m_Joken.DenNoFr + "～" + MDL_LU54_Main.m_Joken.DenNoTo + " ")
                    m_prtJoken.AppendLine("仕入日: " + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) + "～" + Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) + " ")

            End Select

            ' Writes the grid and the condition text under C_XLS_SHEET_NM_MEI; any message it
            ' returns through strMsg is shown in Finally.
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM_MEI, spdMain, m_prtJoken, strMsg)


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.NewLine _
                   & ControlChars.NewLine _
                   & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                   & st.GetMethod.Name
        Finally
            Try
                ' If MDL_LU54_Main.m_frmSyori holds a form, this form is brought to the front,
                ' that form is closed and the reference is cleared. Any exception here is
                ' swallowed so the re-enabling below still runs.
                If Not MDL_LU54_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU54_Main.m_frmSyori.Close()
                    MDL_LU54_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' テキストボックス値エンター時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated

        With txtDenYmdFr

            'To < Fromならば、Toを Fromと同値にする
            With txtDenYmdTo
                ' Compares trimmed strings in character order. An empty To sorts before any
                ' non-empty From and therefore receives From's text.
                If Trim(.Text) < Trim(txtDenYmdFr.Text) Then
                    .Text = txtDenYmdFr.Text
                End If
            End With

        End With
    End Sub


    ''' <summary>
    ''' 伝票番号参照時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening

        ' Cancels the control's own drop-down and opens the slip lookup instead by replaying an F4
        ' key press through txtDenNo_KeyDown with the same sender.
        CType(e, System.ComponentModel.CancelEventArgs).Cancel = True
        txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

    ''' <summary>
    ''' 伝票番号キーダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown
        Dim strMsg As String = ""

        Try
            'Ctrl_Textbox拡張コントロールの取得
            Dim txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)

            ' Read-only boxes open no lookup.
            If txt.ReadOnly = True Then Exit Sub

            ' The lookup type follows the checked radio button; with none checked, the key passes
            ' through unhandled.
            Select Case True
                Case radJyu.Checked
                    Dim typThisData As New List(Of FK03Jyu.gtypFK03Jyu)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            ' Marking the key handled keeps Space from being typed into the box;
                            ' EndSansyo runs before ShowSansyo for each lookup type.
                            e.Handled = True
                            FK03Jyu.EndSansyo()

                            ' A return of 0 counts as a selection, and the number from the first
                            ' selected row is written into whichever box raised the event.
                            If FK03Jyu.ShowSansyo(Me, typThisData, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, _
                                               False, False, _
                                               FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                                txt.Text = typThisData.Item(0).JYU_NO
                            End If
                    End Select

                Case radHtu.Checked
                    Dim typThisData As New List(Of FK03Htu.gtypFK03Htu)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            e.Handled = True
                            FK03Htu.EndSansyo()

                            If FK03Htu.ShowSansyo(Me, typThisData, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, 6, _
                                               False, False, _
                                               FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse) = 0 Then
                                txt.Text = typThisData.Item(0).HTU_NO
                            End If
                    End Select

                Case radUri.Checked
                    Dim typThisData As New List(Of FK03Uri.gtypFK03Uri)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            e.Handled = True
                            FK03Uri.EndSansyo()

                            If FK03Uri.ShowSansyo(Me, typThisData, FK03Uri.genmFK03InitialCond_KeijoFl.Any, _
                                               False, False, _
                                               FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse) = 0 Then
                                ' The sales and purchase lookups both return the number in DEN_NO,
                                ' unlike JYU_NO and HTU_NO above.
                                txt.Text = typThisData.Item(0).DEN_NO
                            End If
                    End Select

                Case radSir.Checked
                    Dim typThisData As New List(Of FK03Sir.gtypFK03Sir)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            e.Handled = True
                            FK03Sir.EndSansyo()

                            If FK03Sir.ShowSansyo(Me, typThisData, FK03Sir.genmFK03InitialCond_KeijoFl.Any, _
                                               False, False, _
                                               FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse) = 0 Then
                                txt.Text = typThisData.Item(0).DEN_NO
                            End If
                    End Select
            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.NewLine _
                   & ControlChars.NewLine _
                   & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                   & st.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Normalizes the From slip number and keeps To from sorting before it.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        txtDenNoFr.Text = Trim(txtDenNoFr.Text)


        Select Case True

            Case radJyu.Checked
                ' For 受注 and 発注 the number is right-aligned to nine characters with leading
                ' spaces, so text order matches numeric order for numbers of up to nine digits.
                ' "123" becomes six spaces followed by 123 and sorts below "1234" padded the same
                ' way. A blank box becomes nine spaces, and the other slip types are only trimmed.
                txtDenNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoFr.Text)
            Case radHtu.Checked
                txtDenNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoFr.Text)
        End Select

        'To < Fromならば、Toを Fromと同値にする
        If txtDenNoTo.Text < txtDenNoFr.Text Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Pads To the same way as From but does not compare the range; only leaving From enforces To
    ''' not below From.
    ''' </summary>
    Private Sub txtDenNoTo_Validated(sender As Object, e As EventArgs) Handles txtDenNoTo.Validated

        txtDenNoTo.Text = Trim(txtDenNoTo.Text)


        'ゼロサプレス対応
        Select Case True
            Case radJyu.Checked
                txtDenNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoTo.Text)
            Case radHtu.Checked
                txtDenNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoTo.Text)
        End Select

    End Sub

End Class
