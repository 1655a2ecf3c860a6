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

    Private m_HtuState As Integer

    ''' <summary>
    ''' 初期条件：入荷区分（Mi=未入荷のみ）、発注の状態ビット、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Htu.gtypFK03HtuInitialCond)
        MyBase.New()
        m_HtuState = PI_InitialCond.Default_HtuState
        Dim intState As Integer = If(PI_InitialCond.Default_NyuukaFl = FK03Htu.genmFK03InitialCond_NyuukaFl.Mi, 1, 0)
        InitSansyo(PI_InitialCond.CanMultiSelect, intState, (m_HtuState And FK03Htu.genmFK03HtuStateBit.Lock) <> 0,
                   PI_InitialCond.Default_LogData <> FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Htu.genmFK03HtuInitialCond_LogData.Include)
    End Sub

    Protected Overrides ReadOnly Property GamenNm As String
        Get
            Return "発注参照"
        End Get
    End Property

    Protected Overrides ReadOnly Property ToriskNm As String
        Get
            Return "仕入先"
        End Get
    End Property

    Protected Overrides ReadOnly Property StateNm As String
        Get
            Return "入荷"
        End Get
    End Property

    Protected Overrides Function StateItems() As String()
        Return New String() {"全て", "未入荷"}
    End Function

    Protected Overrides ReadOnly Property KeyCol As String
        Get
            Return "HDATA_NO"
        End Get
    End Property

    Protected Overrides Function ListCols() As typListCol()
        Return New typListCol() {
            New typListCol("HTU_NO", "発注番号", 85),
            New typListCol("DEN_YMD", "発注日", 85),
            New typListCol("SIRSK_CD", "仕入先", 90),
            New typListCol("SIRSK_RM", "仕入先略称", 140),
            New typListCol("KENMEI", "件名", 160),
            New typListCol("HTU_STATE_NM", "区分", 60),
            New typListCol("NYUKA_NM", "入荷", 55),
            New typListCol("LOG_NM", "削除", 45)}
    End Function

    Protected Overrides Function MakeListSql(ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim strSql As String = MakeOneSql("D21_HTU_HD", "HH", False, PI_Joken, PO_Values)
        If PI_Joken.WithLog Then
            strSql &= " UNION ALL " & MakeOneSql("DR21_HTU_HD_LOG", "HHL", True, PI_Joken, PO_Values)
        End If
        Return "SELECT * FROM (" & strSql & ") AS HHA ORDER BY HHA.DEN_YMD DESC, HHA.HTU_NO DESC, HHA.LOG_FL"
    End Function

    Private Function MakeOneSql(ByVal PI_Table As String, ByVal PI_Alias As String, ByVal PI_IsLog As Boolean,
                                ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim a As String = PI_Alias
        Dim strNyuka As String = "EXISTS (SELECT 1 FROM D31_SIR_HD AS S WHERE S.KAISYA_CD = " & a & ".KAISYA_CD AND S.HDATA_NO = " & a & ".HDATA_NO)"
        Dim strSql As String = "SELECT " & a & ".HDATA_NO, " & a & ".HTU_NO, " & a & ".DEN_YMD, " & a & ".SIRSK_CD, " &
            " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, " & a & ".KENMEI, " &
            " CASE WHEN (" & a & ".HTU_STATE & " & CInt(FK03Htu.genmFK03HtuStateBit.Yyk) & ") <> 0 THEN '予約' ELSE '発注' END AS HTU_STATE_NM, " &
            " CASE WHEN " & strNyuka & " THEN '入荷済' ELSE '未入荷' END AS NYUKA_NM, "
        If PI_IsLog Then
            strSql &= a & ".LOG_FL AS LOG_FL, '削除' AS LOG_NM "
        Else
            strSql &= "0 AS LOG_FL, '' AS LOG_NM "
        End If
        strSql &= "FROM " & PI_Table & " AS " & a & " " &
            " LEFT JOIN M42_SIRSK AS SR ON SR.KAISYA_CD = " & a & ".KAISYA_CD AND SR.SIRSK_CD = " & a & ".SIRSK_CD " &
            "WHERE " & MakeWhereCommon(a, PI_Joken, "HTU_NO", "SIRSK_CD", PO_Values)
        ' Only the order and reservation bits select rows; with both (or neither) every order shows.
        Dim intBits As Integer = m_HtuState And CInt(FK03Htu.genmFK03HtuStateBit.Any)
        If intBits <> 0 AndAlso intBits <> CInt(FK03Htu.genmFK03HtuStateBit.Any) Then
            strSql &= " AND (" & a & ".HTU_STATE & " & intBits & ") <> 0 "
        End If
        If PI_Joken.StateIdx = 1 Then
            strSql &= " AND NOT " & strNyuka & " "
        End If
        If PI_IsLog Then
            strSql &= " AND " & a & ".LOG_FL = " & CInt(FKDef.genmLogKbn.Delete) & " "
        End If
        Return strSql
    End Function

    Protected Overrides Function AddSelected(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Htu.gtypFK03Htu = Nothing
        Dim intRtn As Integer = FK03Htu.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 15 Then
            PO_ErrMsg = "発注データがありません。（データNO=" & PI_DataNo & "）"
            Return intRtn
        ElseIf intRtn <> 0 Then
            Return intRtn
        End If
        FK03Htu.m_SansyoInfo.SelLst.Add(typData)
        Return 0
    End Function

    Protected Overrides Sub ClearSelected()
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
        Return FK03Htu.m_SansyoInfo.LetFormClose
    End Function

End Class
