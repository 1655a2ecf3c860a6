Option Strict Off
Option Explicit On

''' <summary>
''' 受注参照（FK03Jyu.ShowSansyo の画面）
''' </summary>
''' <remarks>
''' An order counts as shipped once none of its lines is still open: every line below the tax line
''' has D07_JYU_BD.SYUKKA_FL 全出荷, the flag that D11 reads when it makes a slip from the order.
''' </remarks>
Public Class FRM_FK03_JYU
    Inherits FRM_FK03_Base

    ''' <summary>
    ''' 初期条件：出荷区分（Mi=未出荷のみ）、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Jyu.gtypFK03JyuInitialCond)
        MyBase.New()
        ' Mi starts the list on 未出荷, the second StateItems entry, which ListWhereSql treats as
        ' StateIdx 1. Any other setting starts on 全て (0).
        Dim intState As Integer = If(PI_InitialCond.Default_SyukkaFl = FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, 1, 0)
        Dim typDef As New typSansyoDef With {
            .GamenNm = "受注参照", .ToriskNm = "得意先", .StateNm = "出荷",
            .StateItems = {"全て", "未出荷"},
            .ListCols = {New typListCol("JYU_NO", "受注番号", 85),
                         New typListCol("DEN_YMD", "受注日", 85),
                         New typListCol("TOKSK_CD", "得意先", 90),
                         New typListCol("TOKSK_RM", "得意先略称", 140),
                         New typListCol("NOUNYU_NM1", "納入先", 140),
                         New typListCol("KENMEI", "件名", 140),
                         New typListCol("SYUKKA_NM", "出荷", 55),
                         New typListCol("LOG_NM", "削除", 45)},
            .TableNm = "D06_JYU_HD", .LogTableNm = "DR06_JYU_HD_LOG", .TableAlias = "JH",
            .KeyCol = "JDATA_NO", .NoCol = "JYU_NO", .ToriskCol = "TOKSK_CD", .ToriskTableNm = "M32_TOKSK"}
        ' False is passed as the fourth argument because this screen has no Lock setting. Deleted
        ' slips are offered unless the setting is OutOfUse, and the last argument is True only for
        ' Include.
        InitSansyo(typDef, PI_InitialCond.CanMultiSelect, intState, False,
                   PI_InitialCond.Default_LogData <> FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.Include)
    End Sub

    ''' <summary>受注の明細がすべて出荷済みか（未出荷・一部出荷の明細がない）</summary>
    Private Shared Function SyukkaSql(ByVal PI_Alias As String) As String
        ' Lines at or above gunyTAX_LAST_LINE_NO are ignored. The test is true when no remaining
        ' line has a SYUKKA_FL other than All, so an order with no lines below that number also
        ' counts as shipped, while a single line with another flag makes it false.
        Return "NOT EXISTS (SELECT 1 FROM D07_JYU_BD AS B WHERE B.KAISYA_CD = " & PI_Alias & ".KAISYA_CD AND B.JDATA_NO = " & PI_Alias & ".JDATA_NO" &
            " AND B.LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND B.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & ")"
    End Function

    Protected Overrides Function ListColsSql(ByVal PI_Alias As String) As String
        ' The text ends with a comma, so more select items must follow it.
        Return PI_Alias & ".NOUNYU_NM1, " & PI_Alias & ".KENMEI, " &
            " CASE WHEN " & SyukkaSql(PI_Alias) & " THEN '出荷済' ELSE '未出荷' END AS SYUKKA_NM, "
    End Function

    Protected Overrides Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        ' 未出荷 keeps only orders with at least one line below the tax line that is not fully
        ' shipped. 全て adds no condition.
        If PI_Joken.StateIdx = 1 Then Return " AND NOT " & SyukkaSql(PI_Alias) & " "
        Return ""
    End Function

    Protected Overrides Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Jyu.gtypFK03Jyu = Nothing
        ' Only a return of 0 adds the loaded order to the list shared through
        ' FK03Jyu.m_SansyoInfo. Any other code, with its message, goes back to the caller.
        Dim intRtn As Integer = FK03Jyu.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 0 Then FK03Jyu.m_SansyoInfo.SelLst.Add(typData)
        Return intRtn
    End Function

    Protected Overrides Sub ClearSelected()
        ' The list is created when missing, because AddDenpyo and SelectedCount use SelLst without
        ' a Nothing check.
        If FK03Jyu.m_SansyoInfo.SelLst Is Nothing Then FK03Jyu.m_SansyoInfo.SelLst = New List(Of FK03Jyu.gtypFK03Jyu)
        FK03Jyu.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Jyu.m_SansyoInfo.SelLst.Count
    End Function

    Protected Overrides Sub SetIsSelected()
        FK03Jyu.m_SansyoInfo.IsSelected = True
    End Sub

    Protected Overrides Function LetFormClose() As Boolean
        ' The close decision is read from the shared FK03Jyu.m_SansyoInfo, not from this form.
        Return FK03Jyu.m_SansyoInfo.LetFormClose
    End Function

End Class
