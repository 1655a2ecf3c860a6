Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 口座マスタ（M24_KOZA）操作クラス
''' </summary>
''' <remarks>
''' The company's own bank accounts, into which customers pay (M32_TOKSK.KOZA_CD) and which the
''' offices print (M20_JIGYOUSYO.KOZA_CD_n). Results: 0 正常, 15 該当なし, -255 エラー.
''' </remarks>
Public Class CLS_M24_Koza

#Region "メンバー定数の宣言"
    Private Const C_CLASS_NAME As String = "CLS_M24_Koza"
#End Region

#Region "構造体"
    ''' <summary>口座 1件</summary>
    Public Structure gtypKoza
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
            KOZA_SYU = FKDef.genmKozaSyu.Futu : KOZA_NO = "" : KANAMEIGI = "" : YAYOI_HJO = "" : BUGYO_HJO = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : CNTER = -1
        End Sub
    End Structure
#End Region

#Region "メンバー変数の宣言"
    Public m_Com01 As Com01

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
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' 全口座（口座コード順）
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetKoza(ByRef PO_DataList As List(Of gtypKoza), ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "口座データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()
            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter("SELECT * FROM M24_KOZA WHERE KAISYA_CD = @p0 ORDER BY KOZA_CD", ds, "", FK01.gstrKaiCd)
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try
            End If
            Dim rec As New gtypKoza
            For Each dr As DataRow In ds.Tables(0).Rows
                rec.Initialize()
                MstDataUtil.RowToStruct(dr, rec, m_Cols)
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
#End Region

End Class
