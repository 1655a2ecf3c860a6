Option Explicit On

''' <summary>
''' 販売年度（C02_HANB_NDO）操作クラス
''' </summary>
''' <remarks>
''' The fiscal years of the company and their monthly closing dates (SETL_YMD, FROM_YMD, TO_YMD,
''' MON_SIMYMD_n), as FK01's closing-date calculations read them. The callers only keep an
''' instance; the reads they need go through FK01.
''' </remarks>
Public Class CLS_C02_HanbNdo

#Region "メンバー定数の宣言"
    Private Const C_CLASS_NAME As String = "CLS_C02_HanbNdo"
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

End Class
