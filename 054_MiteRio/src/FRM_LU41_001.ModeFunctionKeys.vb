' Switches this sales-analysis form between modes by showing panels and enabling or disabling the
' F5–F11 buttons, turns Enter into a focus move in the two period boxes, and exports the current
' result to an Excel file on F10. SubChangeMode sets the controls for a mode and then stores it in
' m_mode. The F10 export depends on state set elsewhere: m_Joken for the report type and
' aggregation target, m_ds for the data, and the two charts for the ranking report. Both routines
' collect any error into one message string and show it once from their Finally block under the
' same caption.
Option Strict Off
Option Explicit On

Imports System.IO
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Public Class FRM_LU41_001
    Inherits FRM_COM01_001

    '1.モード

    ''' <summary>
    ''' モードの変更
    ''' </summary>
    ''' <param name="PI_Mode">モード</param>
    ''' <remarks>
    ''' ・モードの変更を行う
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' cFncNm appears only in the message built for an unknown mode.
        Const cFncNm As String = "SubChangeMode"
        ' An empty wMsg means success; the Finally block shows a box only when it is non-empty, so
        ' the Case Else path and the Catch path both report through it.
        Dim wMsg As String = ""

        Try

            Select Case PI_Mode
                ' When initialisation failed, pnl1 is hidden and F5–F11 are all disabled, leaving
                ' nothing to run.
                Case MyMode.InitErr                 '初期化失敗

                    pnl1.Visible = False

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' The initial mode shows pnl1 but keeps F5–F11 disabled.
                Case MyMode.Init                    '初期モード

                    pnl1.Visible = True

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' Display mode enables only F10, the only F-key override in this file with a body;
                ' it shows tabMain and spdMain and moves focus to the grid.
                Case MyMode.Hyoji
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    tabMain.Visible = True
                    spdMain.Visible = True

                    Me.ActiveControl = spdMain

                ' An unknown mode changes no controls, but it is still stored in m_mode after the
                ' Select, alongside the message.
                Case Else
                    '上記以外

                    wMsg = "入力パラメータが不正です。" + vbNewLine
                    wMsg &= "PI_Mode = " & PI_Mode & "  " & cFncNm & "プロシージャ"

            End Select

            '2.モード退避
            m_mode = PI_Mode
        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is this method, so the message names this class and
            ' method rather than where the exception was raised. On this path m_mode keeps its
            ' previous value.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine
            wMsg &= sf.GetMethod().ReflectedType.ToString & vbNewLine
            wMsg &= sf.GetMethod.Name

        Finally

            If wMsg <> "" Then
                MessageBox.Show(wMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '入力　イベント（Enterキーでタブキー）

    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKikanFr.KeyDown, txtKikanTo.KeyDown
        ' Enter becomes a focus move only when the active control's dropdown is not open, so Enter
        ' inside an open dropdown still reaches that dropdown.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso e.KeyCode = Keys.Enter Then
            Select Case Me.ActiveControl.Name
                ' Handled = True stops further processing of the Enter key; SelectNextControl then
                ' moves forward through tab stops, including nested controls, and wraps around.
                Case "txtKikanTo", "txtKikanFr"
                    e.Handled = True
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                ' When focus is on some other control, the move starts from the control that
                ' raised the event.
                Case Else
                    e.Handled = True
                    Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End Select
        End If
    End Sub

#Region "ファンクション・ボタン"

    ''' <summary>
    ''' F5ボタン(参照)押下時処理
    ''' </summary>
    ''' <remarks>
    ''' Overridesで処理を記述
    ''' </remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' F6ボタン(いったん保留削除)押下時処理
    ''' </summary>
    ''' <remarks>
    ''' Overridesで処理を記述
    ''' </remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' F8ボタン(削除)押下時処理
    ''' </summary>
    ''' <remarks>
    ''' Overridesで処理を記述
    ''' </remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' F9ボタン(確定)押下時処理
    ''' </summary>
    ''' <remarks>
    ''' Overridesで処理を記述
    ''' </remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' F10ボタン(エクセル)押下時処理
    ''' </summary>
    ''' <remarks>
    ''' Overridesで処理を記述
    ''' </remarks>
    Protected Overrides Sub SubF10Syori()

        ' Every failure path writes its text here, and the text is passed to the Excel builders;
        ' any non-empty text at the end is shown by the Finally block.
        Dim WW_MsgTxt As String = ""

        Try
            ' The form is disabled and shows a wait cursor during the export; because Exit Sub
            ' inside Try still runs Finally, both are restored on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A non-zero result is treated as a missing template; the early exit leaves the
            ' message for Finally to show.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                WW_MsgTxt = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            Dim inpPath_xls As String
            Dim saveFileDialog As New SaveFileDialog()
            ' The suggested file name depends on the report type (ranking table or trend) and the
            ' aggregation target. For example, rdoTable with Hin gives 商品別売上順位表. HinBnr1 takes its
            ' prefix from gstrHIN_BNR1. A target not listed leaves FileName empty.
            If m_Joken.Tyohyo = MDL_LU41_Main.RadioTyohyo.rdoTable Then
                Select Case m_Joken.Syukei
                    Case MDL_LU41_001.SyukeiTaisyo.Toksk
                        saveFileDialog.FileName = "得意先別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.TokskBnr
                        saveFileDialog.FileName = "得意先分類別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Seqsk
                        saveFileDialog.FileName = "得意先(集計)別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Hin
                        saveFileDialog.FileName = "商品別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.HinBnr1
                        saveFileDialog.FileName = gstrHIN_BNR1 & "別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Tanto
                        saveFileDialog.FileName = "担当者別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Buka
                        saveFileDialog.FileName = "部課別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Jigyou
                        saveFileDialog.FileName = "事業所別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Hinsyu
                        saveFileDialog.FileName = "商品種別別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Tiku
                        saveFileDialog.FileName = "地区別売上順位表"
                    Case MDL_LU41_001.SyukeiTaisyo.Mokuteki
                        saveFileDialog.FileName = "使用目的別売上順位表"
                End Select
            Else
                Select Case m_Joken.Syukei
                    Case MDL_LU41_001.SyukeiTaisyo.Toksk
                        saveFileDialog.FileName = "得意先別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.TokskBnr
                        saveFileDialog.FileName = "得意先分類別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Seqsk
                        saveFileDialog.FileName = "得意先(集計)別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Hin
                        saveFileDialog.FileName = "商品別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.HinBnr1
                        saveFileDialog.FileName = gstrHIN_BNR1 & "別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Tanto
                        saveFileDialog.FileName = "担当者別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Buka
                        saveFileDialog.FileName = "部課別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Jigyou
                        saveFileDialog.FileName = "事業所別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Hinsyu
                        saveFileDialog.FileName = "商品種別別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Tiku
                        saveFileDialog.FileName = "地区別売上推移表"
                    Case MDL_LU41_001.SyukeiTaisyo.Mokuteki
                        saveFileDialog.FileName = "使用目的別売上推移表"
                End Select
            End If
            ' The operation log gets the suggested name and the period text before the dialog
            ' opens, so an export the user cancels is still logged.
            FK01_WriteOpeLog("エクセル", saveFileDialog.FileName & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text)
            '出力パス
            Dim strFilePath As String = ""
            Dim strRetPath As String = ""
            Dim strRetFileNm As String = ""
            ' The start folder is the directory part of the last saved path, read from the key
            ' XlsPath in the program INI section named after this form. It falls back to
            ' gstrMyTmpDirNm when the key is absent or empty, or when Com05_PathSeparate returns a
            ' negative value.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strFilePath) = 0 And strFilePath <> "" Then
                If Com05_PathSeparate(strFilePath, strRetPath, strRetFileNm) < 0 Then
                    strRetPath = gstrMyTmpDirNm
                End If
            Else
                strRetPath = gstrMyTmpDirNm
            End If
            saveFileDialog.InitialDirectory = strRetPath
            saveFileDialog.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            saveFileDialog.FilterIndex = 1
            saveFileDialog.Title = "保存先のファイルを指定してください"
            ' Cancelling ends the export without any message.
            If saveFileDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            inpPath_xls = saveFileDialog.FileName
            ' The full chosen path is written back, so the next export opens in the same folder
            ' with the same file name.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", inpPath_xls)
            Try
                ' Any existing file is removed before the workbook is written; File.Delete raises
                ' no error when the file does not exist, so only a real failure (for example, the
                ' file being locked) reaches the Catch.
                File.Delete(inpPath_xls)
            Catch ex As Exception
                WW_MsgTxt = "既存ファイルの削除に失敗しました" & vbNewLine & ex.Message
                Exit Sub
            End Try
            If m_Joken.Tyohyo = MDL_LU41_Main.RadioTyohyo.rdoTable Then
                ' For the ranking report both charts are saved as JPEGs under fixed names in the
                ' temp folder just before MakeExcelDirect_Juni runs, so each export overwrites the
                ' previous images.
                chrtMain.SaveImage(gstrMyTmpDirNm + "\chartMain.JPG", DataVisualization.Charting.ChartImageFormat.Jpeg)
                chrtShare.SaveImage(gstrMyTmpDirNm + "\chrtShare.JPG", DataVisualization.Charting.ChartImageFormat.Jpeg)
                ' A negative result from the ranking builder stops here. The trend builder's
                ' return value is ignored, but any text it leaves in WW_MsgTxt is still shown.
                If MakeExcelDirect_Juni(m_ds, inpPath_xls, WW_MsgTxt) < 0 Then
                    'エラーの場合は処理を終了
                    Exit Sub
                End If
            Else
                MakeExcelDirect_Suii(m_ds, inpPath_xls, WW_MsgTxt)
            End If

        Catch ex As Exception
            ' As in SubChangeMode, the message names this method, not where the exception was
            ' raised.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            WW_MsgTxt = ex.Message & vbNewLine & vbNewLine
            WW_MsgTxt &= sf.GetMethod().ReflectedType.ToString & vbNewLine
            WW_MsgTxt &= sf.GetMethod.Name

        Finally

            ' A processing form left in m_frmSyori is closed and cleared after FK01_FncToTopGamen
            ' is called with this form's handle. Errors here are swallowed so that the re-enabling
            ' below always runs.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Re-enabling the form and restoring the cursor happen on success, cancel, early exit
            ' and exception alike.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If WW_MsgTxt <> "" Then
                MessageBox.Show(WW_MsgTxt, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
