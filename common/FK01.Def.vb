''' <summary>
''' 商品マスタ（M52_HIN）の区分値を SQL に書くための列挙体（値はそのまま列の値）。
''' </summary>
Partial Public Module FK01

    ''' <summary>M52_HIN.ZAIKO_YOUHI（在庫管理の要否）: _0 不要, _1 要</summary>
    Public Enum FK01_M52_ZAIKO_YOUHI_FL
        _0 = 0
        _1 = 1
    End Enum

    ''' <summary>M52_HIN.SET_OYAKO_FL（セット商品の親子）: _0 セットでない, _1 セット親, _2 セット子</summary>
    Public Enum FK01_M52_SET_OYAKO_FL
        _0 = 0
        _1 = 1
        _2 = 2
    End Enum

End Module
