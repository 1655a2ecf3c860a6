Option Strict Off
Option Explicit On

''' <summary>
''' 受注参照（FK03Jyu.ShowSansyo の画面）
''' </summary>
''' <remarks>
''' An order counts as shipped once a sales slip refers to it (D11_URI_HD.JDATA_NO).
''' </remarks>
Public Class FRM_FK03_JYU
    Inherits FRM_FK03_Base

    ''' <summary>
    ''' 初期条件：出荷区分（Mi=未出荷のみ）、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Jyu.gtypFK03JyuInitialCond)
        MyBase.New()
        Dim intState As Integer = If(PI_InitialCond.Default_SyukkaFl = FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, 1, 0)
        InitSansyo(PI_InitialCond.CanMultiSelect, intState, False,
                   PI_InitialCond.Default_LogData <> FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.Include)
    End Sub

    Protected Overrides ReadOnly Property GamenNm As String
        Get
            Return "受注参照"
        End Get
    End Property

    Protected Overrides ReadOnly Property ToriskNm As String
        Get
            Return "得意先"
        End Get
    End Property

    Protected Overrides ReadOnly Property StateNm As String
        Get
            Return "出荷"
        End Get
    End Property

    Protected Overrides Function StateItems() As String()
        Return New String() {"全て", "未出荷"}
    End Function

    Protected Overrides ReadOnly Property KeyCol As String
        Get
            Return "JDATA_NO"
        End Get
    End Property

    Protected Overrides Function ListCols() As typListCol()
        Return New typListCol() {
            New typListCol("JYU_NO", "受注番号", 85),
            New typListCol("DEN_YMD", "受注日", 85),
            New typListCol("TOKSK_CD", "得意先", 90),
            New typListCol("TOKSK_RM", "得意先略称", 140),
            New typListCol("NOUNYU_NM1", "納入先", 140),
            New typListCol("KENMEI", "件名", 140),
            New typListCol("SYUKKA_NM", "出荷", 55),
            New typListCol("LOG_NM", "削除", 45)}
    End Function

    Protected Overrides Function MakeListSql(ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim strSql As String = MakeOneSql("D06_JYU_HD", "JH", False, PI_Joken, PO_Values)
        If PI_Joken.WithLog Then
            strSql &= " UNION ALL " & MakeOneSql("DR06_JYU_HD_LOG", "JHL", True, PI_Joken, PO_Values)
        End If
        Return "SELECT * FROM (" & strSql & ") AS JHA ORDER BY JHA.DEN_YMD DESC, JHA.JYU_NO DESC, JHA.LOG_FL"
    End Function

    Private Function MakeOneSql(ByVal PI_Table As String, ByVal PI_Alias As String, ByVal PI_IsLog As Boolean,
                                ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim a As String = PI_Alias
        Dim strSyukka As String = "EXISTS (SELECT 1 FROM D11_URI_HD AS U WHERE U.KAISYA_CD = " & a & ".KAISYA_CD AND U.JDATA_NO = " & a & ".JDATA_NO)"
        Dim strSql As String = "SELECT " & a & ".JDATA_NO, " & a & ".JYU_NO, " & a & ".DEN_YMD, " & a & ".TOKSK_CD, " &
            " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, " & a & ".NOUNYU_NM1, " & a & ".KENMEI, " &
            " CASE WHEN " & strSyukka & " THEN '出荷済' ELSE '未出荷' END AS SYUKKA_NM, "
        If PI_IsLog Then
            strSql &= a & ".LOG_FL AS LOG_FL, '削除' AS LOG_NM "
        Else
            strSql &= "0 AS LOG_FL, '' AS LOG_NM "
        End If
        strSql &= "FROM " & PI_Table & " AS " & a & " " &
            " LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = " & a & ".KAISYA_CD AND TK.TOKSK_CD = " & a & ".TOKSK_CD " &
            "WHERE " & MakeWhereCommon(a, PI_Joken, "JYU_NO", "TOKSK_CD", PO_Values)
        If PI_Joken.StateIdx = 1 Then
            strSql &= " AND NOT " & strSyukka & " "
        End If
        If PI_IsLog Then
            strSql &= " AND " & a & ".LOG_FL = " & CInt(FKDef.genmLogKbn.Delete) & " "
        End If
        Return strSql
    End Function

    Protected Overrides Function AddSelected(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Jyu.gtypFK03Jyu = Nothing
        Dim intRtn As Integer = FK03Jyu.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 15 Then
            PO_ErrMsg = "受注データがありません。（データNO=" & PI_DataNo & "）"
            Return intRtn
        ElseIf intRtn <> 0 Then
            Return intRtn
        End If
        FK03Jyu.m_SansyoInfo.SelLst.Add(typData)
        Return 0
    End Function

    Protected Overrides Sub ClearSelected()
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
        Return FK03Jyu.m_SansyoInfo.LetFormClose
    End Function

End Class
