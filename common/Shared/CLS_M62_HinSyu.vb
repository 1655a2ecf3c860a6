Option Explicit On

''' <summary>
''' 品種マスタ（M62_HIN_SYU）操作クラス
''' </summary>
''' <remarks>
''' An item kind (HIN_SYU_CD) groups products into sales or rental kinds (HIN_SYU_BNR) and carries
''' the accounting codes of its revenue for the accounting software (Yayoi, Daijin, Bugyo).
''' JUNJO is the display order. Results: 0 正常, 15 該当なし, -100 他で更新済み/キー重複,
''' -115 排他, -150 削除済み, -255 エラー (PO_ErrMsg). The record lock, adding, updating and
''' deleting (FncLockMyRec, FncInsert, FncUpdate, FncDelete) are CLS_MstRecBase's, over m_Cols.
''' </remarks>
Public Class CLS_M62_HinSyu
    Inherits CLS_MstRecBase(Of CLS_M62_HinSyu.gtypHinSyu)

#Region "メンバー定数の宣言"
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
            HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
            SIYO_KBN = FKDef.genmHinSyuSiyo.SiyoOn
            JUNJO = 0
            YAYOI_KASI_KMK = "" : YAYOI_KASI_HJO = "" : DAIJIN_KASI_KMK = "" : DAIJIN_KASI_HJO = ""
            BUGYO_KASI_KMK = "" : BUGYO_KASI_HJO = ""
            TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
#End Region

#Region "メンバー変数の宣言"
    Private Shared ReadOnly m_Cols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("HIN_SYU_CD", "CD"), New MstDataUtil.typCol("HIN_SYU_NM", "NM"),
        New MstDataUtil.typCol("HIN_SYU_RM", "RM"), New MstDataUtil.typCol("HIN_SYU_BNR"),
        New MstDataUtil.typCol("SIYO_KBN"), New MstDataUtil.typCol("JUNJO"),
        New MstDataUtil.typCol("YAYOI_KASI_KMK"), New MstDataUtil.typCol("YAYOI_KASI_HJO"),
        New MstDataUtil.typCol("DAIJIN_KASI_KMK"), New MstDataUtil.typCol("DAIJIN_KASI_HJO"),
        New MstDataUtil.typCol("BUGYO_KASI_KMK"), New MstDataUtil.typCol("BUGYO_KASI_HJO")}
    Private Shared ReadOnly m_ReadCols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("TRK_YMD"), New MstDataUtil.typCol("MNT_YMD"), New MstDataUtil.typCol("INPMAN"), New MstDataUtil.typCol("CNTER")}
#End Region

#Region "初期設定"
    Public Sub New(ByRef PI_Com01 As Com01)
        ' A lock read that fails is reported as "in use" whatever the cause.
        MyBase.New(PI_Com01,
                   New typRecDef With {.TableNm = C_TABLE, .KeyCol = New MstDataUtil.typCol("HIN_SYU_CD", "CD"),
                   .MstNm = C_MST_NM, .CdNm = "品種コード", .Cols = m_Cols,
                   .LockFailMsg = "他の端末または他の処理で処理中のため更新できません。"})
    End Sub
#End Region

#Region "読み込み"
    Private Const C_SQL_READ As String = "SELECT * FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 ORDER BY JUNJO, HIN_SYU_CD"
    ''' <summary>The same, with the names of the kind and the use that M62's sheet lists (HIN_SYU_BNR_NM, SIYO_KBN_NM).</summary>
    Private Const C_SQL_READ_NM As String = "SELECT *, CASE HIN_SYU_BNR WHEN 0 THEN N'販売' WHEN 51 THEN N'滅損' WHEN 101 THEN N'レンタル' ELSE N'' END AS HIN_SYU_BNR_NM, " &
                                            "CASE SIYO_KBN WHEN 1 THEN N'使用する' ELSE N'使用しない' END AS SIYO_KBN_NM FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 ORDER BY JUNJO, HIN_SYU_CD"

    ''' <summary>
    ''' 全品種（表示順）
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetHinSyu(ByRef PO_DataList As List(Of gtypHinSyu), ByRef PO_ErrMsg As String) As Integer
        Return FncReadList(NameOf(GetHinSyu), "品種", C_SQL_READ, {FK01.gstrKaiCd}, PO_DataList, AddressOf ToData, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 全品種をデータセットに読む（表示順）
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetHinSyu(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Return FncReadDs(NameOf(GetHinSyu), "品種", C_SQL_READ_NM, {FK01.gstrKaiCd}, PO_Ds, PI_TableNm, PO_ErrMsg)
    End Function

    ''' <summary>読み込んだ1行を1件にする</summary>
    Private Function ToData(ByVal PI_Row As DataRow) As gtypHinSyu
        Dim rec As New gtypHinSyu
        rec.Initialize()
        MstDataUtil.RowToStruct(PI_Row, rec, m_Cols)
        MstDataUtil.RowToStruct(PI_Row, rec, m_ReadCols)
        Return rec
    End Function
#End Region

End Class
