Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 品種マスタ（M62_HIN_SYU）操作クラス
''' </summary>
''' <remarks>
''' An item kind (HIN_SYU_CD) groups products into sales or rental kinds (HIN_SYU_BNR) and carries
''' the accounting codes of its revenue for the accounting software (Yayoi, Daijin, Bugyo).
''' JUNJO is the display order. Results: 0 正常, 15 該当なし, -100 他で更新済み/キー重複,
''' -115 排他, -150 削除済み, -255 エラー (PO_ErrMsg).
''' </remarks>
Public Class CLS_M62_HinSyu

#Region "メンバー定数の宣言"
    Private Const C_CLASS_NAME As String = "CLS_M62_HinSyu"
    Private Const C_TABLE As String = "M62_HIN_SYU"
    Private Const C_MST_NM As String = "品種マスタ"
#End Region

#Region "構造体"
    ''' <summary>品種 1件</summary>
    Public Structure gtypHinSyu
        Public CD As String                         '品種コード
        Public NM As String                         '品種名
        Public RM As String                         '品種略称
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr   '品種分類
        Public SIYO_KBN As FKDef.genmHinSyuSiyo     '使用区分
        Public JUNJO As Integer                     '表示順
        Public YAYOI_KASI_KMK As String             '弥生会計 貸方科目
        Public YAYOI_KASI_HJO As String             '弥生会計 貸方補助
        Public DAIJIN_KASI_KMK As String            '会計大臣 貸方科目
        Public DAIJIN_KASI_HJO As String            '会計大臣 貸方補助
        Public BUGYO_KASI_KMK As String             '勘定奉行 貸方科目
        Public BUGYO_KASI_HJO As String             '勘定奉行 貸方補助
        Public TRK_YMD As String                    '登録日
        Public MNT_YMD As String                    '更新日
        Public INPMAN As String                     '入力者
        Public CNTER As Integer                     'カウンタ
        Public KousinSiji As MstDef.defKousin       '更新指示
        Public Sub Initialize()
            CD = "" : NM = "" : RM = ""
            HIN_SYU_BNR = CType(0, FKDef.genmHinSyuBnr)
            SIYO_KBN = CType(1, FKDef.genmHinSyuSiyo)
            JUNJO = 0
            YAYOI_KASI_KMK = "" : YAYOI_KASI_HJO = "" : DAIJIN_KASI_KMK = "" : DAIJIN_KASI_HJO = ""
            BUGYO_KASI_KMK = "" : BUGYO_KASI_HJO = ""
            TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
#End Region

#Region "メンバー変数の宣言"
    Public m_Com01 As Com01

    Private Shared ReadOnly m_Cols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("HIN_SYU_CD", "CD"), New MstDataUtil.typCol("HIN_SYU_NM", "NM"),
        New MstDataUtil.typCol("HIN_SYU_RM", "RM"), New MstDataUtil.typCol("HIN_SYU_BNR"),
        New MstDataUtil.typCol("SIYO_KBN"), New MstDataUtil.typCol("JUNJO"),
        New MstDataUtil.typCol("YAYOI_KASI_KMK"), New MstDataUtil.typCol("YAYOI_KASI_HJO"),
        New MstDataUtil.typCol("DAIJIN_KASI_KMK"), New MstDataUtil.typCol("DAIJIN_KASI_HJO"),
        New MstDataUtil.typCol("BUGYO_KASI_KMK"), New MstDataUtil.typCol("BUGYO_KASI_HJO")}
    Private Shared ReadOnly m_ReadCols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("TRK_YMD"), New MstDataUtil.typCol("MNT_YMD"), New MstDataUtil.typCol("INPMAN"), New MstDataUtil.typCol("CNTER")}
    Private Shared ReadOnly m_KeyCols As MstDataUtil.typCol() = {New MstDataUtil.typCol("HIN_SYU_CD", "CD")}
#End Region

#Region "初期設定"
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub
#End Region

#Region "読み込み"
    Private Const C_SQL_READ As String = "SELECT * FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 ORDER BY JUNJO, HIN_SYU_CD"

    ''' <summary>
    ''' 全品種（表示順）
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetHinSyu(ByRef PO_DataList As List(Of gtypHinSyu), ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "品種データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()
            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(C_SQL_READ, ds, "", FK01.gstrKaiCd)
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = C_MST_NM & "の読み込みに失敗しました。"
                Exit Try
            End If
            Dim rec As New gtypHinSyu
            For Each dr As DataRow In ds.Tables(0).Rows
                rec.Initialize()
                MstDataUtil.RowToStruct(dr, rec, m_Cols)
                MstDataUtil.RowToStruct(dr, rec, m_ReadCols)
                PO_DataList.Add(rec)
            Next
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 全品種をデータセットに読む（表示順）
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetHinSyu(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "品種データを設定するDataSetがNothingです"
                Return -255
            End If
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(C_SQL_READ, PO_Ds, PI_TableNm, FK01.gstrKaiCd)
            If ret = Com01Def.Com01Err.Inv Then Return 15
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = C_MST_NM & "の読み込みに失敗しました。"
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
            Return -255
        End Try
    End Function
#End Region

#Region "更新"
    ''' <summary>追加</summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypHinSyu, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lstValues As New List(Of Object)
        Dim strSql As String = MstDataUtil.MakeInsert(C_TABLE, PI_AddStruct, m_Cols, PI_AddStruct.TRK_YMD, PI_AddStruct.MNT_YMD, PI_AddStruct.INPMAN, lstValues)
        Return FncRun(strSql, lstValues, PI_AddStruct.CD, PI_CanCommit, "追加", -2, PO_ErrMsg)
    End Function

    ''' <summary>更新（カウンタ PI_UpdStruct.CNTER を確かめる）</summary>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypHinSyu, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lstValues As New List(Of Object)
        Dim strSql As String = MstDataUtil.MakeUpdate(C_TABLE, PI_UpdStruct, m_Cols, m_KeyCols, PI_UpdStruct.MNT_YMD, PI_UpdStruct.INPMAN, lstValues)
        Return FncRun(strSql, lstValues, PI_UpdStruct.CD, PI_CanCommit, "更新", PI_UpdStruct.CNTER, PO_ErrMsg)
    End Function

    ''' <summary>削除</summary>
    Public Function FncDelete(ByVal PI_Cd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lstValues As New List(Of Object)
        lstValues.Add(FK01.gstrKaiCd)
        lstValues.Add(Trim(PI_Cd))
        Return FncRun("DELETE FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 AND HIN_SYU_CD = @p1", lstValues, PI_Cd, PI_CanCommit, "削除", -1, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 自レコードのロックとカウンタ確認（PI_OldCnter=-1 は確かめない）
    ''' </summary>
    ''' <returns>0:正常 -100:他で更新済み -150:削除済み -255:エラー</returns>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(
                "SELECT CNTER FROM M62_HIN_SYU WITH (UPDLOCK) WHERE KAISYA_CD = @p0 AND HIN_SYU_CD = @p1", ds, "", FK01.gstrKaiCd, Trim(PI_Cd))
            If ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。(" & C_MST_NM & "　品種コード[" & PI_Cd & "])"
                Return -150
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。(" & C_MST_NM & "　品種コード[" & PI_Cd & "])"
                Return -255
            ElseIf PI_OldCnter <> -1 AndAlso CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。(" & C_MST_NM & "　品種コード[" & PI_Cd & "])"
                Return -100
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
            Return -255
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' 追加・更新・削除の実行（PI_OldCnter=-2 はロックなし＝追加）
    ''' </summary>
    Private Function FncRun(ByVal PI_Sql As String, ByVal PI_Values As List(Of Object), ByVal PI_Cd As String, ByVal PI_CanCommit As Boolean,
                            ByVal PI_SyoriNm As String, ByVal PI_OldCnter As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Dim bTran As Boolean = False
        Try
            PO_ErrMsg = ""
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTran = True
            End If
            If PI_OldCnter <> -2 Then
                intRtn = FncLockMyRec(PI_Cd, PO_ErrMsg, PI_OldCnter)
                If intRtn <> 0 Then Exit Try
                intRtn = -255
            End If
            Dim ret As Com01Def.Com01Err = m_Com01.RunSql(PI_Sql, 0, PI_Values.ToArray())
            If ret = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。(" & C_MST_NM & "　品種コード[" & PI_Cd & "])"
                intRtn = -100
                Exit Try
            ElseIf ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、" & PI_SyoriNm & "できませんでした。(" & C_MST_NM & "　品種コード[" & PI_Cd & "])"
                intRtn = -115
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = C_MST_NM & "の" & PI_SyoriNm & "に失敗しました。(品種コード[" & PI_Cd & "])"
                Exit Try
            End If
            If PI_CanCommit Then
                m_Com01.Commit()
                bTran = False
            End If
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If bTran Then m_Com01.RollBack()
        End Try
        Return intRtn
    End Function
#End Region

End Class
