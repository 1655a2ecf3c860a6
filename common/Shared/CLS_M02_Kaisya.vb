Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 会社マスタ（M02_KAISYA）操作クラス
''' </summary>
''' <remarks>
''' The companies that share one database. m_Com01 is the connection the caller also uses for its
''' own transaction (for example deleting one company's rows from every table).
''' </remarks>
Public Class CLS_M02_Kaisya

#Region "メンバー定数の宣言"
    Private Const C_CLASS_NAME As String = "CLS_M02_Kaisya"
#End Region

#Region "メンバー変数の宣言"
    Public m_Com01 As Com01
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
    ''' 全会社を会社コード順に読む（列 KAISYA_CD・KAISYA_NM・KAISYA_RM ほか会社マスタの全列）
    ''' </summary>
    ''' <param name="PO_Ds">読み込み先（呼出し元が用意する）</param>
    ''' <param name="PI_TableNm">テーブル名（""=既定）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 15:会社なし -255:エラー</returns>
    Public Function GetKaisya(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "会社データを設定するDataSetがNothingです"
                Exit Try
            End If
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter("SELECT * FROM M02_KAISYA ORDER BY KAISYA_CD", PO_Ds, PI_TableNm)
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
            Else
                intRtn = 0
            End If
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        End Try
        Return intRtn
    End Function
#End Region

End Class
