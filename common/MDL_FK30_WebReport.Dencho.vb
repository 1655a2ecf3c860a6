''' <summary>
''' 電子帳簿（仕入入力の添付ファイル）: after a slip is saved, its attached file is filed in WebReport
''' under the trading partner's code (as the prints file theirs under the customer code).
''' </summary>
Partial Public Module MDL_FK30_WebReport

    ''' <summary>
    ''' bHenkou True: the slip's file (PI_Data.FilePath) replaces what the ledger holds for the slip
    ''' (PO_Result 1 uploaded); False: the slip's entry is taken out of the ledger (PO_Result 3).
    ''' PO_Result stays 0 when nothing was done (no file, WebReport not reachable).
    ''' </summary>
    Public Sub SubWRUpdateDencho(ByVal PI_Data As gtypWRUploadData, ByVal bHenkou As Boolean, ByRef PO_Result As Integer)
        Dim strMsg As String = ""
        PO_Result = 0
        If ConnectToWebReportDB(strMsg) <> 0 OrElse GetWRKeiyakuInfo(strMsg) <> 0 OrElse GetWRAzureInfo(strMsg) <> 0 Then Exit Sub
        Dim strUser As String = Trim(PI_Data.TorihikiskCd)
        If ChoboRecordCheck(PI_Data.TKbn, strUser, PI_Data.PgId, PI_Data.DataNo, PI_Data.PgNm, PI_Data.Inpman, strMsg, 0) <> 0 Then Exit Sub
        If Not bHenkou Then
            PO_Result = 3
        ElseIf Trim(PI_Data.FilePath) <> "" AndAlso WRUploadProcess(PI_Data, 0, strUser, strMsg, 0) = 0 Then
            PO_Result = 1
        End If
    End Sub

End Module
