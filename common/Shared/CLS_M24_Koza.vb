Option Explicit On

''' <summary>
''' 口座マスタ（M24_KOZA）操作クラス
''' </summary>
''' <remarks>
''' The company's own bank accounts, into which customers pay (M32_TOKSK.KOZA_CD) and which the
''' offices print (M20_JIGYOUSYO.KOZA_CD_n). Results: 0 正常, 15 該当なし, -255 エラー.
''' </remarks>
Public Class CLS_M24_Koza
    Inherits CLS_MstBase

#Region "構造体"
    ''' <summary>口座 1件</summary>
    Public Structure gtypKoza
        ''' <summary>
        ''' CD and NM are filled from the columns KOZA_CD and KOZA_NM through the pairs in m_Cols.
        ''' The other fields carry the same names as their columns.
        ''' </summary>
        Public CD As String                     '口座コード
        Public NM As String                     '口座名
        Public BANK_CD As String                '銀行コード
        Public BANK_KM As String                '銀行名カナ
        Public SITEN_CD As String               '支店コード
        Public SITEN_KM As String               '支店名カナ
        Public KOZA_SYU As FKDef.genmKozaSyu    '預金種別
        Public KOZA_NO As String                '口座番号
        Public KANAMEIGI As String              '口座名義カナ
        Public YAYOI_HJO As String              '弥生会計 補助科目
        Public BUGYO_HJO As String              '勘定奉行 補助科目
        Public SIYO_KBN As FKDef.genmSiyoKbn    '使用区分
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public Sub Initialize()
            CD = "" : NM = "" : BANK_CD = "" : BANK_KM = "" : SITEN_CD = "" : SITEN_KM = ""
            ' A fresh account starts as an ordinary deposit (Futu) and in use (SiyoOn). CNTER
            ' stays at -1 until a read row sets it.
            KOZA_SYU = FKDef.genmKozaSyu.Futu : KOZA_NO = "" : KANAMEIGI = "" : YAYOI_HJO = "" : BUGYO_HJO = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : CNTER = -1
        End Sub
    End Structure
#End Region

#Region "メンバー変数の宣言"
    ''' <summary>
    ''' ToData uses this column-to-field map. A pair names the column and then the structure field,
    ''' and the single-name entries match fields of the same name. All sixteen fields of gtypKoza
    ''' appear, the management columns included.
    ''' </summary>
    Private Shared ReadOnly m_Cols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("KOZA_CD", "CD"), New MstDataUtil.typCol("KOZA_NM", "NM"),
        New MstDataUtil.typCol("BANK_CD"), New MstDataUtil.typCol("BANK_KM"),
        New MstDataUtil.typCol("SITEN_CD"), New MstDataUtil.typCol("SITEN_KM"),
        New MstDataUtil.typCol("KOZA_SYU"), New MstDataUtil.typCol("KOZA_NO"), New MstDataUtil.typCol("KANAMEIGI"),
        New MstDataUtil.typCol("YAYOI_HJO"), New MstDataUtil.typCol("BUGYO_HJO"), New MstDataUtil.typCol("SIYO_KBN"),
        New MstDataUtil.typCol("TRK_YMD"), New MstDataUtil.typCol("MNT_YMD"), New MstDataUtil.typCol("INPMAN"), New MstDataUtil.typCol("CNTER")}
#End Region

#Region "初期設定"
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01)
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' 全口座（口座コード順）
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetKoza(ByRef PO_DataList As List(Of gtypKoza), ByRef PO_ErrMsg As String) As Integer
        ' @p0 is bound to the current company code, so only that company's accounts come back,
        ' sorted by KOZA_CD. FncReadList runs the query and turns each row into a gtypKoza through
        ' ToData, and its result is returned unchanged.
        Return FncReadList(NameOf(GetKoza), "口座", "SELECT * FROM M24_KOZA WHERE KAISYA_CD = @p0 ORDER BY KOZA_CD", {FK01.gstrKaiCd},
                           PO_DataList, AddressOf ToData, PO_ErrMsg)
    End Function

    ''' <summary>読み込んだ1行を1件にする</summary>
    Private Function ToData(ByVal PI_Row As DataRow) As gtypKoza
        Dim rec As New gtypKoza
        ' Defaults are set before the row is copied in, so every field starts from the values of
        ' Initialize rather than Nothing.
        rec.Initialize()
        MstDataUtil.RowToStruct(PI_Row, rec, m_Cols)
        Return rec
    End Function
#End Region

End Class
