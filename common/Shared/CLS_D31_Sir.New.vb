Option Explicit On

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 仕入伝票クラスの初期化: every statement of the class runs through PI_Com01 (m_Com01).
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D31_Sir初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

    End Sub

End Class
