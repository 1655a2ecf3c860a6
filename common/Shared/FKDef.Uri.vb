Option Explicit On

Partial Public Module FKDef

    ''' <summary>
    ''' 税伝票の使い方（運用設定 USE_ZEIDENPYU = FK01.gunyUSE_ZEIDENPYU）
    ''' </summary>
    ''' <remarks>0 は税伝票を使わない。IkktuSehg は消費税を一括の税伝票（伝票No 999999999）で計上する。</remarks>
    Enum genmZeiDenTyp
        Nasi = 0
        IkktuSehg = 1
    End Enum

End Module
