''' <summary>商品履歴照会（MR52）：起動と、商品1件の変更履歴（商品登録 M52 が MR52_HIN_LOG に残すもの）の読み込み</summary>
Module MDL_MR52_001

    ''' <summary>
    ''' MstRireki.RunMain receives this program ID.
    ''' </summary>
    Public Const C_PG_ID As String = "MR52"

    <STAThread()>
    Public Sub Main()
        ' The lambda delays building the form until RunMain calls it.
        MstRireki.RunMain(C_PG_ID, "商品履歴照会", Function() New FRM_MR52_001)
    End Sub

    ''' <summary>
    ''' 商品の履歴を "Main"（新規・変更前・削除）と "Sub"（変更後）に読む。入力者名 INP_NM と、
    ''' 商品種別・得意先・仕入先の略名 HIN_SYU_RM、TOKSK_RM、SIRSK_RM を添える。
    ''' </summary>
    ''' <returns>0:正常 -255:エラー</returns>
    Public Function GetData(ByVal PI_Cd As String, ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Each LEFT JOIN keeps every log row even when the matching person, product type, customer
        ' or supplier row is missing, and ISNULL then turns that missing name into "".
        Return MstRireki.GetRireki("SELECT L.*, ISNULL(I.TAN_NM, '') AS INP_NM, ISNULL(Y.HIN_SYU_RM, '') AS HIN_SYU_RM," &
                                 " ISNULL(T.TOKSK_RM, '') AS TOKSK_RM, ISNULL(S.SIRSK_RM, '') AS SIRSK_RM" &
                                 " FROM MR52_HIN_LOG AS L" &
                                 " LEFT JOIN M29_TANTO AS I ON I.KAISYA_CD = L.KAISYA_CD AND I.TAN_CD = L.INPMAN" &
                                 " LEFT JOIN M62_HIN_SYU AS Y ON Y.KAISYA_CD = L.KAISYA_CD AND Y.HIN_SYU_CD = L.HIN_SYU_CD" &
                                 " LEFT JOIN M32_TOKSK AS T ON T.KAISYA_CD = L.KAISYA_CD AND T.TOKSK_CD = L.TOKSK_CD" &
                                 " LEFT JOIN M42_SIRSK AS S ON S.KAISYA_CD = L.KAISYA_CD AND S.SIRSK_CD = L.SIRSK_CD" &
                                 " WHERE L.KAISYA_CD = @p0 AND L.HIN_CD = @p1", PI_Cd, PO_Ds, PO_ErrMsg)
    End Function

End Module
