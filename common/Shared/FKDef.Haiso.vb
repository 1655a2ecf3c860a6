Option Explicit On

Partial Public Module FKDef

    ''' <summary>
    ''' 配送データの既定時刻の取り方（運用設定 HAISO_SET_DEFAULT_TIME = FK01.gunyHAISO_SET_DEFAULT_TIME）
    ''' </summary>
    ''' <remarks>
    ''' None leaves the delivery and return times empty; SyouhinBetu takes them per line from the
    ''' product master; HeadOnly sets them once on the slip header.
    ''' </remarks>
    Enum genmHaisoDefaultTime
        ''' <summary>既定時刻なし</summary>
        None = 0
        ''' <summary>商品別（商品マスタの時刻）</summary>
        SyouhinBetu = 1
        ''' <summary>ヘッダーのみ（伝票の時刻）</summary>
        HeadOnly = 2
    End Enum

End Module
