Option Strict Off
Option Explicit On

''' <summary>
''' 入出庫参照（FK03Nsk.ShowSansyo の画面）: 入出庫伝票の一覧（伝票日付・伝票No・担当者で絞る）
''' </summary>
Public Class FRM_FK03_NSK
    Inherits FRM_FK03_Base

    ''' <summary>初期条件：複数選択、削除伝票（履歴）の扱い</summary>
    Public Sub New(ByVal PI_CanMultiSelect As Boolean, ByVal PI_LogData As FK03Nsk.genmFK03NskInitialCond_LogData)
        MyBase.New()
        Dim typDef As New typSansyoDef With {
            .GamenNm = "入出庫参照", .ToriskNm = "担当者", .StateNm = "伝区",
            .StateItems = {"全て"},
            .ListCols = {New typListCol("DEN_NO", "伝票番号", 80),
                         New typListCol("DEN_YMD", "入出庫日", 85),
                         New typListCol("DENKU_CD", "伝区", 50),
                         New typListCol("NYUSOUKO_CD", "入庫倉庫", 80),
                         New typListCol("SYUSOUKO_CD", "出庫倉庫", 80),
                         New typListCol("TAN_CD", "担当者", 70),
                         New typListCol("TAN_RM", "担当者略名", 120),
                         New typListCol("LOG_NM", "削除", 45)},
            .TableNm = "D41_NYUSYU_HD", .LogTableNm = "DR41_NYUSYU_HD_LOG", .TableAlias = "NH",
            .KeyCol = "DATA_NO", .NoCol = "DEN_NO", .ToriskCol = "TAN_CD", .ToriskTableNm = "M29_TANTO"}
        InitSansyo(typDef, PI_CanMultiSelect, 0, True,
                   PI_LogData <> FK03Nsk.genmFK03NskInitialCond_LogData.OutOfUse,
                   PI_LogData = FK03Nsk.genmFK03NskInitialCond_LogData.Include)
    End Sub

    Protected Overrides Function ListColsSql(ByVal PI_Alias As String) As String
        Return PI_Alias & ".DENKU_CD, " & PI_Alias & ".NYUSOUKO_CD, " & PI_Alias & ".SYUSOUKO_CD, "
    End Function

    Protected Overrides Function ListWhereSql(ByVal PI_Alias As String, ByVal PI_Joken As typJoken) As String
        Return ""
    End Function

    Protected Overrides Function AddDenpyo(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim typData As FK03Nsk.gtypFK03Nsk = Nothing
        Dim intRtn As Integer = FK03Nsk.GetOneDenpyoWithLog(PI_DataNo, typData, PO_ErrMsg)
        If intRtn = 0 Then FK03Nsk.m_SansyoInfo.SelLst.Add(typData)
        Return intRtn
    End Function

    Protected Overrides Sub ClearSelected()
        If FK03Nsk.m_SansyoInfo.SelLst Is Nothing Then FK03Nsk.m_SansyoInfo.SelLst = New List(Of FK03Nsk.gtypFK03Nsk)
        FK03Nsk.m_SansyoInfo.SelLst.Clear()
    End Sub

    Protected Overrides Function SelectedCount() As Integer
        Return FK03Nsk.m_SansyoInfo.SelLst.Count
    End Function

    Protected Overrides Sub SetIsSelected()
        FK03Nsk.m_SansyoInfo.IsSelected = True
    End Sub

    Protected Overrides Function LetFormClose() As Boolean
        Return FK03Nsk.m_SansyoInfo.LetFormClose
    End Function

End Class
