Partial Public Class CustomerMasterForm
    Inherits BaseForm

    Friend WithEvents automaticDebitCheck As Ctl_ColorCheck
    Friend WithEvents automaticDebitAccountPanel As System.Windows.Forms.Panel
    Friend WithEvents automaticDebitTypePanel As System.Windows.Forms.Panel

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Structure hjoCheck
        Dim hjoCd As String
        Dim rowIdx As Integer
        ''' <summary>
        ''' Sets the empty state: hjoCd "" and rowIdx -1 mean no row. A structure left as
        ''' declared has hjoCd Nothing and rowIdx 0, and 0 reads as the first grid row, so call
        ''' this before the value is used.
        ''' </summary>
        Public Sub Initialize()
            hjoCd = ""
            rowIdx = -1
        End Sub
    End Structure

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is 0, the default of any MyMode variable, so a mode that was never assigned
        ''' reads as the error state.
        ''' </summary>
        InitErr

        ''' <summary>
        ''' List screen modes come before the single-record modes. Code that tests the mode with
        ''' less-than or greater-than comparisons relies on this order.
        ''' </summary>
        ItiranInit          '一覧画面初期状態
        ItiranChanged       '一覧画面入力済状態

        KobetuInit          '個別画面初期状態
        KobetuAdd           '個別画面新規追加状態
        KobetuEdit          '個別画面編集状態
        KobetuEditChanged   '個別画面編集入力済状態

    End Enum

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Members number from 0 in declaration order, and that number is the list grid column
        ''' index (HenkoFlg 0, DelBtn 1, Cd 2). Adding, removing or moving a member shifts every
        ''' later column, so the grid layout must change with it.
        ''' </summary>
        HenkoFlg
        DelBtn
        Cd
        Nm1
        Nm2
        KeisyoNm
        Rm
        Km
        PostNo
        Adr1
        Adr2
        Telno
        Faxno
        Mail
        Url
        Bikou
        Bikou2
        Bikou3
        JigyouCd
        JigyouRm
        EigTntCd
        EigTntRm
        OyaFl
        OyaFlNm
        SeqskCd
        NyukinGrpKbn
        SimeType
        SimeTypeNm
        KaisyuCdTudo
        KaisyuNmTudo
        SimeYmd1
        KaisyuCd1
        KaisyuNm1
        ChuketMd
        ChuketKaisyuCd
        ChuketKaisyuNm
        HonketMd
        HonketKaisyuCd
        HonketKaisyuNm
        Ysn_t_day
        Ysn_t_gak
        Ysn_r_day
        Ysn_r_gak
        SekPrnFl
        SekPrnFlNm
        TokskSyubetu
        TokskSyubetuNm
        TaxProcFl
        TaxProcFlNm
        GenkakeFl
        GenkakeFlNm
        TaxHsuFl
        TaxHsuFlNm
        KngHsuFl
        KngHsuFlNm
        TesuuryoFl
        TesuuryoFlNm
        TegataSite
        KozaCd
        KozaNm
        SousaiSirskCd
        SousaiSirskRm
        YayoiHjo
        BugyoTorisk
        DaijinHjo

        ''' <summary>
        ''' Automatic debit columns. Each flag or code column is followed by a Nm column that
        ''' holds its display text, so a pair keeps both positions adjacent.
        ''' </summary>
        IraininNm
        JidoHikiYouhi
        JidoHikiKozaFl
        JidoHikiKozaFlNm
        JidoBankCd
        JidoBankNm
        JidoSitenCd
        JidoSitenNm
        JidoKozaSyu
        JidoKozaSyuNm
        JidoKozaNo
        JidoMeigi

        Gotantou1
        Gotantou2
        Gotantou3
        Gotantou4
        Gotantou5
        TkaSyurui
        TkaSyuruiNm
        TkaKakeRate
        TkaSyuruiRent
        TkaSyuruiRentNm
        TkaKakeRateRent
        NhnPrnFl
        NhnPrnFlNm
        UnsouCd
        UnsouNm
        SoufuCd
        SoufuRm
        TikuCd
        TikuNm
        TokskBnrCd
        TokskBnrNm
        TokskKbn1
        TokskKbn2
        TokskKbn3
        TokskKbn4
        TokskKbn5
        SiyoKbn
        SiyoKbnNm
        SeiqSimYmd
        SeiqKakuteiYmd
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum enmTaisyo

        ''' <summary>
        ''' Itiran is 0, so an unassigned enmTaisyo means the list screen.
        ''' </summary>
        Itiran
        Kobetu
    End Enum
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------

End Class
