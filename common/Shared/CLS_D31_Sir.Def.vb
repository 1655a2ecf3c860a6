Option Explicit On

Partial Public Class CLS_D31_Sir

#Region "内部処理の戻り値"
    ''' <summary>正常終了</summary>
    Private Const STS_OK As Integer = 0
    ''' <summary>正常終了（＝STS_OK）</summary>
    Private Const RTN_OK As Integer = STS_OK
    ''' <summary>他の処理が先に更新していた（カウンタ不一致）。呼出し元に返す。</summary>
    Private Const STS_LOCKED As Integer = -100
    ''' <summary>ロック時のカウンタ不一致（＝STS_LOCKED）</summary>
    Private Const RTN_UPDCNTER_ERR As Integer = STS_LOCKED
    ''' <summary>ロック対象の行が既に削除されている</summary>
    Private Const RTN_INVDATA_ERR As Integer = -150
#End Region

End Class
