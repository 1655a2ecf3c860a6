Option Strict Off
Option Explicit On

''' <summary>
''' 見積参照（FK03Mit.ShowSansyo の画面）
''' </summary>
Public Class FRM_FK03_MIT
    Inherits FRM_FK03_Base

    ''' <summary>状態の選択肢の順（先頭 "全て" の後）の MIT_STATE</summary>
    Private Shared ReadOnly s_States() As FKDef.genmMitState = {FKDef.genmMitState.Mitumori, FKDef.genmMitState.KariMitumori, FKDef.genmMitState.Sittyu}

    ''' <summary>
    ''' Read only by ListWhereSql on each search. Any adds no relay condition, and any other value
    ''' keeps only quotes whose JYU_RELAY_FL equals that value as an integer.
    ''' </summary>
    Private ReadOnly m_JyuRelayFl As FK03Mit.genmFK03InitialCond_JyuRelayFl

    ''' <summary>
    ''' 初期条件：状態（genmFK03MitStateBit の組合せ。一つだけならその状態、Lock 付きは変更不可）、
    ''' 受注リレー済みか（Any 以外はその見積だけ）、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Mit.gtypFK03MitInitialCond)
        MyBase.New()
        m_JyuRelayFl = PI_InitialCond.Default_JyuRelayFl
        ' The values 1 to 3 are the StateItems positions of 見積, 仮見積 and 失注, and s_States lists the
        ' MIT_STATE values in the same order.
        Dim intState As Integer = 0
        ' Only a masked value equal to exactly one of Mit, Kari or Sit picks that entry. For
        ' example, Mit alone gives 1 (見積), while a combination of two or more leaves intState at 0
        ' (全て).
        Select Case PI_InitialCond.Default_MitState And FK03Mit.genmFK03MitStateBit.Any
            Case FK03Mit.genmFK03MitStateBit.Mit : intState = 1
            Case FK03Mit.genmFK03MitStateBit.Kari : intState = 2
            Case FK03Mit.genmFK03MitStateBit.Sit : intState = 3
        End Select
        Dim typDef As New typSansyoDef With {
            .GamenNm = "見積参照", .ToriskNm = "得意先", .StateNm = "状態",
            .StateItems = {"全て", "見積", "仮見積", "失注"},
            .ListCols = {New typListCol("MIT_NO", "見積番号", 85),
                         New typListCol("DEN_YMD", "見積日", 85),
                         New typListCol("TOKSK_CD", "得意先", 90),
                         New typListCol("TOKSK_RM", "得意先略称", 140),
                         New typListCol("NOUNYU_NM1", "納入先", 140),
                         New typListCol("KENMEI", "件名", 140),
                         New typListCol("MIT_STATE_NM", "状態", 55),
                         New typListCol("LOG_NM", "削除", 45)},
            .TableNm = "D01_MIT_HD", .LogTableNm = "DR01_MIT_HD_LOG", .TableAlias = "MH",
            .KeyCol = "MDATA_NO", .NoCol = "MIT_NO", .ToriskCol = "TOKSK_CD", .ToriskTableNm = "M32_TOKSK"}
        ' The fourth argument is True when Lock is among the state bits. Deleted slips are offered
        ' unless the setting is OutOfUse, and the last argument is True only for Include.
        InitSansyo(typDef, PI_InitialCond.CanMultiSelect, intState,
                   (PI_InitialCond.Default_MitState And FK03Mit.genmFK03MitStateBit.Lock) <> 0,
                   PI_InitialCond.Default_LogData <> FK03Mit.genmFK03MitInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Mit.genmFK03MitInitialCond_LogData.Include)
    End Sub

    Protected Overrides Function ListColsSql(ByVal PI_Alias As String) As String
        ' Any MIT_STATE other than Mitumori or KariMitumori shows 失注. The text ends with a comma,
        ' so more select items must follow it.
        Return PI_Alias & ".NOUNYU_NM1, " & PI_Alias & ".KENMEI, " &
            " CASE " & PI_Alias & ".MIT_STATE WHEN " & CInt(FKDef.genmMitState.Mitumori) & " THEN '見積' WHEN " &
            CInt(FKDef.genmMitState.KariMitumori) & " THEN '仮見積' ELSE '失注' END AS MIT_STATE_NM, "
    End Function

    Protected Overrides Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        Dim strWhere As String = ""
        ' StateIdx 1 to 3 maps to s_States(0) to s_States(2); for example, 2 selects KariMitumori.
        ' StateIdx must stay within the four StateItems entries, because a higher value has no
        ' s_States entry.
        If PI_Joken.StateIdx > 0 Then strWhere &= " AND " & PI_Alias & ".MIT_STATE = " & CInt(s_States(PI_Joken.StateIdx - 1)) & " "
        ' The enum's integer value is compared directly with the JYU_RELAY_FL column.
        If m_JyuRelayFl <> FK03Mit.genmFK03InitialCond_JyuRelayFl.Any Then strWhere &= " AND " & PI_Alias & ".JYU_RELAY_FL = " & CInt(m_JyuRelayFl) & " "
        Return strWhere
    End Function

    Protected Overrides Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Mit.gtypFK03Mit = Nothing
        ' Only a return of 0 adds the loaded quote to the list shared through
        ' FK03Mit.m_SansyoInfo. Any other code, with its message, goes back to the caller.
        Dim intRtn As Integer = FK03Mit.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 0 Then FK03Mit.m_SansyoInfo.SelLst.Add(typData)
        Return intRtn
    End Function

    Protected Overrides Sub ClearSelected()
        ' The list is created when missing, because AddDenpyo and SelectedCount use SelLst without
        ' a Nothing check.
        If FK03Mit.m_SansyoInfo.SelLst Is Nothing Then FK03Mit.m_SansyoInfo.SelLst = New List(Of FK03Mit.gtypFK03Mit)
        FK03Mit.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Mit.m_SansyoInfo.SelLst.Count
    End Function

    Protected Overrides Sub SetIsSelected()
        FK03Mit.m_SansyoInfo.IsSelected = True
    End Sub

    Protected Overrides Function LetFormClose() As Boolean
        ' The close decision is read from the shared FK03Mit.m_SansyoInfo, not from this form.
        Return FK03Mit.m_SansyoInfo.LetFormClose
    End Function

End Class
