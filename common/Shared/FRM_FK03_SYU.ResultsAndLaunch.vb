' Handles the end of two background jobs for this form and checks whether other programs are
' running. The search job's completion handler binds m_ds to the spread grid and restores the
' selected row; on failure it clears the grid, data set and SQL text. The launch job polls the
' active-program table through ReadPgHandle until the target program registers a window handle.
' Both jobs report failure as -255 and leave the text in m_sBgErrMsg, and both completion handlers
' re-enable the form before showing any message. CheckHyojiPG keeps asking the user to close an
' already displayed program until it is gone or the user cancels.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread

Partial Public Class FRM_FK03_SYU
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based grid column positions in display order, so DEN_NO is 0; ColCnt follows the last
    ''' column and therefore equals the column count, 9.
    ''' </summary>
    Private Enum colIdx
        DEN_NO
        DEN_YMD_Dsp
        SYURI_STATE_NM
        TAN_RM
        HIN_NM1
        START_YMD_Dsp
        END_YMD_Dsp
        NAIYOU
        INPMAN_RM

        ColCnt
    End Enum

    '=================================================================================
    '=================================================================================
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim sErrMsg As String = ""
        Dim bSetOK As Boolean = False

        Try
            ' -255 is the failure value from the search job; any other result means m_ds holds
            ' data ready to bind.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            Else

                ' Binding replaces every grid row with the contents of m_ds.
                spd1_Main.DataSource = m_ds
                With spd1_Main
                    If .RowCount > 0 Then
                        ' In multi-select mode every row is selected; otherwise a single active
                        ' row is restored.
                        If m_InitialCond.CanMultiSelect Then
                            SelectRowsAllOrNone(True)
                        Else
                            ' The previous row is kept only on a refresh-only search and only
                            ' while it is still in range; for example, index 7 with 5 rows falls
                            ' back to row 0.
                            If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 OrElse m_nSelectRowIdx >= .RowCount Then
                                m_nSelectRowIdx = 0
                            End If
                            .SetActiveCell(m_nSelectRowIdx, colIdx.DEN_NO)
                            ' Scrolls the grid by the smallest amount that brings the active cell
                            ' into view.
                            spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                            .SetActiveCell(m_nSelectRowIdx, colIdx.DEN_NO)
                        End If
                    End If
                End With
                ' Selection is only possible when the search returned at least one row.
                btnSelect.Enabled = (spd1_Main.RowCount > 0)

                ' Reached only when binding finished without an exception; the Finally block reads
                ' this flag.
                bSetOK = True
            End If
        Catch ex As Exception
            Dim st As New StackTrace, sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' On any failure the grid and cached query state are emptied so stale rows cannot be
            ' selected; the inner Try swallows errors so the form is still re-enabled.
            If bSetOK = False Then
                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch
                End Try
            End If

            '画面の使用を解除
            Me.Enabled = True

            Me.Show()

            Try
                ' With rows, focus goes to the grid; otherwise it moves forward from pnlJoken1 to
                ' the next tab-stop control, searching nested controls and wrapping.
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch
            End Try

            ' The message appears only after the form is usable again, so the dialog is not shown
            ' over a disabled window.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '=================================================================================


    '=================================================================================
    '=================================================================================
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Try
            ' Preset to failure so that Exit Sub on a read error, or an exception, reports -255 to
            ' the completion handler.
            e.Result = -255

            m_sBgErrMsg = ""

            Dim nSleepCnt As Integer = 0

            ' Polls every 100 ms until the target program is found, a read error occurs, or the
            ' poll limit is passed.
            Do While True
                'JOB制御機能では、キックPGの終了監視をしているため
                '起動予定画面の表示確認がOKとなるまで待ちが必要
                Sleep(100)

                Select Case ReadPgHandle(C_NYKDSP_PGID, m_sBgErrMsg)
                    Case 0                              '起動されている
                        Exit Do
                    Case 15                             '起動されていない
                        nSleepCnt += 1
                        ' After 501 not-found polls, about 50 seconds, the loop ends and the
                        ' result still becomes 0 like a successful find.
                        If nSleepCnt > 500 Then
                            '念のため、とりあえず中断:50秒
                            Exit Do
                        End If
                    Case Else
                        ' A -255 from ReadPgHandle ends the job with the preset failure result,
                        ' and its message is already in m_sBgErrMsg.
                        Exit Sub
                End Select
            Loop

            e.Result = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name.
            Dim st As New StackTrace, sf As StackFrame = st.GetFrame(0)
            m_sBgErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Sub
    '=================================================================================


    '=================================================================================
    '=================================================================================
    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub
    '=================================================================================


    '=================================================================================
    '=================================================================================
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sErrMsg As String = ""
        Try

            ' Any nonzero result counts as failure. A handler exception is also reported through
            ' sErrMsg, and the form is re-enabled in every case.
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace, sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '画面の使用を解除
            Me.Enabled = True

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '=================================================================================


    '=================================================================================
    '　機能：指定されたプログラムの表示状態を返す
    '　引数：PI_TargetPgId    : プログラムID
    '　　　　PI_TargetPgNm    : プログラム名（画面名称）
    '　　　　PI_SyoriNm       : 処理名
    '　　　　PO_ErrMsg        : エラーメッセージ
    '　戻値：0      : 指定されたプログラムは表示されていない
    '　　　　-255   : 処理エラー
    '=================================================================================
    Private Function CheckHyojiPG( _
            ByVal PI_TargetPgId As String, _
            ByVal PI_TargetPgNm As String, _
            ByVal PI_SyoriNm As String, _
            ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the loop exits through the not-displayed case, so a failed
        ' bring-to-front, a user cancel and a check error all return -255.
        Dim intFuncRtn As Integer = -255

        Try

            Dim lrngTargetPgHwnd As IntPtr
            Dim MSG As String
            Dim DIA As DialogResult

            '============================================
            'エラーメッセージクリア
            '============================================
            PO_ErrMsg = ""

            ' Each OK click repeats the display check, so the loop continues until the program has
            ' been closed or the user cancels.
            Do
                '============================================
                '指定されたPGが表示されているかチェック
                '============================================
                Select Case FK01.FK01_FncCheckHyojiPG( _
                            PI_TargetPgId, lrngTargetPgHwnd, PO_ErrMsg)

                    Case 0                   '表示されていない

                        Exit Do

                    Case 15                  '表示中

                        '----------------------------------
                        'TOP画面に復帰
                        '----------------------------------
                        If FK01.FK01_FncToTopGamen( _
                                lrngTargetPgHwnd, PO_ErrMsg) < 0 Then

                            Return (intFuncRtn)
                        End If

                        '----------------------------------
                        'リトライ確認メッセージの表示
                        '----------------------------------
                        MSG = PI_TargetPgNm & "画面は表示中です。" & _
                                PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbNewLine & _
                                PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"

                        ' OK does not close the other program; it only triggers another check on
                        ' the next pass.
                        DIA = MessageBox.Show( _
                                MSG, C_GAMEN_NAME, _
                                MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Exclamation)

                        ' Cancel returns the same -255 as a processing error.
                        If DIA = Windows.Forms.DialogResult.Cancel Then

                            'キャンセル指定
                            Return (intFuncRtn)
                        End If

                    Case Else

                        '処理エラー
                        Return (intFuncRtn)
                End Select
            Loop

            'PG表示状態：無し（正常）
            intFuncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace, sf As StackFrame = st.GetFrame(0)
            ' Exceptions also return -255, with the message naming this class and method.
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return (intFuncRtn)

    End Function
    '=================================================================================


    '=================================================================================
    ' NAME         : ReadPgHandle
    ' 機能         : 起動予定PGの表示確認
    ' 戻り         : 0    :起動されている
    '                15   :起動されていない
    '                -255 :エラー
    ' 引数         : str PI_PgId   PGID
    '=================================================================================
    Private Function ReadPgHandle( _
       ByVal PI_PgId As String, _
       ByRef PO_ErrMsg As String) As Integer

        ' Assigning to the function name sets the return value, so every Exit Function before the
        ' final assignment returns -255.
        ReadPgHandle = -255 'エラー

        Dim oErrRet As Com01Def.Com01Err
        Dim strTextSQL As String               'SQL文
        Dim ds As DataSet = Nothing

        Try

            'エラーメッセージクリア
            PO_ErrMsg = ""

            ' The ID is trimmed first, so an all-space ID is rejected as blank.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            strTextSQL = ""
            ' Selects rows with a nonzero window handle for this program ID, terminal and company;
            ' single quotes are doubled so values cannot end the SQL literal.
            strTextSQL = strTextSQL & "SELECT HWND "
            strTextSQL = strTextSQL & "FROM C14_ACTIVE_PG "
            strTextSQL = strTextSQL & "WHERE "
            strTextSQL = strTextSQL & " HWND <> 0 AND "
            strTextSQL = strTextSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strTextSQL = strTextSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strTextSQL = strTextSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            oErrRet = FK01.gcnnMain.ExecuteAdapter(strTextSQL, ds, "")
            ' The Inv status becomes 15, meaning not yet started; any other non-Ok status is a
            ' read failure with a message. Ok means started, and the returned rows are not
            ' inspected.
            If oErrRet <> Com01Def.Com01Err.Ok Then
                If oErrRet = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            '正常終了
            ReadPgHandle = 0

        Catch ex As Exception
            Dim st As New StackTrace, sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Runs on every exit path, including the early Exit Function returns, so the data
                ' set is always disposed; disposal errors are ignored.
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch
            End Try
        End Try
    End Function
    '=================================================================================

End Class
