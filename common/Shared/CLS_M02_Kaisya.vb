Option Explicit On

''' <summary>
''' 会社マスタ（M02_KAISYA）操作クラス
''' </summary>
''' <remarks>
''' The companies that share one database. m_Com01 is the connection the caller also uses for its
''' own transaction (for example deleting one company's rows from every table).
''' </remarks>
Public Class CLS_M02_Kaisya
    Inherits CLS_MstBase

#Region "初期設定"
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01)
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' 全会社を会社コード順に読む（列 KAISYA_CD・KAISYA_NM・KAISYA_RM ほか会社マスタの全列）
    ''' </summary>
    ''' <param name="PO_Ds">読み込み先（呼出し元が用意する）</param>
    ''' <param name="PI_TableNm">テーブル名（""=既定）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 15:会社なし -255:エラー</returns>
    Public Function GetKaisya(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Return FncReadDs(NameOf(GetKaisya), "会社", "SELECT * FROM M02_KAISYA ORDER BY KAISYA_CD", New Object() {}, PO_Ds, PI_TableNm, PO_ErrMsg)
    End Function
#End Region

End Class
