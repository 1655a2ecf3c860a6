Option Explicit On

''' <summary>
''' 入出庫参照: the look-up of inbound/outbound slips (D41_NYUSYU_HD, with their deleted versions in
''' DR41_NYUSYU_HD_LOG) that the update-history inquiry DR41 and the slip entry D41 open, in the
''' pattern of FK03Uri. Its screen FRM_FK03_NSK (C#) hands back the DATA_NOs of the picked slips,
''' which ShowSansyo reads here.
''' </summary>
Public Module FK03Nsk

    ''' <summary>入出庫伝票ヘッダ一件（LOG_FL 0 = 現在の伝票、履歴の行はその LOG_FL）</summary>
    Public Structure gtypFK03Nsk
        Dim KAISYA_CD As String             '会社コード
        Dim DATA_NO As Integer              'データNO
        Dim DEN_NO As Integer               '伝票No
        Dim DEN_YMD As String               '入出庫日
        Dim JYU_NO As String                '受注No
        Dim DENKU_CD As String              '伝区
        Dim DENKU_RM As String              '伝区略名
        Dim NYUSOUKO_CD As String           '入庫倉庫
        Dim NYUSOUKO_RM As String
        Dim SYUSOUKO_CD As String           '出庫倉庫
        Dim SYUSOUKO_RM As String
        Dim TAN_CD As String                '担当者
        Dim TAN_RM As String
        Dim LOG_FL As FKDef.genmLogKbn      '履歴区分
    End Structure

    ''' <summary>入出庫参照の削除伝票（履歴）の扱い</summary>
    Public Enum genmFK03NskInitialCond_LogData As Integer
        ''' <summary>入出庫データのみ</summary>
        OutOfUse = 0
        ''' <summary>削除伝票も含める（初期値）</summary>
        Include = 1
        ''' <summary>削除伝票は含めない（選べる）</summary>
        Declude = 2
    End Enum

    Private Const C_MODULE_NAME As String = "FK03Nsk"
    ''' <summary>開いている参照画面（EndSansyo まで次の ShowSansyo で使い回す）</summary>
    Public m_SansyoForm As FRM_FK03_NSK

    ''' <summary>
    ''' 入出庫参照を PI_OwnerForm の上に開く。0 = 選択された（PO_SelLst）、100 = 選択なし、-255 = エラー
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByRef PO_SelLst As List(Of gtypFK03Nsk),
                               Optional PI_CanMultiSelect As Boolean = False,
                               Optional PI_CanUseDenpyoHyouji As Boolean = False,
                               Optional PI_InitialCond_LogData As genmFK03NskInitialCond_LogData = genmFK03NskInitialCond_LogData.OutOfUse) As Integer
        Dim lw_ErrMsg As String = ""
        Dim lw_rtn As Integer = -255
        Dim lstSel As New List(Of gtypFK03Nsk)  '選択リスト
        Try
            ' PO_SelLst must be a list, not Nothing: Clear on Nothing throws, and the call then
            ' ends with -255.
            PO_SelLst.Clear()
            If m_SansyoForm Is Nothing Then
                ' The arguments are multi-select, whether the deleted-slip choice is offered (any
                ' value but OutOfUse) and whether it starts included (Include only); they apply
                ' only when the form is created, so a reused form keeps the options of its first
                ' call.
                m_SansyoForm = New FRM_FK03_NSK(PI_CanMultiSelect, PI_InitialCond_LogData <> genmFK03NskInitialCond_LogData.OutOfUse,
                                                PI_InitialCond_LogData = genmFK03NskInitialCond_LogData.Include)
                ' Abort straight after construction marks a form that could not start; -255 is
                ' returned and Finally disposes it.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then Return lw_rtn
            End If
            m_SansyoForm.DialogResult = DialogResult.None   '前回の選択（OK）を閉じただけで返さない
            If m_SansyoForm.ShowDialog(PI_OwnerForm) = DialogResult.OK Then
                ' Each DATA_NO is read back together with its deleted history; the first one that
                ' is not found or fails stops the loop, drops the selection and returns -255 with
                ' a message.
                For Each intDataNo As Integer In m_SansyoForm.SelDataNoLst
                    Dim typData As gtypFK03Nsk = Nothing
                    Select Case GetOneDenpyoWithLog(intDataNo, typData, lw_ErrMsg)
                        Case 0
                            lstSel.Add(typData)
                        ' 15 is ReadList's result for no row in either table.
                        Case 15
                            lw_ErrMsg = "入出庫データがありません。（データNO=" & intDataNo & "）"
                    End Select
                    If lw_ErrMsg <> "" Then Return lw_rtn
                Next
            End If
            ' A cancelled dialog and an OK with nothing read both give 100, and PO_SelLst stays
            ' the cleared, empty list.
            If lstSel.Count > 0 Then
                PO_SelLst = lstSel
                lw_rtn = 0
            Else
                lw_rtn = 100
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is ShowSansyo itself, so the message names this module
            ' and method.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            lw_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod().ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
        Finally
            ' Only an error return disposes the form; after 0 or 100 it stays hidden for the next
            ' ShowSansyo until EndSansyo is called.
            If lw_rtn < 0 AndAlso m_SansyoForm IsNot Nothing Then
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
            ' The error is shown here, so callers only need to check the result.
            If lw_ErrMsg <> "" Then MessageBox.Show(lw_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return lw_rtn
    End Function

    ''' <summary>入出庫参照を閉じる</summary>
    Public Sub EndSansyo()
        ' With no form open nothing is done, so the call can be repeated.
        If m_SansyoForm Is Nothing Then Exit Sub
        m_SansyoForm.Close()
        m_SansyoForm.Dispose()
        m_SansyoForm = Nothing
    End Sub

    ''' <summary>データNO の入出庫伝票（現在、なければ最新の履歴）。0 / 15 該当なし / -255（PO_ErrMsg）</summary>
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypFK03Nsk, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of gtypFK03Nsk)
        ' lst(0) is the first row in ReadList's order, by LOG_FL and then newest MNT_YMD.
        Dim intRtn As Integer = ReadList("DATA_NO", PI_DataNo, lst, PO_ErrMsg)
        If intRtn = 0 Then PO_Struct = lst(0)
        Return intRtn
    End Function

    ''' <summary>伝票No の入出庫伝票（現在の伝票と削除された伝票）。0 / 15 該当なし / -255（PO_ErrMsg）</summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, ByRef PO_DataList As List(Of gtypFK03Nsk), ByRef PO_ErrMsg As String) As Integer
        ' Unlike ShowSansyo, this refuses a Nothing list with -255 and a message.
        If PO_DataList Is Nothing Then
            PO_ErrMsg = "入出庫データを設定するリストがNothingです"
            Return -255
        End If
        Return ReadList("DEN_NO", PI_DenNo, PO_DataList, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 現在の伝票（LOG_FL 0）と削除履歴（LOG_FL 削除）を PI_KeyCol = PI_Key で読む。現在の伝票が先、
    ''' 次に新しい履歴から。
    ''' </summary>
    Private Function ReadList(ByVal PI_KeyCol As String, ByVal PI_Key As Integer, ByVal PO_List As List(Of gtypFK03Nsk), ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_List.Clear()
        Try
            ' cols ends in ", " so that each SELECT below can finish the list with its own LOG_FL
            ' column; MNT_YMD is read only for the ordering.
            Dim cols As String = "H.KAISYA_CD, H.DATA_NO, H.DEN_NO, H.DEN_YMD, H.JYU_NO, H.DENKU_CD, H.NYUSOUKO_CD, H.SYUSOUKO_CD, H.TAN_CD, H.MNT_YMD, " &
                                 "ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ISNULL(NS.SOUKO_RM, '') AS NYUSOUKO_RM, ISNULL(SS.SOUKO_RM, '') AS SYUSOUKO_RM, ISNULL(TN.TAN_RM, '') AS TAN_RM, "
            ' The LEFT JOINs keep a slip whose code has no master row, and the ISNULL in cols
            ' turns its name into "".
            Dim joins As String = " LEFT JOIN C06_DENKU AS DK ON DK.KAISYA_CD = H.KAISYA_CD AND DK.DENKU_CD = H.DENKU_CD" &
                                  " LEFT JOIN M50_SOUKO AS NS ON NS.KAISYA_CD = H.KAISYA_CD AND NS.SOUKO_CD = H.NYUSOUKO_CD" &
                                  " LEFT JOIN M50_SOUKO AS SS ON SS.KAISYA_CD = H.KAISYA_CD AND SS.SOUKO_CD = H.SYUSOUKO_CD" &
                                  " LEFT JOIN M29_TANTO AS TN ON TN.KAISYA_CD = H.KAISYA_CD AND TN.TAN_CD = H.TAN_CD "
            ' PI_KeyCol is placed into the SQL text; the two callers pass only DATA_NO or DEN_NO.
            Dim where As String = " WHERE H.KAISYA_CD = @p0 AND H." & PI_KeyCol & " = @p1"
            ' History rows are limited to LOG_FL equal to the delete value (@p2), and rows of the
            ' current table get LOG_FL 0.
            Dim sql As String = "SELECT * FROM (" &
                "SELECT " & cols & "0 AS LOG_FL FROM D41_NYUSYU_HD AS H" & joins & where &
                " UNION ALL SELECT " & cols & "H.LOG_FL FROM DR41_NYUSYU_HD_LOG AS H" & joins & where & " AND H.LOG_FL = @p2" &
                ") AS A ORDER BY A.LOG_FL, A.MNT_YMD DESC"
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter(sql, ds, "", gstrKaiCd, PI_Key, CInt(FKDef.genmLogKbn.Delete))
                Case Com01Def.Com01Err.Ok
                ' Inv is taken as no row in either table and gives 15.
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "入出庫データ、入出庫履歴データの読み込みに失敗しました。"
                    Return -255
            End Select
            ' The text columns are trimmed; a NULL in any of them makes CStr throw, and the Catch
            ' returns that as -255.
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim t As gtypFK03Nsk
                t.KAISYA_CD = CStr(dr("KAISYA_CD")).Trim
                t.DATA_NO = CInt(dr("DATA_NO"))
                t.DEN_NO = CInt(dr("DEN_NO"))
                t.DEN_YMD = CStr(dr("DEN_YMD")).Trim
                t.JYU_NO = CStr(dr("JYU_NO")).Trim
                t.DENKU_CD = CStr(dr("DENKU_CD")).Trim
                t.DENKU_RM = CStr(dr("DENKU_RM")).Trim
                t.NYUSOUKO_CD = CStr(dr("NYUSOUKO_CD")).Trim
                t.NYUSOUKO_RM = CStr(dr("NYUSOUKO_RM")).Trim
                t.SYUSOUKO_CD = CStr(dr("SYUSOUKO_CD")).Trim
                t.SYUSOUKO_RM = CStr(dr("SYUSOUKO_RM")).Trim
                t.TAN_CD = CStr(dr("TAN_CD")).Trim
                t.TAN_RM = CStr(dr("TAN_RM")).Trim
                t.LOG_FL = CType(CInt(dr("LOG_FL")), FKDef.genmLogKbn)
                PO_List.Add(t)
            Next
            Return 0
        Catch ex As Exception
            ' The message names the module and method in the same way ShowSansyo's does.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & C_MODULE_NAME & vbNewLine & "ReadList"
            Return -255
        End Try
    End Function

End Module
