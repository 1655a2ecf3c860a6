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

    ''' <summary>
    ''' レンタル明細の対象日数の数え始め（売上明細の期間欄）：Start は開始日から数え、終了日を設定する。
    ''' </summary>
    Enum genmTaisyouNissuuStartKbn
        Nasi = 0
        Start = 1
    End Enum

End Module
