Option Explicit On

''' <summary>売上実績表の種類と条件、計の型（MDL_LU43_002 の SQL と画面が読む）</summary>
Module MDL_LU43_001

    ''' <summary>帳票種類（画面のラジオボタン）</summary>
    Public Enum TyohyoKind As Integer
        ''' <summary>
        ''' Members after Seqsk count up by one, so the values run from 0 to 10 in the listed order,
        ''' and inserting a member shifts the value of every member after it.
        ''' </summary>
        Seqsk = 0       '請求先別
        Toksk           '得意先別
        HinBnr          '商品分類Ｋ別
        Hin             '商品別
        Tanto           '担当者別
        HinBnrHin       '商品分類Ｋ別商品別
        TanSeq          '担当者別請求先別
        TanToksk        '担当者別得意先別
        TanHinBnr       '担当者別商品分類Ｋ別
        TanHin          '担当者別商品別
        TokHin          '得意先別商品別
    End Enum

    ''' <summary>集計する商品分類の階層</summary>
    Public Enum HinBnr As Integer
        ''' <summary>
        ''' Starting at 1 makes each value equal its level number. A new Joken therefore holds 0 in
        ''' HinBnrSelect, which is no member, and Initialize sets HinBnr1 explicitly.
        ''' </summary>
        HinBnr1 = 1
        HinBnr2
        HinBnr3
    End Enum

    ''' <summary>帳票のシート区分</summary>
    Public Enum E_SheetFlg As Integer
        ''' <summary>
        ''' The values run from 0 to 5 in the listed order, because only the first member is given a
        ''' number.
        ''' </summary>
        SE_Seq_Tok = 0      '請求先・得意先
        SH_Hin              '商品
        SH_KaiNasi          '２段（改ページなし）
        SH_KaiNasi_S        '２段商品（改ページなし）
        SH_KaiAri           '２段（改ページあり）
        SH_KaiAri_S         '２段商品（改ページあり）
    End Enum

    ''' <summary>実行条件</summary>
    Public Structure Joken
        ''' <summary>
        ''' Joken is a structure, so assigning it copies every field, and its String fields stay
        ''' Nothing until Initialize sets them to empty text.
        ''' </summary>
        Dim Tyohyo As TyohyoKind
        Dim HinBnrSelect As HinBnr
        Dim JigyouCd As String
        Dim chkRental As Boolean        '種別：レンタル
        Dim chkSaleOther As Boolean     '種別：販売・その他
        Dim Jogai_0 As Boolean          '全て０除外
        Dim KaiSheet As Boolean         '改シート
        Dim TitleCdFr As String         '集計項目１の範囲（コードと略名）
        Dim TitleNmFr As String
        Dim TitleCdTo As String
        Dim TitleNmTo As String
        Dim TitleCdFr2 As String        '集計項目２の範囲
        Dim TitleNmFr2 As String
        Dim TitleCdTo2 As String
        Dim TitleNmTo2 As String
        Dim KikanFr As String           '期間1
        Dim KikanTo As String
        Dim KikanFr2 As String          '期間2
        Dim KikanTo2 As String
        Dim chkKikanSiyo As Boolean     '期間2を使用する

        ''' <summary>
        ''' Resets the conditions to their starting state: the first report kind, level 1, both
        ''' kinds checked, every range and period empty, and period 2 off.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoKind.Seqsk
            HinBnrSelect = HinBnr.HinBnr1
            '事業所
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            chkRental = True : chkSaleOther = True
            Jogai_0 = False : KaiSheet = False
            TitleCdFr = "" : TitleNmFr = "" : TitleCdTo = "" : TitleNmTo = ""
            TitleCdFr2 = "" : TitleNmFr2 = "" : TitleCdTo2 = "" : TitleNmTo2 = ""
            KikanFr = "" : KikanTo = "" : KikanFr2 = "" : KikanTo2 = ""
            chkKikanSiyo = False
        End Sub
    End Structure

    ''' <summary>計の金額と数量（_1: 期間1、_2: 期間2）</summary>
    Public Structure KeiStruct
        ''' <summary>
        ''' Each measure is kept as a pair, with _1 for period 1 and _2 for period 2, so both
        ''' periods are totalled side by side.
        ''' </summary>
        Dim KeiUriage_1 As Decimal : Dim KeiUriage_2 As Decimal         '総売上額
        Dim KeiHenhin_1 As Decimal : Dim KeiHenhin_2 As Decimal         '返品額
        Dim KeiNebiki_1 As Decimal : Dim KeiNebiki_2 As Decimal         '値引額
        Dim KeiKeihi_1 As Decimal : Dim KeiKeihi_2 As Decimal           '経費額
        Dim KeiJunuri_1 As Decimal : Dim KeiJunuri_2 As Decimal         '純売上額
        Dim KeiGenka_1 As Decimal : Dim KeiGenka_2 As Decimal           '原価
        Dim KeiArari_1 As Decimal : Dim KeiArari_2 As Decimal           '粗利額
        Dim KeiUriagesu_1 As Decimal : Dim KeiUriagesu_2 As Decimal     '売上数
        Dim KeiHenhinsu_1 As Decimal : Dim KeiHenhinsu_2 As Decimal     '返品数
        Dim KeiJunurisu_1 As Decimal : Dim KeiJunurisu_2 As Decimal     '純売上数

        ''' <summary>
        ''' A new KeiStruct already holds zero in all twenty fields. This matters when an existing
        ''' total is reused for the next group.
        ''' </summary>
        Public Sub Initialize()
            KeiUriage_1 = 0 : KeiUriage_2 = 0 : KeiHenhin_1 = 0 : KeiHenhin_2 = 0
            KeiNebiki_1 = 0 : KeiNebiki_2 = 0 : KeiKeihi_1 = 0 : KeiKeihi_2 = 0
            KeiJunuri_1 = 0 : KeiJunuri_2 = 0 : KeiGenka_1 = 0 : KeiGenka_2 = 0
            KeiArari_1 = 0 : KeiArari_2 = 0 : KeiUriagesu_1 = 0 : KeiUriagesu_2 = 0
            KeiHenhinsu_1 = 0 : KeiHenhinsu_2 = 0 : KeiJunurisu_1 = 0 : KeiJunurisu_2 = 0
        End Sub
    End Structure

End Module
