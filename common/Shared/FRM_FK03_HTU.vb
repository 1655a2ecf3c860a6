Option Strict Off
Option Explicit On

''' <summary>
''' 発注参照（FK03Htu.ShowSansyo の画面）
''' </summary>
''' <remarks>
''' An order counts as received once a purchase slip refers to it (D31_SIR_HD.HDATA_NO). The
''' caller's state bits (genmFK03HtuStateBit: Htu, Yyk) limit the list to orders whose HTU_STATE
''' has one of them.
''' </remarks>
Public Class FRM_FK03_HTU
    Inherits FRM_FK03_Base

    ''' <summary>
    ''' Kept from the initial condition for the form's lifetime. The constructor reads its Lock bit
    ''' once, and ListWhereSql applies its Htu and Yyk bits again on every search.
    ''' </summary>
    Private m_HtuState As Integer

    ''' <summary>
    ''' 初期条件：入荷区分（Mi=未入荷のみ）、発注の状態ビット、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Htu.gtypFK03HtuInitialCond)
        MyBase.New()
        m_HtuState = PI_InitialCond.Default_HtuState
        ' Mi starts the list on 未入荷, the second StateItems entry, which ListWhereSql treats as
        ' StateIdx 1. Any other setting starts on 全て (0).
        Dim intState As Integer = If(PI_InitialCond.Default_NyuukaFl = FK03Htu.genmFK03InitialCond_NyuukaFl.Mi, 1, 0)
        Dim typDef As New typSansyoDef With {
            .GamenNm = "発注参照", .ToriskNm = "仕入先", .StateNm = "入荷",
            .StateItems = {"全て", "未入荷"},
            .ListCols = {New typListCol("HTU_NO", "発注番号", 85),
                         New typListCol("DEN_YMD", "発注日", 85),
                         New typListCol("SIRSK_CD", "仕入先", 90),
                         New typListCol("SIRSK_RM", "仕入先略称", 140),
                         New typListCol("KENMEI", "件名", 160),
                         New typListCol("HTU_STATE_NM", "区分", 60),
                         New typListCol("NYUKA_NM", "入荷", 55),
                         New typListCol("LOG_NM", "削除", 45)},
            .TableNm = "D21_HTU_HD", .LogTableNm = "DR21_HTU_HD_LOG", .TableAlias = "HH",
            .KeyCol = "HDATA_NO", .NoCol = "HTU_NO", .ToriskCol = "SIRSK_CD", .ToriskTableNm = "M42_SIRSK"}
        ' The fourth argument comes from the Lock bit of the state bits, not from the 入荷 setting.
        ' Deleted slips are offered unless the setting is OutOfUse, and the last argument is True
        ' only for Include.
        InitSansyo(typDef, PI_InitialCond.CanMultiSelect, intState, (m_HtuState And FK03Htu.genmFK03HtuStateBit.Lock) <> 0,
                   PI_InitialCond.Default_LogData <> FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Htu.genmFK03HtuInitialCond_LogData.Include)
    End Sub

    ''' <summary>仕入伝票が発注を参照しているか</summary>
    Private Shared Function NyukaSql(ByVal PI_Alias As String) As String
        ' One purchase slip of the same company that carries this order's HDATA_NO is enough to
        ' count as received. The subquery alias is fixed as S, so the outer alias passed in must
        ' be something else.
        Return "EXISTS (SELECT 1 FROM D31_SIR_HD AS S WHERE S.KAISYA_CD = " & PI_Alias & ".KAISYA_CD AND S.HDATA_NO = " & PI_Alias & ".HDATA_NO)"
    End Function

    Protected Overrides Function ListColsSql(ByVal PI_Alias As String) As String
        ' The & in the SQL is a bitwise AND on HTU_STATE, so a row shows 予約 whenever the Yyk bit
        ' is set and 発注 otherwise, even when neither bit is set. The text ends with a comma, so
        ' more select items must follow it.
        Return PI_Alias & ".KENMEI, " &
            " CASE WHEN (" & PI_Alias & ".HTU_STATE & " & CInt(FK03Htu.genmFK03HtuStateBit.Yyk) & ") <> 0 THEN '予約' ELSE '発注' END AS HTU_STATE_NM, " &
            " CASE WHEN " & NyukaSql(PI_Alias) & " THEN '入荷済' ELSE '未入荷' END AS NYUKA_NM, "
    End Function

    Protected Overrides Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        Dim strWhere As String = ""
        ' Only the order and reservation bits select rows; with both (or neither) every order shows.
        Dim intBits As Integer = m_HtuState And CInt(FK03Htu.genmFK03HtuStateBit.Any)
        ' Each clause starts with AND, so it is appended to an existing WHERE. For example, when
        ' only the Htu bit is kept, orders whose HTU_STATE lacks that bit drop out.
        If intBits <> 0 AndAlso intBits <> CInt(FK03Htu.genmFK03HtuStateBit.Any) Then
            strWhere &= " AND (" & PI_Alias & ".HTU_STATE & " & intBits & ") <> 0 "
        End If
        ' StateIdx 1 (未入荷) hides every order that any purchase slip refers to. StateIdx 0 adds
        ' nothing here.
        If PI_Joken.StateIdx = 1 Then
            strWhere &= " AND NOT " & NyukaSql(PI_Alias) & " "
        End If
        Return strWhere
    End Function

    Protected Overrides Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Htu.gtypFK03Htu = Nothing
        ' Only a return of 0 adds the loaded order to the list shared through
        ' FK03Htu.m_SansyoInfo. Any other code, with its message, goes back to the caller
        ' unchanged.
        Dim intRtn As Integer = FK03Htu.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 0 Then FK03Htu.m_SansyoInfo.SelLst.Add(typData)
        Return intRtn
    End Function

    Protected Overrides Sub ClearSelected()
        ' The list is created when missing, because AddDenpyo and SelectedCount use SelLst without
        ' a Nothing check and rely on this running first.
        If FK03Htu.m_SansyoInfo.SelLst Is Nothing Then FK03Htu.m_SansyoInfo.SelLst = New List(Of FK03Htu.gtypFK03Htu)
        FK03Htu.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Htu.m_SansyoInfo.SelLst.Count
    End Function

    Protected Overrides Sub SetIsSelected()
        FK03Htu.m_SansyoInfo.IsSelected = True
    End Sub

    Protected Overrides Function LetFormClose() As Boolean
        ' The close decision is read from the shared FK03Htu.m_SansyoInfo, not from any state of
        ' this form.
        Return FK03Htu.m_SansyoInfo.LetFormClose
    End Function

End Class
