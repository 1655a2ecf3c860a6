Option Explicit On

Partial Public Class FRM_FK23

#Region "処理結果"
    ''' <summary>正常終了</summary>
    Private Const C_NORMAL As Integer = 0
    ''' <summary>該当なし（FK01_FncCheckHyojiPG の「表示中」、ウィンドウハンドル未登録）</summary>
    Private Const C_INVALID As Integer = 15
    ''' <summary>異常終了（初期値）</summary>
    Private Const C_SYSERR_REETRY As Integer = -255
#End Region

End Class
