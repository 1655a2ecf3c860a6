Option Explicit On

''' <summary>売上分析表の条件と種類（画面、順位表 MDL_LU41_002、推移表 MDL_LU41_003 が読む）</summary>
Module MDL_LU41_001

    ''' <summary>表選択（cboTyohyo の順）</summary>
    Public Enum TyohyoSyu As Integer
        ''' <summary>
        ''' Juni is 0 and Suii follows it, so each value equals its item index in cboTyohyo and a
        ''' SelectedIndex can be cast directly.
        ''' </summary>
        Juni = 0        '順位表
        Suii            '推移表
    End Enum

    ''' <summary>集計対象（cboSyukei の順）</summary>
    Public Enum SyukeiTaisyo As Integer
        ''' <summary>
        ''' The values run from 0 in the order of cboSyukei; adding or moving a member shifts every
        ''' later value and must match the combo's item order.
        ''' </summary>
        Toksk = 0       '得意先
        TokskBnr        '得意先分類
        Seqsk           '請求先
        Hin             '商品
        HinBnr1         '商品分類１
        Tanto           '売上担当者
        Buka            '売上部課
        Jigyou          '売上事業所
        Hinsyu          '商品種別
        Tiku            '地区
        Mokuteki        '使用目的
    End Enum

    ''' <summary>順位表の順位項目</summary>
    Public Enum JuniKoumoku As Integer
        Uri = 0         '売上額
        Ara             '粗利額
        Sur             '数量
    End Enum

    ''' <summary>順位表の並び順（詳細設定）</summary>
    Public Enum JuniSort As Integer
        ''' <summary>
        ''' Best is 0, so a JokenJuni built without setting SortCd, as in Initialize, starts as
        ''' 上位から.
        ''' </summary>
        Best = 0        '上位から
        Worst           '下位から
        Cd              'コード順
    End Enum

    ''' <summary>自社（得意先種別 自社）の出力</summary>
    Public Enum JisyaSyuturyoku As Integer
        ''' <summary>
        ''' Ari is 0, so the default of a new structure is to output the own company; Initialize
        ''' also sets it explicitly.
        ''' </summary>
        Ari = 0         '出力する
        Nasi            '出力しない
    End Enum

    ''' <summary>推移表の並び順（cboSort の Tag）</summary>
    Public Enum SuiiSortType As Integer
        Nasi = 0        '並び替えなし
        CdJun           'コード順
        TokBnr          '得意先分類・得意先コード順
        TokTan          '得意先担当者・得意先コード順
        HinBnr          '商品分類１・商品コード順
        Hinsyu          '商品種別順
        Buka            '部課・担当者コード順
        Jigyou          '事業所・部課コード順
    End Enum

    ''' <summary>推移表の行の項目（KOUMOKU_CD の順）: 前年実績、実績、前年比、目標、達成率</summary>
    Public Enum Suii_KoumokuType As Integer
        ''' <summary>
        ''' The numbering follows KOUMOKU_CD from 0, so inserting a member renumbers the ones after
        ''' it.
        ''' </summary>
        ZenJisseki = 0
        KonJisseki
        ZennenHi
        Mokuhyo
        TasseiRitu
    End Enum

    ''' <summary>順位表の条件</summary>
    Public Structure JokenJuni
        Dim Koumoku As JuniKoumoku
        Dim SortCd As JuniSort          '並び順
        ''' <summary>
        ''' The default 0 means no limit, and that is also the value Initialize leaves.
        ''' </summary>
        Dim TopKensu As Integer         '上位件数（0 は全て）
        Dim Jogai_0 As Boolean          '０を除外
        Dim Jisya As JisyaSyuturyoku
        Dim DenJigyouCd As String       '伝票の事業所
        Dim KikanFr_Zen As String       '前年の期間
        Dim KikanTo_Zen As String
    End Structure

    ''' <summary>推移表の条件（月度ごとの締日、決算日、経過月数は集計の前に積まれる）</summary>
    Public Structure JokenSuii
        Dim KoumokuUri As Boolean       '売上
        Dim KoumokuAra As Boolean       '粗利
        Dim SortType As SuiiSortType
        Dim TokTanCd As String          '得意先担当者
        Dim Jisya As JisyaSyuturyoku
        Dim Jogai_All0 As Boolean       '全て０の行を除外
        Dim DenJigyouCd As String       '伝票の事業所
        ''' <summary>
        ''' These lists are Nothing until Initialize creates them, so a Joken must be initialised
        ''' before anything adds to them.
        ''' </summary>
        Dim monSimYmd As List(Of String)
        Dim setlYmd As List(Of String)
        Dim zenSimYmd As List(Of String)
        Dim keikaTukisu As List(Of String)
        Dim siteiTukisu As Integer
    End Structure

    ''' <summary>実行条件</summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu
        Dim Syukei As SyukeiTaisyo
        Dim KikanFr As String
        Dim KikanTo As String
        Dim chkRental As Boolean        '種別：レンタル
        Dim chkSaleOther As Boolean     '種別：販売・その他
        Dim JigyouCd As String          '範囲：事業所
        Dim BukaCd As String            '範囲：部課
        Dim TokskBnrCd As String        '範囲：得意先分類
        Dim HinBnrCd1 As String         '範囲：商品分類１
        Dim SubJokenJuni As JokenJuni
        Dim SubJokenSuii As JokenSuii

        ''' <summary>
        ''' This resets every condition. Fields not named in the With blocks take their type's
        ''' default: SortCd Best, TopKensu 0, Jogai_0 False, SortType Nasi, Jogai_All0 False,
        ''' siteiTukisu 0.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.Juni
            Syukei = SyukeiTaisyo.Toksk
            KikanFr = "" : KikanTo = ""
            chkRental = True : chkSaleOther = True
            JigyouCd = "" : BukaCd = "" : TokskBnrCd = "" : HinBnrCd1 = ""
            ' New ... With builds a fresh structure, so no value from an earlier run survives in
            ' SubJokenJuni.
            SubJokenJuni = New JokenJuni With {.Koumoku = JuniKoumoku.Uri, .DenJigyouCd = "", .KikanFr_Zen = "", .KikanTo_Zen = "", .Jisya = JisyaSyuturyoku.Ari}
            SubJokenSuii = New JokenSuii With {.KoumokuUri = True, .KoumokuAra = True, .TokTanCd = "", .DenJigyouCd = "", .Jisya = JisyaSyuturyoku.Ari,
                                               .monSimYmd = New List(Of String), .setlYmd = New List(Of String), .zenSimYmd = New List(Of String), .keikaTukisu = New List(Of String)}
        End Sub
    End Structure

End Module
