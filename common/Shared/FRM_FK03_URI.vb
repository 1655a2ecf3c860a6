Option Strict Off
Option Explicit On

''' <summary>
''' 売上参照（FK03Uri.ShowSansyo の画面）
''' </summary>
Public Class FRM_FK03_URI
    Inherits FRM_FK03_Base

    ''' <summary>
    ''' 初期条件：計上区分（_Lock は変更不可）、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Uri.gtypFK03UriInitialCond)
        MyBase.New()
        Dim intState As Integer = 0
        Select Case PI_InitialCond.Default_KeijoFl
            Case FK03Uri.genmFK03InitialCond_KeijoFl.Mi, FK03Uri.genmFK03InitialCond_KeijoFl.Mi_Lock
                intState = 1
            Case FK03Uri.genmFK03InitialCond_KeijoFl.Sumi, FK03Uri.genmFK03InitialCond_KeijoFl.Sumi_Lock
                intState = 2
        End Select
        Dim blnLock As Boolean = (PI_InitialCond.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Mi_Lock _
                                  OrElse PI_InitialCond.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Sumi_Lock _
                                  OrElse PI_InitialCond.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Any_Lock)
        InitSansyo(PI_InitialCond.CanMultiSelect, intState, blnLock,
                   PI_InitialCond.Default_LogData <> FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Uri.genmFK03UriInitialCond_LogData.Include)
    End Sub

    Protected Overrides ReadOnly Property GamenNm As String
        Get
            Return "売上参照"
        End Get
    End Property

    Protected Overrides ReadOnly Property ToriskNm As String
        Get
            Return "得意先"
        End Get
    End Property

    Protected Overrides ReadOnly Property StateNm As String
        Get
            Return "計上"
        End Get
    End Property

    Protected Overrides Function StateItems() As String()
        Return New String() {"全て", "未計上", "計上済"}
    End Function

    Protected Overrides ReadOnly Property KeyCol As String
        Get
            Return "DATA_NO"
        End Get
    End Property

    Protected Overrides Function ListCols() As typListCol()
        Return New typListCol() {
            New typListCol("DEN_NO", "伝票番号", 80),
            New typListCol("DEN_YMD", "伝票日付", 85),
            New typListCol("TOKSK_CD", "得意先", 90),
            New typListCol("TOKSK_RM", "得意先略称", 140),
            New typListCol("NOUNYU_NM1", "納入先", 140),
            New typListCol("KENMEI", "件名", 140),
            New typListCol("KEIJO_NM", "計上", 55),
            New typListCol("LOG_NM", "削除", 45)}
    End Function

    Protected Overrides Function MakeListSql(ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim strSql As String = MakeOneSql("D11_URI_HD", "UH", False, PI_Joken, PO_Values)
        If PI_Joken.WithLog Then
            strSql &= " UNION ALL " & MakeOneSql("DR11_URI_HD_LOG", "UHL", True, PI_Joken, PO_Values)
        End If
        Return "SELECT * FROM (" & strSql & ") AS UHA ORDER BY UHA.DEN_YMD DESC, UHA.DEN_NO DESC, UHA.LOG_FL"
    End Function

    ''' <summary>現行テーブルまたは履歴テーブル（削除伝票 LOG_FL=4）の SELECT</summary>
    Private Function MakeOneSql(ByVal PI_Table As String, ByVal PI_Alias As String, ByVal PI_IsLog As Boolean,
                                ByVal PI_Joken As typJoken, ByVal PO_Values As List(Of Object)) As String
        Dim a As String = PI_Alias
        Dim strSql As String = "SELECT " & a & ".DATA_NO, " & a & ".DEN_NO, " & a & ".DEN_YMD, " & a & ".TOKSK_CD, " &
            " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, " & a & ".NOUNYU_NM1, " & a & ".KENMEI, " &
            " CASE " & a & ".KEIJO_FL WHEN " & CInt(FKDef.genmKeijoFl.Sumi) & " THEN '計上済' ELSE '未計上' END AS KEIJO_NM, "
        If PI_IsLog Then
            strSql &= a & ".LOG_FL AS LOG_FL, '削除' AS LOG_NM "
        Else
            strSql &= "0 AS LOG_FL, '' AS LOG_NM "
        End If
        strSql &= "FROM " & PI_Table & " AS " & a & " " &
            " LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = " & a & ".KAISYA_CD AND TK.TOKSK_CD = " & a & ".TOKSK_CD " &
            "WHERE " & MakeWhereCommon(a, PI_Joken, "DEN_NO", "TOKSK_CD", PO_Values)
        Select Case PI_Joken.StateIdx
            Case 1
                strSql &= " AND " & a & ".KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Mi) & " "
            Case 2
                strSql &= " AND " & a & ".KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " "
        End Select
        If PI_IsLog Then
            strSql &= " AND " & a & ".LOG_FL = " & CInt(FKDef.genmLogKbn.Delete) & " "
        End If
        Return strSql
    End Function

    Protected Overrides Function AddSelected(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Uri.gtypFK03Uri = Nothing
        Dim intRtn As Integer = FK03Uri.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 15 Then
            PO_ErrMsg = "売上データがありません。（データNO=" & PI_DataNo & "）"
            Return intRtn
        ElseIf intRtn <> 0 Then
            Return intRtn
        End If
        FK03Uri.m_SansyoInfo.SelLst.Add(typData)
        Return 0
    End Function

    Protected Overrides Sub ClearSelected()
        If FK03Uri.m_SansyoInfo.SelLst Is Nothing Then FK03Uri.m_SansyoInfo.SelLst = New List(Of FK03Uri.gtypFK03Uri)
        FK03Uri.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Uri.m_SansyoInfo.SelLst.Count
    End Function

    Protected Overrides Sub SetIsSelected()
        FK03Uri.m_SansyoInfo.IsSelected = True
    End Sub

    Protected Overrides Function LetFormClose() As Boolean
        Return FK03Uri.m_SansyoInfo.LetFormClose
    End Function

End Class
