Option Explicit On

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 仕入伝票クラスの初期化: the database class that every read and update of the slip uses
    ''' (its transaction included), as CLS_D11_Uri takes it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D31_Sir初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        'データ検索条件のプロパティ
        Me.m_Joken.Initialize()

    End Sub

End Class
