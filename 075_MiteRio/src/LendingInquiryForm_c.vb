' Fills and drives the rental inquiry grid of LendingInquiryForm. SpdAddRow appends one formatted
' spread row per loaded record, treating a record as either a heading or a detail row, and draws a
' ■ calendar strip over the rental period columns. SubChangeMode switches panels, focus and
' function-key states, then records m_mode. Double-clicking a grid row picks one of three entry
' programs from the row's kind text, checks permission and registration through FK01, starts the
' program with the row's slip number, and polls the active-program table via ReadPgHandle until
' the program appears or about five seconds pass. F10 asks for an output path, logs the chosen
' conditions and hands the path to ExcelOut behind a progress form, while the other function-key
' overrides do nothing; each non-empty method shows its own errors in a message box from its
' Finally block.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports VBReport.Viewer
Imports VBReport.Document
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Drawing

Partial Public Class LendingInquiryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Named spread styles applied by SpdAddRow: styText to the text columns and the period
    ''' calendar, styTextRight and stySur to the quantity columns 9 to 11.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"

    Private Const C_JYU_EXENAME As String = "FkHb_D06.exe"      '見積受注起動時実行exe名

    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"      '売上入力起動時実行exe名

    Private Const C_SYU_EXENAME As String = "FkHb_D61.exe"      '修理入力起動時実行exe名

    '---- 高速化


    '**プロシージャー部 *************************************

    '***************************************************************
    '   名称：SpdAddRow
    '   機能：表示モード時データ設定処理
    '   引数：PI_Data   : データレコード
    '       ：PI_setColor   : 色設定有無
    '       ：PI_showZero   : 0表示有無
    '   戻値：0=正常終了、0以外=エラー
    '***************************************************************
    Private Function SpdAddRow(ByRef PI_Data As RentalDataLoader.OneLine,
                               ByVal PI_setColor As Boolean,
                               ByVal PI_showZero As Boolean) As Integer

        ' Appends one row for PI_Data at the bottom of m_sht and formats it. DATA_NO 0 marks a
        ' heading row, which gets a merged slip-number cell and an uneditable tag; any other
        ' number becomes a detail row with dates, quantities and a per-kind colour. Returns 0 on
        ' success, including when the row is skipped, and -255 after showing a message if any cell
        ' access throws; rows already added stay in the sheet.
        Dim w_ErrMsg As String = ""
        Dim w_RtnCode As Integer = -255
        Dim w_CurRow As Integer
        Dim w_KasiStartCol As Integer
        Dim w_KasiEndCol As Integer
        Dim w_i As Integer

        Try
            ''明細消去指定の場合は見出行以外は設定しない。
            If MDL_LG03_Main.m_Joken.Meisai <> 1 OrElse PI_Data.DATA_NO = 0 Then

                ' A row is built only when Meisai is not 1 or the record is a heading, so Meisai =
                ' 1 lists just heading rows. Calendar columns start at C_DSN_KIKAN_START_COL and
                ' run for m_kikanList.Count columns: with a start of 12 and 31 periods they are 12
                ' to 42, and KASI_FL index 0 maps to column 12.
                w_KasiStartCol = C_DSN_KIKAN_START_COL                      ''見出し後のカウントスタート値
                w_KasiEndCol = C_DSN_KIKAN_START_COL + RentalDataLoader.m_kikanList.Count - 1                      ''見出し後のカウントエンド値

                ' The row is always appended at the end, so records must be added in display
                ' order; w_CurRow then indexes the new last row.
                m_sht.AddRows(m_sht.RowCount, 1)                    ''データを設定する行を追加する
                w_CurRow = m_sht.RowCount - 1

                ' Style and alignment are set here for both row kinds; the heading branch below
                ' then restyles its whole row.
                m_sht.Cells(w_CurRow, 1, w_CurRow, 8).StyleName = C_STYLENAME_TEXT
                m_sht.Cells(w_CurRow, w_KasiStartCol, w_CurRow, w_KasiEndCol).StyleName = C_STYLENAME_TEXT          ''貸出期間

                m_sht.Cells(w_CurRow, 1, w_CurRow, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                m_sht.Cells(w_CurRow, 5, w_CurRow, 8).HorizontalAlignment = CellHorizontalAlignment.Center
                m_sht.Cells(w_CurRow, w_KasiStartCol, w_CurRow, w_KasiEndCol).HorizontalAlignment = CellHorizontalAlignment.Center

                m_sht.Cells(w_CurRow, 9, w_CurRow, 11).StyleName = C_STYLENAME_TEXT_RIGHT
                m_sht.Cells(w_CurRow, 9, w_CurRow, 11).StyleName = C_STYLENAME_SUR

                ''見出し行の場合
                If PI_Data.DATA_NO = 0 Then

                    ' A heading row is restyled across every column and tagged UnEditable_Skip
                    ' through SpdComm's cell-state values.
                    m_sht.Cells(w_CurRow, 0, w_CurRow, m_sht.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    m_sht.Cells(w_CurRow, 0, w_CurRow, m_sht.ColumnCount - 1).Tag = SpdComm.genmCellState.UnEditable_Skip

                    ''スタイル変更
                    If MDL_LG03_Main.m_Joken.Meisai = 0 Then
                        ' Only with Meisai = 0 does the heading get the YellowGreen background;
                        ' with Meisai = 1, where only headings are listed, it keeps the style's
                        ' background.
                        m_sht.Cells(w_CurRow, 0, w_CurRow, m_sht.ColumnCount - 1).BackColor = System.Drawing.Color.YellowGreen
                    End If
                    m_sht.Cells(w_CurRow, 0, w_CurRow, m_sht.ColumnCount - 1).ForeColor = System.Drawing.Color.Black

                    ' The slip number in column 1 spans columns 1 to 11, so the heading text is
                    ' not cut at the column border.
                    m_sht.Cells(w_CurRow, 1).ColumnSpan = 11

                    m_sht.Cells(w_CurRow, w_KasiStartCol, w_CurRow, w_KasiEndCol).HorizontalAlignment = CellHorizontalAlignment.Center
                    ' A heading's number is 0; the double-click handler treats a zero number as
                    ' nothing to open.
                    m_sht.Cells(w_CurRow, 0).Value = PI_Data.DATA_NO
                    m_sht.Cells(w_CurRow, 1).Text = PI_Data.SlipNumber
                    ''作表区分、商品、適用、見出しカレンダー
                    For w_i = w_KasiStartCol To w_KasiEndCol
                        ' A zero flag leaves the day blank: with PI_showZero the cell is
                        ' explicitly cleared, otherwise it is left as it is. Any other flag value
                        ' draws ■.
                        If PI_Data.KASI_FL(w_i - w_KasiStartCol) = 0 Then
                            If PI_showZero = True Then
                                m_sht.Cells(w_CurRow, w_i).Value = ""
                            End If
                        Else
                            m_sht.Cells(w_CurRow, w_i).Value = "■"
                        End If
                    Next w_i

                Else
                    ''見出し行の場合以外

                    m_sht.Cells(w_CurRow, enmCol.DataNo).Value = PI_Data.DATA_NO
                    ' DATA_SYU holds the kind text, such as 受残 or 貸中, which drives both the row
                    ' colour below and the program chosen on double-click.
                    m_sht.Cells(w_CurRow, enmCol.DataSyu).Text = PI_Data.DATA_SYU        ''作表区分
                    m_sht.Cells(w_CurRow, enmCol.DenNo).Text = PI_Data.SlipNumber

                    ' GroupByCustomer 0 puts the customer code and name in the Cd/Nm columns; any
                    ' other value puts the item code and name there.
                    If MDL_LG03_Main.m_Joken.GroupByCustomer = 0 Then           ''得意先別にて集約する場合
                        m_sht.Cells(w_CurRow, enmCol.Cd).Text = PI_Data.TOKSK_CD
                        m_sht.Cells(w_CurRow, enmCol.Nm).Text = PI_Data.TOKSK_NM
                    Else
                        m_sht.Cells(w_CurRow, enmCol.Cd).Text = PI_Data.ItemCode
                        m_sht.Cells(w_CurRow, enmCol.Nm).Text = PI_Data.ItemName
                    End If

                    ' All three dates pass through Com06_DayFmt for display.
                    m_sht.Cells(w_CurRow, enmCol.HaitYmd).Text = Com06.Com06_DayFmt(PI_Data.HAIT_YMD)
                    m_sht.Cells(w_CurRow, enmCol.EndYmd).Value = Com06.Com06_DayFmt(PI_Data.MEI_END_YMD)
                    m_sht.Cells(w_CurRow, enmCol.HenkYmd).Value = Com06.Com06_DayFmt(PI_Data.HENK_YMD)
                    m_sht.Cells(w_CurRow, enmCol.SoukoRm).Value = PI_Data.SOUKO_RM
                    ' Quantities are written as strings formatted with FK01.gstrFmtSurSyosuDisp,
                    ' so these cells hold text rather than numbers.
                    m_sht.Cells(w_CurRow, enmCol.Sur).Value = PI_Data.Quantity.ToString(FK01.gstrFmtSurSyosuDisp)
                    m_sht.Cells(w_CurRow, enmCol.SumiSur).Value = PI_Data.SUMI_SUR.ToString(FK01.gstrFmtSurSyosuDisp)
                    m_sht.Cells(w_CurRow, enmCol.ZanSur).Value = PI_Data.RemainingQuantity.ToString(FK01.gstrFmtSurSyosuDisp)

                    ''表示位置を設定する
                    m_sht.Cells(w_CurRow, enmCol.DataSyu).HorizontalAlignment = CellHorizontalAlignment.Center
                    m_sht.Cells(w_CurRow, enmCol.DenNo).HorizontalAlignment = CellHorizontalAlignment.Left
                    m_sht.Cells(w_CurRow, enmCol.Cd).HorizontalAlignment = CellHorizontalAlignment.Left
                    m_sht.Cells(w_CurRow, enmCol.Nm).HorizontalAlignment = CellHorizontalAlignment.Left
                    m_sht.Cells(w_CurRow, enmCol.HaitYmd).HorizontalAlignment = CellHorizontalAlignment.Center
                    m_sht.Cells(w_CurRow, enmCol.EndYmd).HorizontalAlignment = CellHorizontalAlignment.Center
                    m_sht.Cells(w_CurRow, enmCol.HenkYmd).HorizontalAlignment = CellHorizontalAlignment.Center
                    m_sht.Cells(w_CurRow, enmCol.SoukoRm).HorizontalAlignment = CellHorizontalAlignment.Center

                    '見出し行の場合以外
                    Select Case PI_Data.DATA_SYU
                        ' Rental kinds colour columns 1 to 11, but the repair kinds 修予, 修中 and 修済
                        ' colour only columns 1 to 8. A kind not listed here keeps the style's
                        ' colour.
                        Case "受残"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 11).ForeColor = MDL_LG03_Main.m_colorJyuZan
                        Case "予"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 11).ForeColor = MDL_LG03_Main.m_colorYoyaku
                        Case "見"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 11).ForeColor = MDL_LG03_Main.m_colorMitumori
                        Case "貸中"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 11).ForeColor = MDL_LG03_Main.m_colorKasi
                        Case "返済"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 11).ForeColor = MDL_LG03_Main.m_colorSumi
                        Case "修予"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 8).ForeColor = MDL_LG03_Main.m_colorSyuYoyaku
                        Case "修中"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 8).ForeColor = MDL_LG03_Main.m_colorSyu
                        Case "修済"
                            m_sht.Cells(w_CurRow, 1, w_CurRow, 8).ForeColor = MDL_LG03_Main.m_colorSyuSumi
                    End Select

                    ''作表区分、商品、適用、見出しカレンダー
                    For w_i = w_KasiStartCol To w_KasiEndCol
                        If PI_Data.KASI_FL(w_i - w_KasiStartCol) = 0 Then
                            If PI_showZero = True Then
                                m_sht.Cells(w_CurRow, w_i).Value = ""
                            End If
                        Else
                            ' Each filled calendar day takes the same per-kind colour as its row,
                            ' including for the repair kinds whose quantity columns stay
                            ' uncoloured.
                            m_sht.Cells(w_CurRow, w_i).Value = "■"

                            Select Case PI_Data.DATA_SYU
                                Case "受残"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorJyuZan
                                Case "予"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorYoyaku
                                Case "見"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorMitumori
                                Case "貸中"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorKasi
                                Case "返済"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorSumi
                                Case "修予"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorSyuYoyaku
                                Case "修中"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorSyu
                                Case "修済"
                                    m_sht.Cells(w_CurRow, w_i).ForeColor = MDL_LG03_Main.m_colorSyuSumi
                            End Select
                        End If
                    Next w_i

                End If

            End If

            ' Also reached when the Meisai filter skips the row, so a skip counts as success.
            w_RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                            st.GetMethod().ReflectedType.ToString() & vbCrLf &
                            st.GetMethod().Name
        Finally
            ' The message appears only when the Catch filled w_ErrMsg.
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return w_RtnCode

    End Function

    '***************************************************************
    '   名称：SubChangeMode
    '   機能：初期起動時画面表示区分処理
    '   機能：初期起動時各業務パネルの状態を制御する処理
    '***************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets panel visibility, focus and the F5 to F11 button states for the requested mode.
        ' InitErr hides pnl1 with all seven keys unusable. Init shows pnl1, hides pnl2 and focuses
        ' txtHinCd. Hyoji shows pnl2, focuses spdMain and makes only F10 usable.
        Dim w_ErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr     ''初期表示時エラー

                    'Panel
                    pnl1.Visible = False

                    'Control button
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init        ''初期表示時

                    'Panel
                    pnl1.Visible = True

                    'Control button
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtHinCd
                    pnl2.Visible = False

                Case MyMode.Hyoji       ''表示モード

                    'Control button
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' F10 is the only key enabled, matching SubF10Syori as the only function-key
                    ' override here with a body.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'Panel
                    pnl2.Visible = True
                    Me.ActiveControl = spdMain
                Case Else

                    ' An unknown mode only builds a message; no panel or button is changed.
                    w_ErrMsg = "入力パラメータが不正です。" & vbCrLf &
                                "PI_Mode = " & CStr(PI_Mode) & "  " &
                                "SubChangeModeプロシージャ"       ''引数が不正です。

            End Select

            ' m_mode is assigned after the Select, so it records the mode that was passed in.
            m_mode = PI_Mode

            ' Returning from inside Try still runs Finally, which shows any message built above.
            Return

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                            st.GetMethod().ReflectedType.ToString() & vbCrLf &
                            st.GetMethod().Name
        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '***************************************************************
    '   名称：spdMain_CellDoubleClick
    '   機能：セルダブルクリックイベント
    '   機能：見積受注入力、売上入力若しくは修理入力画面を起動する
    '***************************************************************
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Opens the entry program that matches the double-clicked row and passes it the row's slip
        ' number. The kind text picks the program: 貸中 or 返済 go to 売上入力; 修予, 修中 or 修済 go to 修理入力;
        ' anything else, including a row with no kind, goes to 見積受注入力. After the permission,
        ' display and registration checks, it starts the exe and polls ReadPgHandle until the
        ' program is registered as running.
        Dim nHwndSheet As IntPtr = IntPtr.Zero
        Dim w_ErrMsg As String = ""
        Try
            Dim w_RtnCode As Integer
            Dim w_Jyoken As String
            Dim w_den_no As Integer
            Dim w_PID As String

            ''WindowsAPI向け引数
            Dim w_PgHandle As String
            Dim w_PgID As String
            Dim w_PgName As String
            Dim w_RunPgName As String

            Dim w_Wait As Integer

            ''売上入力
            If m_sht.Cells(e.Row, enmCol.DataSyu).Text = "貸中" Or m_sht.Cells(e.Row, enmCol.DataSyu).Text = "返済" Then
                ' Without permission for the chosen program the handler returns without a message;
                ' Finally still runs.
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Uri) = False Then
                    Return
                End If

                w_PgID = C_URI_PGID
                w_PID = m_exePath_Uri
                w_PgName = "売上入力"

            ElseIf m_sht.Cells(e.Row, enmCol.DataSyu).Text = "修予" Or m_sht.Cells(e.Row, enmCol.DataSyu).Text = "修中" Or m_sht.Cells(e.Row, enmCol.DataSyu).Text = "修済" Then
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Syu) = False Then
                    Return
                End If

                w_PgID = C_SYU_PGID
                w_PID = m_exePath_Syu
                w_PgName = "修理入力"

            Else
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Jyu) = False Then
                    Return
                End If

                w_PgID = C_JYU_PGID
                w_PID = m_exePath_Jyu
                w_PgName = "見積受注入力"

            End If

            ''伝票番号セット
            w_den_no = CType(m_sht.Cells(e.Row, enmCol.DataNo).Value, Integer)

            ' A zero number, as written for heading rows, ends without starting anything; this
            ' check comes after the permission check.
            If w_den_no = 0 Then
                Exit Try
            End If

            ' Input is blocked and the wait cursor shown until Finally restores both.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ''条件
            w_Jyoken = FK01.gstrKaiCd & " " &
                        FK01.gstrInpMan & " " &
                        FK01.gstrTanmatu & " " &
                        FK01.gstrTanmatuName & " " &
                        "0 " &
                        "即時修正 " &
                        w_den_no

            '''' 起動可否チェック処理
            w_RtnCode = FK01.FK01_FncCheckHyojiPG(w_PgID, nHwndSheet, w_ErrMsg)
            ' A negative result ends with whatever message the check placed in w_ErrMsg. A result
            ' of 15 means the target is already displayed, so it is not started again.
            If w_RtnCode < 0 Then     ''エラーを戻す
                Exit Try

            ElseIf w_RtnCode = 15 Then       ''自画面での表示中は起動させない
                MessageBox.Show(w_PgName & "は表示中です。先に閉じてください",
                                 C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try

            End If

            ''起動登録
            w_PgHandle = ""
            w_RunPgName = ""
            ' Registers the start under w_PgID. A positive result means another terminal holds it,
            ' and w_RunPgName names what runs there; that case replaces the message. A negative
            ' result keeps the function's own message.
            w_RtnCode = FK01.FK01_FncEntry_PGID(w_PgID, w_PgHandle, w_RunPgName, w_ErrMsg, False)
            If w_RtnCode <> 0 Then
                If w_RtnCode > 0 Then
                    w_ErrMsg = "他の端末で" & " 『" & w_RunPgName & "』 " & "が起動されているため、" & vbCrLf _
                            & "この端末で" & " 『" & w_PgName & "』 " & "を起動することはできません。"
                End If
                Exit Try
            End If

            ' The arguments are company code, input person, terminal, terminal name, 0, 即時修正 and
            ' the slip number, joined by spaces; for slip 1234 they end with "0 即時修正 1234". A
            ' Nothing result is reported as a failed start, with any earlier message kept after
            ' the fixed text.
            If Process.Start(w_PID, w_Jyoken) Is Nothing Then
                ''起動失敗
                w_ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & w_ErrMsg
                Exit Try
            End If

            ''最大５秒待つ(@0.1秒*50回)
            w_Wait = 0
            ' Polls every 100 ms. A result of 0 ends the wait, while 15 keeps waiting for up to 50
            ' retries: the 51st result of 15 makes w_Wait 51, and the loop gives up after about
            ' 5.1 seconds without a message. Any other code ends the handler.
            Do
                ''0.1秒ごと
                System.Threading.Thread.Sleep(100)

                ''起動確認処理
                w_RtnCode = ReadPgHandle(w_PgID, w_ErrMsg)
                Select Case w_RtnCode
                    Case 0       ''起動されている
                        Exit Do

                    Case 15     ''起動待ち
                        w_Wait = w_Wait + 1
                        If w_Wait <= 50 Then
                            Continue Do
                        End If
                        ''50回を超えたらあきらめる
                        Exit Do
                    Case Else       ''閉じられている
                        ' For these codes ReadPgHandle has already shown its own message, so
                        ' w_ErrMsg is cleared to keep Finally from showing it a second time.
                        w_ErrMsg = ""
                        Exit Try
                End Select
            Loop

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                            st.GetMethod().ReflectedType.ToString() & vbCrLf &
                            st.GetMethod().Name
        Finally
            ''カーソルを砂時計からデフォルトに戻す
            Me.Enabled = True
            ' Runs on every path, including the early Returns after a failed permission check, so
            ' the form is never left disabled.
            Cursor = Cursors.Default
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************
    '   名称：ReadPgHandle
    '   機能：起動済かチェック
    '   引数：PI_PgId   プログラムID
    '       ：PO_ErrMsg エラーメッセージ
    '   戻値：0=正常終了、0以外=エラー
    '   機能：戻値　15:起動済
    '           :          0:起動中
    '           :        -1:読込みＮＧ、他
    '***************************************************************
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Checks whether PI_PgId is registered with a nonzero HWND in C14_ACTIVE_PG for this
        ' terminal and company. Returns 0 when the read succeeds with a result other than
        ' Com01Err.Inv, and 15 when ExecuteAdapter reports Com01Err.Inv, which the launch loop
        ' treats as still starting. Returns -255 for an empty ID, a failed read or an exception;
        ' in those cases it sets PO_ErrMsg and shows it itself.
        Dim w_SQL As String
        Dim w_ds As DataSet = Nothing
        Dim w_errCode As Com01Def.Com01Err
        Dim w_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            w_SQL = ""
            w_SQL = w_SQL & "SELECT HWND FROM C14_ACTIVE_PG "
            w_SQL = w_SQL & " WHERE"
            w_SQL = w_SQL & "   HWND <> 0 AND "
            ' Single quotes in each value are doubled before the value goes inside the SQL
            ' literal.
            w_SQL = w_SQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "             ''プログラムID
            w_SQL = w_SQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "    ''利用者ID
            w_SQL = w_SQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "      ''会社コード

            ''DSを生成し直す
            w_ds = New DataSet

            ''起動PGの読込
            w_errCode = FK01.gcnnMain.ExecuteAdapter(w_SQL, w_ds, "")
            ' A negative code from ExecuteAdapter is reported as a read failure.
            If w_errCode < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If w_errCode = Com01Def.Com01Err.Inv Then
                w_RtnCode = 15
                Exit Try
            End If

            w_RtnCode = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                            st.GetMethod().ReflectedType.ToString() & vbCrLf &
                            st.GetMethod().Name
        Finally
            ' Because the message is shown here, callers receive PO_ErrMsg already displayed.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return w_RtnCode

    End Function

    '***F5キー押下時処理
    Protected Overrides Sub SubF5Syori()
    End Sub

    '***F6キー押下時処理
    Protected Overrides Sub SubF6Syori()
    End Sub

    '***F8キー押下時処理
    Protected Overrides Sub SubF8Syori()
    End Sub

    '***F9キー押下時処理
    Protected Overrides Sub SubF9Syori()
    End Sub

    '***F10キー押下時処理
    Protected Overrides Sub SubF10Syori()

        ' Exports the grid to an Excel file. It picks a default path from the ini, lets the user
        ' choose the target, requires the template under FK01.gstrXlsDirNm, writes an operation
        ' log, and calls ExcelOut while a progress form is open.
        Dim w_ErrMsg As String = ""
        Dim w_DefaultXlsPath As String = ""
        Dim w_Dir As String = ""
        Dim w_Name As String = ""

        Try

            ''xlsファイル保存ダイアログを開く
            Dim w_FileName As String = ""

            ''既定PATHを得る
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                  Me.Name, "XlsPath", w_DefaultXlsPath) = 0 And
                w_DefaultXlsPath <> "" Then
                ' The XlsPath value sits in the ini section named after this form; it is split so
                ' the dialog opens in its folder with its file name.
                w_FileName = w_DefaultXlsPath

                ''PATHからファイル名を分離して持つ
                If Com05.Com05_PathSeparate(w_FileName, w_Dir, w_Name) < 0 Then
                    ''失敗した場合は無視する
                    w_Dir = FK01.gstrMyTmpDirNm
                    ' A path that cannot be split falls back to the temporary directory and the
                    ' sheet name with .xlsx.
                    w_Name = C_XLS_SHEET_NM & ".xlsx"
                End If
            Else
                ' Without an ini value, the default path becomes the temporary directory plus the
                ' sheet name with .xlsx.
                w_FileName = FK01.gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM & ".xlsx"
            End If

            ''保存先ファイルPATHを指定させる
            If Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください",
                                        w_Name,
                                        w_Dir,
                                        w_FileName,
                                        w_ErrMsg) < 0 Then
                ' A negative dialog result ends without exporting; any message it returned is
                ' shown by Finally.
                Exit Try
            End If

            ' From here until Finally, input is blocked and the wait cursor is shown.
            Me.Enabled = False
            Cursor = Cursors.WaitCursor

            ''テンプレートがなければエラー
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The message includes the full template path that was looked for.
                w_ErrMsg = "デザインファイルがありません" & vbCrLf &
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '' ローカルログ出力
            Dim w_strMsg As String = "集約: "
            ' Select Case True takes the first checked radio button in each group, so the log
            ' reads like "集約: <text>, 照会内容: <text>". If none in a group is checked, only its label
            ' is written.
            Select Case True
                Case rdoTokskBetsu.Checked
                    w_strMsg = w_strMsg & rdoTokskBetsu.Text
                Case rdoHinBetsu.Checked
                    w_strMsg = w_strMsg & rdoHinBetsu.Text
            End Select
            w_strMsg = w_strMsg & ", 照会内容: "
            Select Case True
                Case rdoKasiAll.Checked
                    w_strMsg = w_strMsg & rdoKasiAll.Text
                Case rdoKasiYotei.Checked
                    w_strMsg = w_strMsg & rdoKasiYotei.Text
                Case rdoKasiJisk.Checked
                    w_strMsg = w_strMsg & rdoKasiJisk.Text
            End Select
            ' The log records the period start, the trimmed item code and the choices above under
            ' the category エクセル.
            FK01.FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & "から, " _
                                & "商品コード: " & txtHinCd.Text.Trim & ", " _
                                & w_strMsg)

            ''処理中画面表示
            MDL_LG03_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' The progress form is held in the shared MDL_LG03_Main.m_frmSyori so Finally can
            ' close it however ExcelOut ends.
            MDL_LG03_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' ExcelOut receives the path returned through the dialog call.
            ExcelOut(w_FileName)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                            st.GetMethod().ReflectedType.ToString() & vbCrLf &
                            st.GetMethod().Name
        Finally
            ''終了メッセージ表示
            Try
                ' This inner Try swallows errors while bringing this form to the front and closing
                ' the progress form, so the form is re-enabled afterwards in every case.
                If Not (MDL_LG03_Main.m_frmSyori Is Nothing) Then
                    ''前起動オブジェクトをＡｃｔｉｖｅ化する
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LG03_Main.m_frmSyori.Close()
                    ' Clearing the shared reference makes the Nothing test above skip the close
                    ' when no progress form exists.
                    MDL_LG03_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' マウスポインタを元に戻す
            Me.Enabled = True
            Cursor = Cursors.Default
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***F11キー押下時処理
    Protected Overrides Sub SubF11Syori()
    End Sub
End Class
