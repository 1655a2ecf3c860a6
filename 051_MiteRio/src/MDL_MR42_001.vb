''' <summary>仕入先履歴照会（MR42）：起動と、仕入先1件の変更履歴の読み込み</summary>
Module MDL_MR42_001

    ''' <summary>
    ''' Program ID passed to RunMain.
    ''' </summary>
    Public Const C_PG_ID As String = "MR42"

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        ' The main form is built only when RunMain calls this function.
        MstRireki.RunMain(C_PG_ID, "仕入先履歴照会", Function() New FRM_MR42_001)
    End Sub

    ''' <summary>
    ''' 仕入先の履歴を "Main"（新規・変更前・削除）と "Sub"（変更後）に読む。入力者名 INP_NM、
    ''' 営業担当者名 EIG_TNT_NM、相殺得意先の略名 TOKSK_RM を添える。
    ''' </summary>
    ''' <returns>0:正常 -255:エラー</returns>
    Public Function GetData(ByVal PI_Cd As String, ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The left joins keep log rows whose staff or customer code has no master row, and ISNULL
        ' turns the missing name into an empty string; every join also matches KAISYA_CD.
        Return MstRireki.GetRireki("SELECT L.*, ISNULL(I.TAN_NM, '') AS INP_NM, ISNULL(E.TAN_NM, '') AS EIG_TNT_NM, ISNULL(T.TOKSK_RM, '') AS TOKSK_RM" &
                                 " FROM MR42_SIRSK_LOG AS L" &
                                 " LEFT JOIN M29_TANTO AS I ON I.KAISYA_CD = L.KAISYA_CD AND I.TAN_CD = L.INPMAN" &
                                 " LEFT JOIN M29_TANTO AS E ON E.KAISYA_CD = L.KAISYA_CD AND E.TAN_CD = L.EIG_TNT_CD" &
                                 " LEFT JOIN M32_TOKSK AS T ON T.KAISYA_CD = L.KAISYA_CD AND T.TOKSK_CD = L.SOUSAI_TOKSK_CD" &
                                 " WHERE L.KAISYA_CD = @p0 AND L.SIRSK_CD = @p1", PI_Cd, PO_Ds, PO_ErrMsg)
    End Function

End Module
