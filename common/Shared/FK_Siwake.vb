Option Explicit On

''' <summary>
''' 会計ソフト連携（弥生会計 F21・奉行i F23）の仕訳ワーク作成で共通の手順。
''' </summary>
Public Module FK_Siwake

    ''' <summary>
    ''' Returns PO_MntYmd for a data number, which MakeWkData_Aka hands on to InsertAka; any
    ''' non-zero return makes MakeWkData_Aka stop with -255.
    ''' </summary>
    Public Delegate Function SeekLog(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
    Public Delegate Function InsertAka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByVal PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, ByVal PI_MntYmd_Del As String) As Integer

    ''' <summary>
    ''' 赤の仕訳ワーク（弥生 F21・奉行i F23 の MakeWkData_Sha と同じ手順）：転記済みの後に修正された伝票（黒のワークの TENSO_FL 変更）と
    ''' 削除された伝票（履歴ヘッダの削除行）の、転記した版を赤としてワークに追加する。P_Step（進捗のステップ）は 100 進む。
    ''' </summary>
    Public Function MakeWkData_Aka(ByVal PI_frmSyori As FRM_COM09_001, ByRef P_Step As typStepInfo, ByVal PI_WkTbl As String, ByVal PI_LogTbl As String,
                                    ByVal PI_Seek As SeekLog, ByVal PI_Insert As InsertAka, ByRef PO_ErrMsg As String) As Integer
        ' Reused for every row; each SeekLog call overwrites it before InsertAka reads it.
        Dim sMntYmd As String = ""
        Dim dsChg As New DataSet
        Dim dsDel As New DataSet
        ' Collects data numbers of Tenki work rows whose TENSO_FL is Henko; DISTINCT gives one red
        ' entry per slip rather than per line.
        Select Case gcnnMain.ExecuteAdapter("SELECT DISTINCT SW.DATA_NO FROM " & PI_WkTbl & " AS SW WHERE SW.LOG_FL = @p0 AND SW.TENSO_FL = @p1 AND SW.DATA_KBN = @p2",
                                            dsChg, "", CInt(FKDef.genmLogKbn.None), CInt(FKDef.genmTensoFl.Henko), CInt(enmDataKbn.Tenki))
            ' Inv (no rows) is not an error; the loop below then simply does nothing.
            Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
            Case Else
                PO_ErrMsg = "仕訳ワークの読み込みに失敗しました。"
                Return -255
        End Select
        Select Case gcnnMain.ExecuteAdapter("SELECT L.DATA_NO, L.MNT_YMD FROM " & PI_LogTbl & " AS L WHERE L.LOG_FL = @p0 AND L.TENSO_FL = @p1 AND L.KAISYA_CD = @p2",
                                            dsDel, "", CInt(FKDef.genmLogKbn.Delete), CInt(FKDef.genmTensoFl.Henko), gstrKaiCd)
            Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
            Case Else
                PO_ErrMsg = "履歴データヘッダの読み込みに失敗しました。"
                Return -255
        End Select
        ' Changed slips are handled before deleted ones, and each of them gets Rireki_NotDel and
        ' an empty deletion time.
        For Each dr As DataRow In dsChg.Tables(0).Rows
            If PI_Seek(CInt(dr("DATA_NO")), sMntYmd, PO_ErrMsg) <> 0 Then Return -255
            If PI_Insert(CInt(dr("DATA_NO")), sMntYmd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "") <> 0 Then Return -255
            ' DoEvents lets a click on the cancel button be processed; cancelling returns -100,
            ' and rows already inserted stay in the work table.
            Application.DoEvents()
            If PI_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Return -100
            End If
        Next
        For Each dr As DataRow In dsDel.Tables(0).Rows
            If PI_Seek(CInt(dr("DATA_NO")), sMntYmd, PO_ErrMsg) <> 0 Then Return -255
            ' The deletion time is passed down to milliseconds in yyyy-MM-dd HH:mm:ss.fff form.
            If PI_Insert(CInt(dr("DATA_NO")), sMntYmd, enmDataKbn.Rireki_Del, PO_ErrMsg, CDate(dr("MNT_YMD")).ToString("yyyy-MM-dd HH:mm:ss.fff")) <> 0 Then Return -255
            Application.DoEvents()
            If PI_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Return -100
            End If
        Next
        ' The progress bar moves by 100 once, and only after both loops finish.
        P_Step.PbrVal += 100
        PI_frmSyori.ShowProgress(P_Step.StepNo, P_Step.PbrVal, P_Step.PbrMax)
        Return 0
    End Function

End Module
