Option Explicit On

Partial Public Class CLS_D11_Uri

#Region "内部処理の戻り値"
    ''' <summary>
    ''' Results of the internal update, insert and delete steps (Update_*, Insert_*, Delete_*):
    ''' 0 when the step succeeded; any other value is a failure whose text is in PO_ErrMsg.
    ''' </summary>
    Private Enum enmUpdRet As Integer
        OK = 0
    End Enum

    Private Enum enmInsRet As Integer
        OK = 0
    End Enum

    Private Enum enmDelRet As Integer
        OK = 0
    End Enum
#End Region

End Class
