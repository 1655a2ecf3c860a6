Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model


Partial Public Class InboundHistoryForm
    Inherits BaseForm

#Region "クリア処理(データ入力初期化時)"
    Private Sub HensuuClear_On_DataInput()
        Const THIS_METHOD_NAME As String = "HensuuClear_On_DataInput"

        Dim wstrErrMsg As String = ""
        Try
            '*****************************************************************************************************************************
            '初期化（共通部分）
            '*****************************************************************************************************************************

            '*****************************************************************************************************************************
            '個別部分
            '*****************************************************************************************************************************
            spd1_Main.RowCount = 0
            ' The loaders only append to m_Rireki, so it must be emptied before a new slip is
            ' loaded, or the old slip's versions would stay in the list.
            m_Rireki.Clear()
            ' Position 0 with an empty list points at no entry until a load sets it again.
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""

            Exit Sub

        Catch ex As System.Exception
            ' GetFrame(0) of a stack trace taken here is this method itself, so the message names
            ' this form type and method rather than where the exception was thrown.
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            ' A message is shown only when the Catch filled it in; a normal exit leaves it empty.
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "エラーチェック(定型チェック)"
    '-------------------------------------------------------------------------------
    '   エラーチェック(定型チェック)
    '   【引  数】PO_FocusCtl   : OUT フォーカスセットすべきコントロールを返す
    '           ：PO_ErrMsg     : OUT エラーメッセージを返す
    '   【戻り値】0             : エラー無し
    '           ：-255          : エラー有り
    '-------------------------------------------------------------------------------
    Private Function CheckInputAndLoadHistory(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "CheckInputAndLoadHistory"

        ' Starts as the error value so that every early Return and every exception reports
        ' failure; only the end of a full pass sets 0.
        Dim lw_ErrCode As Integer = -255
        Dim lw_Ret As Integer

        Try
            ' Both outputs are reset so a focus target or message left from an earlier call is
            ' never reported again.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '-------------------------------
            '   伝票Noチェック
            '-------------------------------
            If txtDenNo.Text = "" Then
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Return lw_ErrCode
            End If

            '-------------------------------
            '   個別エラーチェック１
            '   ・入出庫履歴データヘッダー読込
            '-------------------------------
            lw_Ret = Me.Read_DR41_NYUSYU_HD_LOG(m_nDataNo, PO_ErrMsg, False)
            If lw_Ret < 0 Then
                PO_FocusCtl = Me.txtDenNo
                Return lw_ErrCode
            End If

            '-------------------------------
            '   個別エラーチェック２
            '   ・入出庫データヘッダー読込
            '-------------------------------
            lw_Ret = Me.Read_D41_NYUSYU_HD(m_nDataNo, PO_ErrMsg)
            If lw_Ret < 0 Then
                PO_FocusCtl = Me.txtDenNo
                Return lw_ErrCode
            End If

            ' An empty list means neither the log nor the current tables held this slip.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Return lw_ErrCode

            ElseIf m_Rireki.Count > 1 Then
                ' The current-state row is given LOG_FL 0 by its query, so this compares the last
                ' entry against the version before it. A result of 0 drops the last entry, 50
                ' keeps both, and any other value fails with the message set by CompareDataList.
                If m_Rireki(m_Rireki.Count - 1).LOG_FL = 0 Then
                    lw_Ret = Me.CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                    Select Case lw_Ret
                        Case 50
                        Case 0
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else
                            PO_FocusCtl = Me.txtDenNo
                            Return lw_ErrCode
                    End Select
                End If
            End If

            '-------------------------------
            '   最新の更新履歴をセット
            '-------------------------------
            m_nRirekiPos = m_Rireki.Count - 1
            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "エラーチェック(再表示：履歴単独) ※主に軽量化"
    '-------------------------------------------------------------------------------
    '   エラーチェック(再表示：履歴単独)
    '   【引  数】PO_ErrMsg     : OUT エラーメッセージを返す
    '   【戻り値】0             : エラー無し
    '           ：-255          : エラー有り
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "ErrCheck_QuickDsp"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Ret As Integer

        Try
            PO_ErrMsg = ""

            '-------------------------------
            '   削除済みかチェック
            '-------------------------------
            lw_Ret = Me.Read_D41_NYUSYU_HD(m_nDataNo, PO_ErrMsg)
            ' Only 15 (no current row) leads on to the log. Any other non-zero result is an error
            ' whose message is already set.
            If lw_Ret <> 0 Then
                If lw_Ret = 15 Then
                    ' With PI_DelOnly True, only deletion entries are read, so the slip is shown
                    ' as deleted when it is no longer in the current table.
                    lw_Ret = Me.Read_DR41_NYUSYU_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                    Select Case lw_Ret
                        Case 0      'OK!
                        Case 15     'データ無しエラー
                            PO_ErrMsg = "指定された入出庫伝票は存在しません。" & Chr(13) & Chr(10) _
                                      & "（入出庫データヘッダ　データNo[" & m_nDataNo & "]）"
                            Return lw_ErrCode
                        Case Else
                            Return lw_ErrCode
                    End Select
                Else
                    Return lw_ErrCode
                End If
            End If

            '-------------------------------
            '   最新の更新履歴をセット
            '-------------------------------
            m_nRirekiPos = 0

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "入出庫履歴データヘッダー・データボディー読込"
    Private Function Read_DR41_NYUSYU_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_DelOnly As Boolean = False) As Integer
        Const THIS_METHOD_NAME As String = "Read_DR41_NYUSYU_HD_LOG"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Hd As DataRow
        ' Single quotes are doubled because the company code is placed inside a quoted SQL literal
        ' in every join and filter below.
        Dim lw_KaiCd As String = Replace(AppGlobals.gstrKaiCd, "'", "''")

        Dim w_OneHd As New HeaderRecord
        w_OneHd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫履歴データヘッダー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSHL.*, ")
            ' The name columns are wrapped in ISNULL so that a slip whose code has no master row
            ' gets an empty name. A DBNull would make the CStr calls in SetToStructHd throw.
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            lw_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" DR41_NYUSYU_HD_LOG AS NSHL ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSHL.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
            lw_Sql.AppendLine("   SK1.SOUKO_CD = NSHL.NYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK1.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ")
            lw_Sql.AppendLine("   SK2.SOUKO_CD = NSHL.SYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            lw_Sql.AppendLine("   TN.TAN_CD = NSHL.TAN_CD AND ")
            lw_Sql.AppendLine("   TN.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            lw_Sql.AppendLine("   JG.JIGYOU_CD = NSHL.JIGYOU_CD AND ")
            lw_Sql.AppendLine("   JG.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            lw_Sql.AppendLine("   TN2.TAN_CD = NSHL.INPMAN AND ")
            lw_Sql.AppendLine("   TN2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            ' PI_DataNo is an Integer, so it goes into the SQL without quotes.
            lw_Sql.AppendLine(" NSHL.DATA_NO = " & PI_DataNo & " AND ")
            If PI_DelOnly = True Then
                lw_Sql.AppendLine(" NSHL.LOG_FL = " & FKDef.genmLogKbn.Dlt & " AND ")
            End If
            lw_Sql.AppendLine(" NSHL.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("ORDER BY ")
            lw_Sql.AppendLine(" NSHL.MNT_YMD ")
            lw_Ds = New DataSet
            lw_Err = AppGlobals.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> 0 Then
                ' Inv becomes 15 with no message, which callers read as "no data". Every other
                ' failure returns -255 with a message.
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫履歴データヘッダの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            For li_Row As Integer = 0 To lw_Ds.Tables(0).Rows.Count - 1
                Ors_Hd = lw_Ds.Tables(0).Rows(li_Row)
                ' The same record variable is reused for each row. SetToStructHd resets its total
                ' and gives it a new line list, so versions do not share lines or add to each
                ' other's totals.
                Call SetToStructHd(Ors_Hd, w_OneHd)

                ' The lines are read before Add so the record already carries its lines and total
                ' when stored. A line failure aborts the loop, and headers added before it stay in
                ' m_Rireki.
                If Me.Read_DR42_NYUSYU_BD_LOG(w_OneHd, PO_ErrMsg) < 0 Then Return lw_ErrCode

                m_Rireki.Add(w_OneHd)
            Next

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region
#Region "入出庫履歴データボディー読込"
    ''' <summary>
    ''' ByRef, so the total and lines added here reach the caller's record before it is added to
    ''' m_Rireki.
    ''' </summary>
    Private Function Read_DR42_NYUSYU_BD_LOG(ByRef P_OneHd As HeaderRecord, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_DR42_NYUSYU_BD_LOG"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Bd As DataRow
        Dim lw_KaiCd As String = Replace(AppGlobals.gstrKaiCd, "'", "''")

        Dim w_OneBd As New BodyRecord
        w_OneBd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫履歴データボディー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSBL.*, ")
            lw_Sql.AppendLine(" ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" DR42_NYUSYU_BD_LOG AS NSBL ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            lw_Sql.AppendLine(" SO.SOUKO_CD = NSBL.SOUKO_CD AND  ")
            lw_Sql.AppendLine(" SO.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSBL.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSBL.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' Header and line log rows are paired by their shared MNT_YMD. The value was formatted
            ' to the second with the invariant culture, so the literal parses the same whatever
            ' the UI culture is.
            lw_Sql.AppendLine(" NSBL.MNT_YMD = '" & P_OneHd.MNT_YMD & "' AND ")
            lw_Sql.AppendLine(" NSBL.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("ORDER BY ")
            lw_Sql.AppendLine(" NSBL.LINE_NO ")
            lw_Ds = New DataSet
            lw_Err = AppGlobals.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> 0 Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫履歴データボディの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            For li_Row As Integer = 0 To lw_Ds.Tables(0).Rows.Count - 1
                Ors_Bd = lw_Ds.Tables(0).Rows(li_Row)
                Call SetToStructBd(Ors_Bd, w_OneBd)

                ' The version total is the sum of SUR over its lines. For example, lines of 3 and
                ' 2.5 give 5.5. A version with no lines keeps the 0 set in SetToStructHd.
                P_OneHd.TotalQuantity += w_OneBd.SUR
                P_OneHd.Body.Add(w_OneBd)
            Next

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "入出庫データヘッダー・データボディー読込"
    Private Function Read_D41_NYUSYU_HD(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_D41_NYUSYU_HD"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Hd As DataRow
        Dim lw_KaiCd As String = Replace(AppGlobals.gstrKaiCd, "'", "''")

        Dim w_OneHd As New HeaderRecord
        w_OneHd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫データヘッダー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSH.*, ")
            ' The current table row is given LOG_FL 0. CheckInputAndLoadHistory uses that value to
            ' recognize it as the last entry.
            lw_Sql.AppendLine(" 0 AS LOG_FL, ")
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            lw_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" D41_NYUSYU_HD AS NSH ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSH.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
            lw_Sql.AppendLine("   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK1.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ")
            lw_Sql.AppendLine("   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            lw_Sql.AppendLine("   TN.TAN_CD = NSH.TAN_CD AND ")
            lw_Sql.AppendLine("   TN.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            lw_Sql.AppendLine("   JG.JIGYOU_CD = NSH.JIGYOU_CD AND ")
            lw_Sql.AppendLine("   JG.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            lw_Sql.AppendLine("   TN2.TAN_CD = NSH.INPMAN AND ")
            lw_Sql.AppendLine("   TN2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSH.DATA_NO = " & PI_DataNo & " AND ")
            lw_Sql.AppendLine(" NSH.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Ds = New DataSet
            lw_Err = AppGlobals.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> 0 Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫データヘッダの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            ' Only the first row is used; the current table is looked up by data number, giving
            ' one slip header.
            Ors_Hd = lw_Ds.Tables(0).Rows(0)
            Call SetToStructHd(Ors_Hd, w_OneHd)

            ' The lines are read before Add, for the same reason as in the log reader.
            If Me.Read_D42_NYUSYU_BD(w_OneHd, PO_ErrMsg) < 0 Then Return lw_ErrCode

            m_Rireki.Add(w_OneHd)

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region
#Region "入出庫データボディー読込"
    Private Function Read_D42_NYUSYU_BD(ByRef P_OneHd As HeaderRecord, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_D42_NYUSYU_BD"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Bd As DataRow
        Dim lw_KaiCd As String = Replace(AppGlobals.gstrKaiCd, "'", "''")

        Dim w_OneBd As New BodyRecord
        w_OneBd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫データボディー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSB.*, ")
            lw_Sql.AppendLine(" ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" D42_NYUSYU_BD AS NSB ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            lw_Sql.AppendLine(" SO.SOUKO_CD = NSB.SOUKO_CD AND  ")
            lw_Sql.AppendLine(" SO.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSB.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSB.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' The header was read with the same company filter, so this matches lw_KaiCd except
            ' for trimming.
            lw_Sql.AppendLine(" NSB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            lw_Sql.AppendLine("ORDER BY ")
            lw_Sql.AppendLine(" NSB.LINE_NO ")
            lw_Ds = New DataSet
            lw_Err = AppGlobals.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> 0 Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫データボディの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            For li_Row As Integer = 0 To lw_Ds.Tables(0).Rows.Count - 1
                Ors_Bd = lw_Ds.Tables(0).Rows(li_Row)
                Call SetToStructBd(Ors_Bd, w_OneBd)

                ' Same sum as for log versions, so totals of the current state and of log versions
                ' can be compared directly.
                P_OneHd.TotalQuantity += w_OneBd.SUR
                P_OneHd.Body.Add(w_OneBd)
            Next

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "データ構造変換"
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As HeaderRecord)
        ' CStr, CInt and CDec throw on DBNull, so every column read here must be non-null in the
        ' query result.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        PO_Struct.NYUSOUKO_CD = CStr(PI_dr("NYUSOUKO_CD")).Trim
        PO_Struct.NYUSOUKO_RM = CStr(PI_dr("NYUSOUKO_RM")).Trim
        PO_Struct.SYUSOUKO_CD = CStr(PI_dr("SYUSOUKO_CD")).Trim
        PO_Struct.SYUSOUKO_RM = CStr(PI_dr("SYUSOUKO_RM")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.DENH_FL = CInt(PI_dr("DENH_FL"))
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CStr(PI_dr("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr("MNT_PC_NM")).Trim
        ' This string is both shown and used as the key for the matching line log rows. Changing
        ' the format changes the literal in the line query.
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' The record is reused across rows, so the total and the line list must start fresh here.
        ' Otherwise one version would carry the previous version's lines and quantity.
        PO_Struct.TotalQuantity = 0
        PO_Struct.Body = New List(Of BodyRecord)
        PO_Struct.Body.Clear()
    End Sub
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As BodyRecord)
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU")).Trim
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD"))
        PO_Struct.SOUKO_RM = CStr(PI_dr("SOUKO_RM"))
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        PO_Struct.BIKOU = CStr(PI_dr("BIKOU")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
    End Sub
#End Region

End Class
