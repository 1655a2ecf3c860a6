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
        ' intState stays 0 for any value other than Mi, Mi_Lock, Sumi or Sumi_Lock; 1 and 2 follow
        ' the order of StateItems below, so for example Sumi_Lock starts the state choice on 計上済.
        Dim intState As Integer = 0
        Select Case PI_InitialCond.Default_KeijoFl
            Case FK03Uri.genmFK03InitialCond_KeijoFl.Mi, FK03Uri.genmFK03InitialCond_KeijoFl.Mi_Lock
                intState = 1
            Case FK03Uri.genmFK03InitialCond_KeijoFl.Sumi, FK03Uri.genmFK03InitialCond_KeijoFl.Sumi_Lock
                intState = 2
        End Select
        ' Only the three _Lock values lock the state choice. Mi_Lock gives state 1 and lock True,
        ' while Any_Lock gives state 0 and lock True.
        Dim blnLock As Boolean = (PI_InitialCond.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Mi_Lock _
                                  OrElse PI_InitialCond.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Sumi_Lock _
                                  OrElse PI_InitialCond.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Any_Lock)
        Dim typDef As New typSansyoDef With {
            .GamenNm = "売上参照", .ToriskNm = "得意先", .StateNm = "計上",
            .StateItems = {"全て", "未計上", "計上済"},
            .ListCols = {New typListCol("DEN_NO", "伝票番号", 80),
                         New typListCol("DEN_YMD", "伝票日付", 85),
                         New typListCol("TOKSK_CD", "得意先", 90),
                         New typListCol("TOKSK_RM", "得意先略称", 140),
                         New typListCol("NOUNYU_NM1", "納入先", 140),
                         New typListCol("KENMEI", "件名", 140),
                         New typListCol("KEIJO_NM", "計上", 55),
                         New typListCol("LOG_NM", "削除", 45)},
            .TableNm = "D11_URI_HD", .LogTableNm = "DR11_URI_HD_LOG", .TableAlias = "UH",
            .KeyCol = "DATA_NO", .NoCol = "DEN_NO", .ToriskCol = "TOKSK_CD", .ToriskTableNm = "M32_TOKSK"}
        ' The last two arguments come from Default_LogData. The first is True for every value
        ' except OutOfUse. The second is True only for Include, so any other value in use gives
        ' True, False.
        InitSansyo(typDef, PI_InitialCond.CanMultiSelect, intState, blnLock,
                   PI_InitialCond.Default_LogData <> FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Uri.genmFK03UriInitialCond_LogData.Include)
    End Sub

    ''' <summary>
    ''' Adds the 納入先 and 件名 columns, plus the column that KeijoColSql builds, to the base query's
    ''' list columns. Every name is qualified by the alias, so PI_Alias "UH" gives "UH.NOUNYU_NM1,
    ''' UH.KENMEI, …".
    ''' </summary>
    Protected Overrides Function ListColsSql(ByVal PI_Alias As String) As String
        Return PI_Alias & ".NOUNYU_NM1, " & PI_Alias & ".KENMEI, " & KeijoColSql(PI_Alias)
    End Function

    Protected Overrides Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        Return KeijoWhereSql(PI_Alias, PI_Joken)
    End Function

    ''' <summary>
    ''' Passes through the return code of GetOneDenpyoWithLog. Only on 0 is the slip appended to the
    ''' shared SelLst; on any other code the list is unchanged and the reason is in PO_ErrMsg.
    ''' </summary>
    Protected Overrides Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Uri.gtypFK03Uri = Nothing
        Dim intRtn As Integer = FK03Uri.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 0 Then FK03Uri.m_SansyoInfo.SelLst.Add(typData)
        Return intRtn
    End Function

    Protected Overrides Sub ClearSelected()
        ' SelectedCount and AddDenpyo use SelLst with no Nothing check, so the list is created
        ' here when it does not exist yet.
        If FK03Uri.m_SansyoInfo.SelLst Is Nothing Then FK03Uri.m_SansyoInfo.SelLst = New List(Of FK03Uri.gtypFK03Uri)
        FK03Uri.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Uri.m_SansyoInfo.SelLst.Count
    End Function

    ''' <summary>
    ''' Sets the flag in the shared FK03Uri.m_SansyoInfo, where the caller of the reference screen
    ''' reads the result.
    ''' </summary>
    Protected Overrides Sub SetIsSelected()
        FK03Uri.m_SansyoInfo.IsSelected = True
    End Sub

    ''' <summary>
    ''' The answer comes from the shared FK03Uri.m_SansyoInfo, not from this form.
    ''' </summary>
    Protected Overrides Function LetFormClose() As Boolean
        Return FK03Uri.m_SansyoInfo.LetFormClose
    End Function

End Class
