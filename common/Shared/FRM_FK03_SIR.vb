Option Strict Off
Option Explicit On

''' <summary>
''' 仕入参照（FK03Sir.ShowSansyo の画面）
''' </summary>
Public Class FRM_FK03_SIR
    Inherits FRM_FK03_Base

    ''' <summary>
    ''' 初期条件：計上区分（_Lock は変更不可）、複数選択、削除伝票（履歴）の扱い
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Sir.gtypFK03SirInitialCond)
        MyBase.New()
        ' Mi and Mi_Lock start on 未計上 (1), and Sumi and Sumi_Lock start on 計上済 (2). Any, Any_Lock
        ' and any other value start on 全て (0).
        Dim intState As Integer = 0
        Select Case PI_InitialCond.Default_KeijoFl
            Case FK03Sir.genmFK03InitialCond_KeijoFl.Mi, FK03Sir.genmFK03InitialCond_KeijoFl.Mi_Lock
                intState = 1
            Case FK03Sir.genmFK03InitialCond_KeijoFl.Sumi, FK03Sir.genmFK03InitialCond_KeijoFl.Sumi_Lock
                intState = 2
        End Select
        ' All three _Lock values set the lock, including Any_Lock, which keeps the choice on 全て.
        Dim blnLock As Boolean = (PI_InitialCond.Default_KeijoFl = FK03Sir.genmFK03InitialCond_KeijoFl.Mi_Lock _
                                  OrElse PI_InitialCond.Default_KeijoFl = FK03Sir.genmFK03InitialCond_KeijoFl.Sumi_Lock _
                                  OrElse PI_InitialCond.Default_KeijoFl = FK03Sir.genmFK03InitialCond_KeijoFl.Any_Lock)
        Dim typDef As New typSansyoDef With {
            .GamenNm = "仕入参照", .ToriskNm = "仕入先", .StateNm = "計上",
            .StateItems = {"全て", "未計上", "計上済"},
            .ListCols = {New typListCol("DEN_NO", "伝票番号", 80),
                         New typListCol("DEN_YMD", "伝票日付", 85),
                         New typListCol("SIRSK_CD", "仕入先", 90),
                         New typListCol("SIRSK_RM", "仕入先略称", 140),
                         New typListCol("CHOKUSO_NM1", "直送先", 140),
                         New typListCol("KENMEI", "件名", 140),
                         New typListCol("KEIJO_NM", "計上", 55),
                         New typListCol("LOG_NM", "削除", 45)},
            .TableNm = "D31_SIR_HD", .LogTableNm = "DR31_SIR_HD_LOG", .TableAlias = "SH",
            .KeyCol = "DATA_NO", .NoCol = "DEN_NO", .ToriskCol = "SIRSK_CD", .ToriskTableNm = "M42_SIRSK"}
        ' Deleted slips are offered unless the setting is OutOfUse, and the last argument is True
        ' only for Include.
        InitSansyo(typDef, PI_InitialCond.CanMultiSelect, intState, blnLock,
                   PI_InitialCond.Default_LogData <> FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse,
                   PI_InitialCond.Default_LogData = FK03Sir.genmFK03SirInitialCond_LogData.Include)
    End Sub

    Protected Overrides Function ListColsSql(ByVal PI_Alias As String) As String
        ' The 計上 column and its SQL come from KeijoColSql. This class adds only CHOKUSO_NM1 and
        ' KENMEI ahead of it.
        Return PI_Alias & ".CHOKUSO_NM1, " & PI_Alias & ".KENMEI, " & KeijoColSql(PI_Alias)
    End Function

    Protected Overrides Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        ' All StateIdx handling for 未計上 and 計上済 is left to KeijoWhereSql, and this screen adds no
        ' condition of its own.
        Return KeijoWhereSql(PI_Alias, PI_Joken)
    End Function

    Protected Overrides Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Sir.gtypFK03Sir = Nothing
        ' Only a return of 0 adds the loaded slip to the list shared through FK03Sir.m_SansyoInfo.
        ' Any other code, with its message, goes back to the caller.
        Dim intRtn As Integer = FK03Sir.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 0 Then FK03Sir.m_SansyoInfo.SelLst.Add(typData)
        Return intRtn
    End Function

    Protected Overrides Sub ClearSelected()
        ' The list is created when missing, because AddDenpyo and SelectedCount use SelLst without
        ' a Nothing check.
        If FK03Sir.m_SansyoInfo.SelLst Is Nothing Then FK03Sir.m_SansyoInfo.SelLst = New List(Of FK03Sir.gtypFK03Sir)
        FK03Sir.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Sir.m_SansyoInfo.SelLst.Count
    End Function

    Protected Overrides Sub SetIsSelected()
        FK03Sir.m_SansyoInfo.IsSelected = True
    End Sub

    Protected Overrides Function LetFormClose() As Boolean
        ' The close decision is read from the shared FK03Sir.m_SansyoInfo, not from this form.
        Return FK03Sir.m_SansyoInfo.LetFormClose
    End Function

End Class
