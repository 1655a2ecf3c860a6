''' <summary>
''' 処理結果の戻り値（画面・処理の関数が返す値）。Com01 の結果コードと同じ値：
''' 正常 0、該当データなし 15、エラーは負。
''' </summary>
Public Module Com01Rtn

    ''' <summary>正常</summary>
    Public Const C_NORMAL As Integer = Com01Def.Com01Err.Ok
    ''' <summary>該当データなし</summary>
    Public Const C_ERROR_NOTFOUND As Integer = Com01Def.Com01Err.Inv
    ''' <summary>エラー</summary>
    Public Const C_ERROR As Integer = Com01Def.Com01Err.Ers

End Module
