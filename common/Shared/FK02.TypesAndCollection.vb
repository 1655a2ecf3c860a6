' Defines in-memory work records for the master tables (customers, suppliers, delivery and
' direct-shipment destinations, carriers, send-to addresses, items, descriptions, bank accounts,
' staff, warehouses, categories, offices and departments), plus the lookup modes and usage
' filters, and one lookup routine for payment-collection methods. Each record has an Initialize
' method that puts blanks, zeros or fixed enum members into its fields, and callers must run it
' before filling the record. FK02_Search_Kaisyu clears the shared gusrFK02_Kaisyu record first. It
' then either sets shared FK02 globals and shows FRM_FK02_002 as a modal dialog, or reads
' M23_KAISYU directly. It returns 0, 100, 15 or -255.
Option Explicit On 

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors.Fields

Partial Public Module FK02

    '=========================================================================================
    '　具象構造体
    '=========================================================================================
    ''' <summary>
    ''' 得意先マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypToksk_Rec
        ''' <summary>
        ''' Holds one customer master row together with the codes and names of its billing party,
        ''' its closing settings and its offset supplier. A variable of this structure that has not
        ''' been through Initialize has Nothing in every String field, so an instance call such as
        ''' .Trim on one of those fields throws until Initialize has run.
        ''' </summary>
        Dim TOKSK_CD As String              '得意先コード
        Dim TOKSK_NM1 As String             '得意先名１
        Dim TOKSK_NM2 As String             '得意先名２
        Dim TOKSK_RM As String              '得意先略称
        Dim JIGYOU_CD As String             '事業所コード
        Dim EIG_TNT_CD As String            '営業担当者コード
        Dim TOKSK_SYUBETU As String         '得意先種別
        Dim SEQSK_CD As String              '請求先コード
        Dim SEQSK_NM1 As String             '請求先名１
        Dim SEQSK_NM2 As String             '請求先名２
        Dim SEQSK_RM As String              '請求先略称
        ''' <summary>
        ''' SIME_TYPE is an FKDef enum, so a variable that skips Initialize holds the member whose
        ''' value is 0. Initialize sets Tuki by name and does not rely on that zero value.
        ''' </summary>
        Dim SIME_TYPE As FKDef.genmSimeType '締めタイプ
        Dim KAISYU_CD_TUDO As String        '回収方法コード（途中）
        Dim SIME_YMD1 As Integer            '締め日１
        Dim KAISYU_CD1 As String            '回収方法コード１
        Dim CHUKET_MD As String             '中決算月
        Dim CHUKET_KAISYU_CD As String      '中決回収企業コード
        Dim HONKET_MD As String             '本決算月
        Dim HONKET_KAISYU_CD As String      '本決回収企業コード
        Dim YAYOI_HJO As String             '弥生補助科目
        Dim BUGYO_TORISK As String          '部課取引先コード
        Dim BUGYO_HJO As String             '部課補助科目
        Dim YSN_T_DAY As String             '預り期日種類
        ''' <summary>
        ''' YSN_T_GAK and YSN_R_GAK are Decimal. Initialize assigns Nothing to them, and in Visual
        ''' Basic that stores 0, not an empty value, so 0 cannot be told apart from "not entered".
        ''' </summary>
        Dim YSN_T_GAK As Decimal            '預り期日金額
        Dim YSN_R_DAY As String             '預り期日種類
        Dim YSN_R_GAK As Decimal            '預り期日金額
        Dim SOUSAI_SIRSK_CD As String       '相殺仕入先コード
        Dim SOUSAI_SIRSK_RM As String       '相殺仕入先略名

        ''' <summary>
        ''' Fills each field with "", 0 or a named enum member. A Structure here gets its working
        ''' defaults only through this call, so run it on every new or reused variable before
        ''' assigning the fields that come from the database.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            JIGYOU_CD = ""
            EIG_TNT_CD = ""
            TOKSK_SYUBETU = ""
            SEQSK_CD = ""
            SEQSK_NM1 = ""
            SEQSK_NM2 = ""
            SEQSK_RM = ""
            SIME_TYPE = FKDef.genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            SIME_YMD1 = 0
            KAISYU_CD1 = ""
            CHUKET_MD = ""
            CHUKET_KAISYU_CD = ""
            HONKET_MD = ""
            HONKET_KAISYU_CD = ""
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            BUGYO_HJO = ""
            YSN_T_DAY = ""
            YSN_T_GAK = Nothing
            YSN_R_DAY = ""
            YSN_R_GAK = Nothing
            SOUSAI_SIRSK_CD = ""
            SOUSAI_SIRSK_RM = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 仕入先マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSirsk_Rec
        ''' <summary>
        ''' Holds one supplier master row: payee codes and names, closing settings, two pricing
        ''' pairs, rounding and tax flags, offset customer, bill terms and the full set of FB
        ''' bank-transfer details.
        ''' </summary>
        Dim SIRSK_CD As String                              '仕入先コード
        Dim SIRSK_NM1 As String                             '仕入先名１
        Dim SIRSK_NM2 As String                             '仕入先名２
        Dim SIRSK_RM As String                              '仕入先略称
        Dim JIGYOU_CD As String                             '事業所コード
        Dim EIG_TNT_CD As String                            '営業担当者コード
        Dim SIRSK_SYUBETU As String                         '仕入先種別
        Dim SIHSK_CD As String                              '支払先コード
        Dim SIHSK_NM1 As String                             '支払先名１
        Dim SIHSK_NM2 As String                             '支払先名２
        Dim SIHSK_RM As String                              '支払先略称
        Dim SIME_TYPE As FKDef.genmSimeType                 '締めタイプ
        Dim KAISYU_CD_TUDO As String                        '回収方法コード（途中）
        Dim SIME_YMD1 As Integer                            '締め日１
        Dim KAISYU_CD1 As String                            '回収方法コード１
        ''' <summary>
        ''' TKA_SYURUI with TKA_KAKE_RATE and TKA_SYURUI_RENT with TKA_KAKE_RATE_RENT are two
        ''' independent pairs. Nothing in this structure links one pair to the other.
        ''' </summary>
        Dim TKA_SYURUI As FKDef.genmSirskTkaSyurui          '单価種類
        Dim TKA_KAKE_RATE As Integer                        '单価掛け率 
        Dim TKA_SYURUI_RENT As FKDef.genmSirskTkaSyurui     '单価種類
        Dim TKA_KAKE_RATE_RENT As Integer                   '单価掛け率 
        Dim TIKU_CD As String                               '地区コード
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl                '数量端数フラグ
        Dim GENKAKE_FL As FKDef.genmGenKakeFl               '減掛フラグ
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl              '消費税処理フラグ
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl                '消費税端数処理フラグ
        Dim SHA_SIM_YMD As String                           '車検日
        Dim YAYOI_HJO As String                             '弥生補助科目
        Dim BUGYO_TORISK As String                          '部課取引先コード
        Dim BUGYO_HJO As String                             '部課補助科目
        Dim SOUSAI_TOKSK_CD As String                       '相殺得意先コード
        Dim SOUSAI_TOKSK_RM As String                       '相殺得意先略名
        Dim TEGATA_SITE As Integer                          '手形サイト
        Dim KOZA_CD As String                               '口座コード
        Dim TESUURYO_FL As FKDef.genmTesuuryoFl             '手数料分糧区分
        Dim FB_FL As FKDef.genmFbFl                         'ＦＢフラグ
        Dim FB_BANK_CD As String                            'ＦＢ用銀行コード
        Dim FB_BANK_NM As String                            'ＦＢ用銀行名
        Dim FB_BANK_KN As String                            'ＦＢ用銀行カナ名
        Dim FB_SITEN_CD As String                           'ＦＢ用支店コード
        Dim FB_SITEN_NM As String                           'ＦＢ用支店名
        Dim FB_SITEN_KN As String                           'ＦＢ用支店カナ名
        Dim FB_KOZA_NO As String                            'ＦＢ用口座番号
        Dim FB_KOZA_SYU As FKDef.genmKozaSyu                'ＦＢ用口座種類
        Dim FB_KOZA_KN As String                            'ＦＢ用口座名義（カナ）
        Dim FB_TAKO_FL As FKDef.genmFbTakoFl                'ＦＢ他行フラグ
        Dim FB_TESURYO_FL As FKDef.genmFbTesuryoFl          'ＦＢ手数料区分
        Dim FB_TESURYO As Decimal                           'ＦＢ手数料
        Dim FB_FURI_HOU_FL As FKDef.genmFbFuriHouFl         'ＦＢ手数料
        Dim SIYO_KBN As FKDef.genmSiyoKbn                   '使用区分
        '------------------------------------------------------------
        Public Sub Initialize()
            ' Many fields start at named enum members, and both rate fields start at 100 rather
            ' than 0. A freshly initialized supplier is therefore not a zero-filled record, so to
            ' check whether a field was set, compare it against these defaults.
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            JIGYOU_CD = ""
            EIG_TNT_CD = ""
            SIRSK_SYUBETU = ""
            SIHSK_CD = ""
            SIHSK_NM1 = ""
            SIHSK_NM2 = ""
            SIHSK_RM = ""
            SIME_TYPE = FKDef.genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            SIME_YMD1 = 0
            KAISYU_CD1 = ""
            TKA_SYURUI = FKDef.genmSirskTkaSyurui.HyojunSir
            ' Both rate fields default to 100 here. A zero-filled record that skipped Initialize
            ' would hold 0 in them.
            TKA_KAKE_RATE = 100
            TKA_SYURUI_RENT = FKDef.genmSirskTkaSyurui.HyojunSir
            TKA_KAKE_RATE_RENT = 100
            TIKU_CD = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.UpDown
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            SHA_SIM_YMD = ""
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            BUGYO_HJO = ""
            SOUSAI_TOKSK_CD = ""
            SOUSAI_TOKSK_RM = ""
            TEGATA_SITE = 0
            KOZA_CD = ""
            TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou
            FB_FL = FKDef.genmFbFl.Sinai
            FB_BANK_CD = ""
            FB_BANK_NM = ""
            FB_BANK_KN = ""
            FB_SITEN_CD = ""
            FB_SITEN_NM = ""
            FB_SITEN_KN = ""
            FB_KOZA_NO = ""
            FB_KOZA_SYU = FKDef.genmKozaSyu.Toza
            FB_KOZA_KN = ""
            FB_TAKO_FL = FKDef.genmFbTakoFl.Tako
            FB_TESURYO_FL = FKDef.genmFbTesuryoFl.Jido
            ' FB_TESURYO is Decimal, so Nothing stores 0, which is the same as an explicit zero
            ' fee.
            FB_TESURYO = Nothing
            FB_FURI_HOU_FL = FKDef.genmFbFuriHouFl.Densin
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub

    End Structure

    ''' <summary>
    ''' 納入先マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypNounyu_Rec
        ''' <summary>
        ''' Holds one delivery-destination row identified by the customer code together with its own
        ''' NOUNYU_CD. Every field is a String.
        ''' </summary>
        Dim TOKSK_CD As String          '得意先コード
        Dim NOUNYU_CD As String         '納入先コード
        Dim NOUNYU_NM1 As String        '納入先名１
        Dim NOUNYU_NM2 As String        '納入先名２
        Dim NOUNYU_RM As String         '納入先略称
        Dim POST_NO As String           '郵便番号
        Dim ADR1 As String              '住所１
        Dim ADR2 As String              '住所２
        Dim TELNO As String             '電話番号
        Dim FAXNO As String             'ＦＡＸ番号
        Dim JIGYOU_CD As String         '事業所コード

        ''' <summary>
        ''' Every field becomes "", so string methods on any field work straight after this call.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            NOUNYU_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            JIGYOU_CD = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 直送先マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypChokuso_Rec
        ''' <summary>
        ''' Holds one direct-shipment destination under a supplier code. It has the same address
        ''' fields as the delivery-destination record except for the fax number.
        ''' </summary>
        Dim SIRSK_CD As String          '仕入先コード
        Dim CHOKUSO_CD As String        '直送先コード
        Dim CHOKUSO_NM1 As String       '直送先名１
        Dim CHOKUSO_NM2 As String       '直送先名２
        Dim CHOKUSO_RM As String        '直送先略称
        Dim POST_NO As String           '郵便番号
        Dim ADR1 As String              '住所１
        Dim ADR2 As String              '住所２
        Dim TELNO As String             '電話番号
        Dim JIGYOU_CD As String         '事業所コード

        ''' <summary>
        ''' Blanks all ten string fields.
        ''' </summary>
        Public Sub Initialize()
            SIRSK_CD = ""
            CHOKUSO_CD = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            CHOKUSO_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            JIGYOU_CD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 運送便マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypUnsou_Rec
        ''' <summary>
        ''' Holds only a carrier code and name.
        ''' </summary>
        Dim UNSOU_CD As String          '運送便コード
        Dim UNSOU_NM As String          '運送便名

        Public Sub Initialize()
            UNSOU_CD = ""
            UNSOU_NM = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 送付先マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSoufu_Rec
        ''' <summary>
        ''' Holds one send-to address. Unlike the delivery and direct-shipment records, it carries
        ''' no owning customer or supplier code.
        ''' </summary>
        Dim SOUFU_CD As String          '送付先コード
        Dim SOUFU_NM1 As String         '送付先名１
        Dim SOUFU_NM2 As String         '送付先名２
        Dim SOUFU_RM As String          '送付先略称
        Dim POST_NO As String           '郵便番号
        Dim ADR1 As String              '住所１
        Dim ADR2 As String              '住所２
        Dim TELNO As String             '電話番号

        Public Sub Initialize()
            SOUFU_CD = ""
            SOUFU_NM1 = ""
            SOUFU_NM2 = ""
            SOUFU_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
        End Sub

    End Structure

	'''<summary>
	'''品名マスタ用ワーク構造体
	'''</summary>
	'''<remarks></remarks>
	Public Structure gtypHin_Rec
        ''' <summary>
        ''' Holds one item master row. It carries category codes and names, accounting subject
        ''' settings, stock and tracking flags, acquisition data, tax classes, two price sets and
        ''' supplier/customer links. KousehinLst holds other records of this same type for the parts
        ''' of a set.
        ''' </summary>
        Dim HIN_CD As String                                'コード
        Dim HIN_KM As String                                '品名完全名
        Dim HIN_NM As String                                '品名
        Dim HIN_RM As String                                '略称
        Dim HIN_NM2 As String                               '備考
        Dim MEKAHIN As String                               'メーカー品
        Dim JIGYOU_CD As String                             '事業所コード
        Dim HIN_BNR_CD1 As String                           '品番区分１
        Dim HIN_BNR_NM1 As String                           '品番区分１名称
        Dim HIN_BNR_CD2 As String                           '品番区分２
        Dim HIN_BNR_NM2 As String                           '品番区分２名称
        Dim HIN_BNR_CD3 As String                           '品番区分３
        Dim HIN_BNR_NM3 As String                           '品番区分３名称
        '-----------------------------------------------------------------------
        Dim SYOKEIHI_FL As Integer                         '消費税端数処理フラグ
        ''' <summary>
        ''' The BUGYO_ and YAYOI_ groups each hold a subject code, an Integer flag and a sub-subject
        ''' code. Initialize sets both flags to 0 and both codes to "".
        ''' </summary>
        Dim BUGYO_KARI_KMK As String                        '部課仮払金科目
        Dim BUGYO_KARI_HJO_FL As Integer                   '部課補助科目フラグ
        Dim BUGYO_KARI_HJO As String                        '部課仮払金補助科目
        Dim YAYOI_KARI_KMK As String                        '弥生仮払金科目
        Dim YAYOI_KARI_HJO_FL As Integer                    '弥生科目フラグ
        Dim YAYOI_KARI_HJO As String                        '弥生仮払金補助科目
        '-----------------------------------------------------------------------
        Dim ZAIKO_YOUHI As Integer                          '在庫要否区分
                                                            '     0：要
                                                            '     1：否
        '-----------------------------------------------------------------------
        Dim TUISEKI_FL As FKDef.genmTuisekiFl               '個別追跡区分
                                                            '     0:不要  1:要
        Dim KAKERITU_YOUHI As Integer                       '掛率要否区分
        ''' <summary>
        ''' The acquisition date is held as a String. Initialize leaves it "", so a blank string
        ''' means no date.
        ''' </summary>
        Dim SYUTOKU_YMD As String                           '取得年月日
                                                            '     0:必要  1:任意
        Dim SYUTOKU_KIN As Decimal                          '取得金額
        ''' <summary>
        ''' SYUTOKU_KIN above is Decimal and starts at 0. TAIYO_NENSU starts at 0 years.
        ''' </summary>
        Dim TAIYO_NENSU As Integer                          '耐用年数
        Dim HIN_SYU_CD As String                            '品種コード
        Dim HIN_SYU_RM As String                            '品種名
        ''' <summary>
        ''' HIN_SYU_BNR and SET_OYAKO_FL are FKDef enums. Initialize sets them to Hanbai and Nasi by
        ''' name.
        ''' </summary>
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr              '品種区分
        Dim SET_OYAKO_FL As FKDef.genmSetOyakoFl            'セット親子区分
                                                            '―――――――――――――""""３１－１０－１６
        Dim HIN_KBN1 As String                              '品区分１
        Dim HIN_KBN2 As String                              '品区分２
        Dim HIN_KBN3 As String                              '品区分３
        Dim HIN_KBN4 As String                              '品区分４
        Dim HIN_KBN5 As String                              '品区分５
                                                            '―――――――――――――""""
                                                            '消費税率一覧は接続コードを保存
        Dim KAZEI_URICD As String                           '課税区分：売上
        ''' <summary>
        ''' The two tax classes, one for sales and one for purchases, are plain strings. An empty
        ''' string after Initialize means no class has been assigned.
        ''' </summary>
        Dim KAZEI_SIRCD As String                           '課税区分：仕入
        Dim TANA_HOU As FKDef.genmTanaHou                   '棚卸ができるかどうか
        Dim GENKA_HOU As FKDef.genmGenkaHou                 '原価計算方法
        ''' <summary>
        ''' Each price is kept as separate tax-excluded (NUKI) and tax-included (KOMI) fields. The
        ''' standard cost has only a NUKI field. Nothing in this structure derives one field of a
        ''' pair from the other, so whoever fills the record must keep each pair consistent.
        ''' </summary>
        Dim HGEN_TNK_NUKI As Decimal                        '標準原価単価（税抜）
        Dim HSIR_TNK_NUKI As Decimal                        '標準下代単価（税抜）
        Dim HSIR_TNK_KOMI As Decimal                        '標準下代単価（込み）
        Dim HURI_TNK_NUKI As Decimal                        '標準卸単価（税抜）
        Dim HURI_TNK_KOMI As Decimal                        '標準卸単価（込み）
        Dim URI_TNK1_NUKI As Decimal                        '上代単価１（税抜）
        Dim URI_TNK1_KOMI As Decimal                        '上代単価１（込み）
        Dim URI_TNK2_NUKI As Decimal                        '上代単価２（税抜）
        Dim URI_TNK2_KOMI As Decimal                        '上代単価２（込み）
        Dim URI_TNK3_NUKI As Decimal                        '上代単価３（税抜）
        Dim URI_TNK3_KOMI As Decimal                        '上代単価３（込み）
        Dim URI_TNK4_NUKI As Decimal                        '上代単価４（税抜）
        Dim URI_TNK4_KOMI As Decimal                        '上代単価４（込み）
                                                            '‐－－－－－－－－－－－－－－－－－－－－－－－
        Dim HGEN_TNK_NUKI_RENT As Decimal                   '_REN：標準原価単価（税抜）　  レンタル売上仕訳
        ''' <summary>
        ''' The _RENT fields repeat the same thirteen prices (one cost, two wholesale-base, two
        ''' wholesale, eight retail) as a second, separate set. Both sets start at 0 after
        ''' Initialize.
        ''' </summary>
        Dim HSIR_TNK_NUKI_RENT As Decimal                   '_REN：標準下代単価（税抜）    レンタル売上仕訳
        Dim HSIR_TNK_KOMI_RENT As Decimal                   '_REN：標準下代単価（込み）    レンタル売上仕訳
        Dim HURI_TNK_NUKI_RENT As Decimal                   '_REN：標準卸単価（税抜）      レンタル売上仕訳
        Dim HURI_TNK_KOMI_RENT As Decimal                   '_REN：標準卸単価（込み）      レンタル売上仕訳
        Dim URI_TNK1_NUKI_RENT As Decimal                   '_REN：上代単価１（税抜）      レンタル売上仕訳
        Dim URI_TNK1_KOMI_RENT As Decimal                   '_REN：上代単価１（込み）      レンタル売上仕訳
        Dim URI_TNK2_NUKI_RENT As Decimal                   '_REN：上代単価２（税抜）      レンタル売上仕訳
        Dim URI_TNK2_KOMI_RENT As Decimal                   '_REN：上代単価２（込み）      レンタル売上仕訳
        Dim URI_TNK3_NUKI_RENT As Decimal                   '_REN：上代単価３（税抜）      レンタル売上仕訳
        Dim URI_TNK3_KOMI_RENT As Decimal                   '_REN：上代単価３（込み）      レンタル売上仕訳
        Dim URI_TNK4_NUKI_RENT As Decimal                   '_REN：上代単価４（税抜）      レンタル売上仕訳
        Dim URI_TNK4_KOMI_RENT As Decimal                   '_REN：上代単価４（込み）      レンタル売上仕訳
                                                            '‐－－－－－－－－－－－－－－－－－－－－－－－
        Dim MESSON_TNK_NUKI As Decimal                      '見積単可（税抜）
        Dim MESSON_TNK_KOMI As Decimal                      '見積単可（込み）
        ''' <summary>
        ''' Stock unit cost has only a tax-excluded field, unlike the estimate price pair just above
        ''' it.
        ''' </summary>
        Dim ZAIKO_TNK_NUKI As Decimal                       '在庫単価（税抜）
                                                            '2012.1.20追加
        Dim TANI_NM As String                               '単位（粗利管理用）
        ''' <summary>
        ''' Codes and short names of a customer and a supplier, held as plain text next to the
        ''' item's own fields.
        ''' </summary>
        Dim TOKSK_CD As String                              '得意先コード
        Dim TOKSK_RM As String                              '得意先略称
        Dim SIRSK_CD As String                              '仕入先コード
        Dim SIRSK_RM As String                              '仕入先略称
        ''' <summary>
        ''' Order lot, volume ratio and unit weight are Decimal and start at 0. LEAD_TIME is an
        ''' Integer that also starts at 0.
        ''' </summary>
        Dim HATU_LOTTO As Decimal                           '発注ロット
        Dim LEAD_TIME As Integer                            'リードタイム
        Dim HIRI_SUR As Decimal                             '比容積
        Dim TANI_JUR As Decimal                             '単位重量
        Dim JUR_TANI_NM As String                           '重量単位名
        ''' <summary>
        ''' KNG_HSU_FL is an Integer here, while the supplier record's field of the same name is an
        ''' FKDef enum, so moving a value between the two needs a conversion.
        ''' </summary>
        Dim KNG_HSU_FL As Integer                           '数量端数区分
        Dim GAZO_PATH As String                             '画像パス
        Dim COMMENT As String                               'コメント
                                                            '2013.11.19
        Dim SIYO_KBN As Integer                             '使用区分
                                                            '0：使用
                                                            '1：未使用
                                                            '9：予約
        Dim HINDO As Integer                                '品度
                                                            '品度が設定されている品を抽出＝在庫僧侶品を抽出（N、NF）
                                                            '0: 100～999
                                                            '1: 1000～1999
                                                            '2: 2000～2999
                                                            '3: 3000～3999
                                                            '4: 4000～4999
                                                            '6: 6000～6999
                                                            '7: 7000～7999
                                                            '8: 8000～8999
                                                            '9: 9000～9999
        '２０２１／０８／１６　追加
        Dim M59_KOUSEIHIN_FL As Integer                     '構成品フラグ　０：親 1：構成品 9：M59F2<>0以外
        ''' <summary>
        ''' Component quantity is Decimal and starts at 0 through Nothing in Initialize.
        ''' </summary>
        Dim M60_KOUSEI_SUR As Decimal                       '構成数量　　　品番１の数量（複数の場合もある）
        Dim M50_SOUKO_RM As String

        Dim M09_HIN_NM As String
        Dim M09_HIN_NM2 As String
        Dim M10_HIN_NM As String
        Dim M10_HIN_NM2 As String

        '2022.02.24 M09の変更が後だと反映されなかったので追加
        Dim SYOKEIHI_FL_CheckOn As Integer                       '消費税対象 0:対象外 1以上:対象
        ''' <summary>
        ''' Both flags count any value of 1 or more as on, so test them with &gt; 0 rather than = 1.
        ''' </summary>
        Dim SYOKEIHI_FL_LockOn As Integer                       '消費税対象 0:編集可 1以上:編集不可

        '2022.03.07 セットの構成品用
        Dim KousehinLst As List(Of gtypHin_Rec)

        ''' <summary>
        ''' Resets the item record. Most numeric and enum fields get 0 or Nothing, and a few enums
        ''' get named members. KousehinLst is always replaced with a new empty list.
        ''' </summary>
        Public Sub Initialize()
            HIN_CD = ""
            HIN_KM = ""
            HIN_NM = ""
            HIN_RM = ""
            HIN_NM2 = ""
            MEKAHIN = ""
            JIGYOU_CD = ""
            HIN_BNR_CD1 = ""
            HIN_BNR_NM1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_NM2 = ""
            HIN_BNR_CD3 = ""
            HIN_BNR_NM3 = ""

            SYOKEIHI_FL = 0
            BUGYO_KARI_KMK = ""
            BUGYO_KARI_HJO_FL = 0
            BUGYO_KARI_HJO = ""
            YAYOI_KARI_KMK = ""
            YAYOI_KARI_HJO_FL = 0
            YAYOI_KARI_HJO = ""
            ZAIKO_YOUHI = 0
            TUISEKI_FL = FKDef.genmTuisekiFl.NotNeed
            KAKERITU_YOUHI = 0
            SYUTOKU_YMD = ""
            SYUTOKU_KIN = Nothing
            TAIYO_NENSU = 0
            HIN_SYU_CD = ""
            HIN_SYU_RM = ""
            HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
            SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi

            HIN_KBN1 = ""
            HIN_KBN2 = ""
            HIN_KBN3 = ""
            HIN_KBN4 = ""
            HIN_KBN5 = ""

            KAZEI_URICD = ""
            KAZEI_SIRCD = ""
            ' TANA_HOU is an enum set through Nothing, so it takes its zero-valued member. The
            ' neighbouring enums are set to named members instead.
            TANA_HOU = Nothing
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            HGEN_TNK_NUKI = Nothing
            HSIR_TNK_NUKI = Nothing
            HSIR_TNK_KOMI = Nothing
            HURI_TNK_NUKI = Nothing
            HURI_TNK_KOMI = Nothing
            URI_TNK1_NUKI = Nothing
            URI_TNK1_KOMI = Nothing
            URI_TNK2_NUKI = Nothing
            URI_TNK2_KOMI = Nothing
            URI_TNK3_NUKI = Nothing
            URI_TNK3_KOMI = Nothing
            URI_TNK4_NUKI = Nothing
            URI_TNK4_KOMI = Nothing

            HGEN_TNK_NUKI_RENT = Nothing            '_REN：標準原価単価（税抜）　レンタル売上仕訳
            HSIR_TNK_NUKI_RENT = Nothing            '_REN：標準下代単価（税抜）　レンタル売上仕訳
            HSIR_TNK_KOMI_RENT = Nothing            '_REN：標準下代単価（込み）　レンタル売上仕訳
            HURI_TNK_NUKI_RENT = Nothing            '_REN：標準卸単価（税抜）　　レンタル売上仕訳
            HURI_TNK_KOMI_RENT = Nothing            '_REN：標準卸単価（込み）　　レンタル売上仕訳
            URI_TNK1_NUKI_RENT = Nothing            '_REN：上代単価１（税抜）　　レンタル売上仕訳
            URI_TNK1_KOMI_RENT = Nothing            '_REN：上代単価１（込み）　　レンタル売上仕訳
            URI_TNK2_NUKI_RENT = Nothing            '_REN：上代単価２（税抜）　　レンタル売上仕訳
            URI_TNK2_KOMI_RENT = Nothing            '_REN：上代単価２（込み）　　レンタル売上仕訳
            URI_TNK3_NUKI_RENT = Nothing            '_REN：上代単価３（税抜）　　レンタル売上仕訳
            URI_TNK3_KOMI_RENT = Nothing            '_REN：上代単価３（込み）　　レンタル売上仕訳
            URI_TNK4_NUKI_RENT = Nothing            '_REN：上代単価４（税抜）　　レンタル売上仕訳
            URI_TNK4_KOMI_RENT = Nothing            '_REN：上代単価４（込み）　　レンタル売上仕訳

            MESSON_TNK_NUKI = Nothing
            MESSON_TNK_KOMI = Nothing
            ZAIKO_TNK_NUKI = Nothing
            '2012.1.20追加
            TANI_NM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            HATU_LOTTO = Nothing
            LEAD_TIME = 0
            HIRI_SUR = Nothing
            TANI_JUR = Nothing
            JUR_TANI_NM = ""
            KNG_HSU_FL = 0

            SIYO_KBN = 0
            HINDO = 0
            '２０２１／０８／１６　追加
            M59_KOUSEIHIN_FL = 0
            M60_KOUSEI_SUR = Nothing

            M09_HIN_NM = ""
            M09_HIN_NM2 = ""
            M10_HIN_NM = ""
            M10_HIN_NM2 = ""

            SYOKEIHI_FL_CheckOn = 0
            SYOKEIHI_FL_LockOn = 0

            ' A new list is created on every call. A structure copy only copies the list
            ' reference, so two copies share one list until one of them is re-initialized. A
            ' record that never passed through here has Nothing in this field, and calling Add on
            ' it throws.
            KousehinLst = New List(Of gtypHin_Rec)

        End Sub

    End Structure

	'''<summary>
	'''摘要用ワーク構造体
	'''</summary>
	'''<remarks></remarks>
	Public Structure gtypTekiyou_Rec
		''' <summary>
		''' Holds a description code with two name lines.
		''' </summary>
		Dim TEKI_CD As String           '摘要コード
		Dim TEKI_NM1 As String          '摘要名１
		Dim TEKI_NM2 As String          '摘要名２

		Public Sub Initialize()
			TEKI_CD = ""
			TEKI_NM1 = ""
			TEKI_NM2 = ""
		End Sub

	End Structure

    ''' <summary>
    '''銀行口座マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypKoza_Rec
        ''' <summary>
        ''' Holds one bank account: bank and branch codes, short names, account type as both an enum
        ''' and display text, number, holder names and subject sub-codes.
        ''' </summary>
        Dim KOZA_CD As String                       '口座コード
        Dim BANK_CD As String                       '銀行コード
        Dim SITEN_CD As String                      '支店コード
        Dim KOZA_SYU As FKDef.genmKozaSyu           '口座種類
        Dim KOZA_SYU_NM As String                   '口座種類
        Dim KOZA_NO As String                       '口座番号
        Dim KOZA_NM As String                       '口座名義
        Dim BANK_KM As String                       '銀行略称
        Dim SITEN_KM As String                      '支店略称
        Dim KANAMEIGI As String                     '金名義
        Dim YAYOI_HJO As String                     '弥生補助科目
        Dim BUGYO_HJO As String                     '部課補助科目

        Public Sub Initialize()
            KOZA_CD = ""
            BANK_CD = ""
            SITEN_CD = ""
            ' KOZA_SYU and KOZA_SYU_NM are set as a matched pair. If one default changes without
            ' the other, a new record shows a type name that disagrees with its enum.
            KOZA_SYU = FKDef.genmKozaSyu.Toza       '初期値として「当座」を設定
            KOZA_SYU_NM = "当座"
            KOZA_NO = ""
            KOZA_NM = ""
            BANK_KM = ""
            SITEN_KM = ""
            KANAMEIGI = ""
            YAYOI_HJO = ""
            BUGYO_HJO = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 担当者マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypTanto_Rec
        ''' <summary>
        ''' Holds one staff member with the codes and short names of the member's department, office
        ''' and warehouse. SOUKO_KBN defaults to Jisya.
        ''' </summary>
        Dim TAN_CD As String                        '担当者コード
        Dim TAN_NM As String                        '担当者名
        Dim TAN_RM As String                        '担当者略称
        Dim BUKA_CD As String                       '部課コード
        Dim BUKA_RM As String                       '部課略称
        Dim JIGYOU_CD As String                     '事業所コード
        Dim JIGYOU_NM As String                     '事業所名
        Dim JIGYOU_RM As String                     '事業所略称
        Dim SOUKO_CD As String                      '倉庫コード
        Dim SOUKO_RM As String                      '倉庫略称
        Dim SOUKO_KBN As FKDef.genmSoukoKbn         '倉庫区分
        Dim PASS As String                          'パスワード

        Public Sub Initialize()
            TAN_CD = ""
            TAN_NM = ""
            TAN_RM = ""
            BUKA_CD = ""
            BUKA_RM = ""
            JIGYOU_CD = ""
            JIGYOU_NM = ""
            JIGYOU_RM = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            SOUKO_KBN = FKDef.genmSoukoKbn.Jisya
            PASS = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 倉庫マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSouko_Rec
        ''' <summary>
        ''' Holds one warehouse row. SOUKO_KBN defaults to Jisya, the same as in the staff record.
        ''' </summary>
        Dim SOUKO_CD As String                      '倉庫コード
        Dim SOUKO_NM As String                      '倉庫名
        Dim SOUKO_RM As String                      '倉庫略称
        Dim JIGYOU_CD As String                     '事業所コード
        Dim SOUKO_BNR_CD As String                  '倉庫区分コード
        Dim EIG_TNT_CD As String                    '営業担当コード
        Dim SOUKO_KBN As FKDef.genmSoukoKbn         '倉庫区分
                                                    '―――――――――――――――――――――

        Public Sub Initialize()
            SOUKO_CD = ""
            SOUKO_NM = ""
            SOUKO_RM = ""
            JIGYOU_CD = ""
            SOUKO_BNR_CD = ""
            EIG_TNT_CD = ""
            SOUKO_KBN = FKDef.genmSoukoKbn.Jisya
        End Sub
    End Structure

    ''' <summary>
    ''' 区分マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypBnr_Rec
        ''' <summary>
        ''' Generic category record. FK02_Search_Kaisyu also uses it for payment-collection methods
        ''' by aliasing KAISYU_CD and KAISYU_NM to BNR_CD and BNR_NM in its SQL.
        ''' </summary>
        Dim BNR_KBN As String           '区分区分
        Dim BNR_CD As String            '区分コード
        Dim BNR_NM As String            '区分名称
        Dim TAN_CD As String            '担当者コード
        Dim TAN_NM As String            '担当者名
        Dim TAN_RM As String            '担当者略称
        Dim HIN_BNR_CD1 As String       '品区分コード
        Dim HIN_BNR_CD2 As String
        Dim HIN_BNR_CD3 As String

        Public Sub Initialize()
            BNR_KBN = ""
            BNR_CD = ""
            BNR_NM = ""
            TAN_CD = ""
            TAN_NM = ""
            TAN_RM = ""
            HIN_BNR_CD1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_CD3 = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 事業所マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypJigyou_Rec
        ''' <summary>
        ''' Holds an office code with full and short names.
        ''' </summary>
        Dim JIGYOU_CD As String         '事業所コード
        Dim JIGYOU_NM As String         '事業所名
        Dim JIGYOU_RM As String         '事業所名略称

        Public Sub Initialize()
            JIGYOU_CD = ""
            JIGYOU_NM = ""
            JIGYOU_RM = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 部課マスタ用ワーク構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypBuka_Rec
        Dim BUKA_CD As String           '部課コード
        Dim BUKA_NM As String           '部課名称
        Dim BUKA_RM As String           '部課名称（略称）
        Dim JIGYOU_CD As String         '事業所コード

        ''' <summary>
        ''' Blanks the four department fields. They are assigned in a different order from their
        ''' declaration, which has no effect on the result.
        ''' </summary>
        Public Sub Initialize()
            BUKA_CD = ""
            BUKA_RM = ""
            BUKA_NM = ""
            JIGYOU_CD = ""
        End Sub

    End Structure
    '=========================================================================================
    '　定数定義
    '=========================================================================================
    Public Enum FK02Mode As Integer
        ''' <summary>
        ''' Lookup modes numbered 0 to 24 with no gaps. FK02_Search_Kaisyu stores Kaisyu (23) into
        ''' genmFK02_Mode before it opens the selection dialog.
        ''' </summary>
        Toksk = 0
        Toksk_2 = 1
        Seqsk = 2
        Sirsk = 3
        Sihsk = 4
        Nounyu = 5
        Chokuso = 6
        Unsou = 7
        Soufu = 8
        Hin = 9
        Tekiyou = 10
        Koza = 11
        Tanto = 12
        Buka = 13
        Jigyou = 14
        Souko = 15
        Tiku = 16
        TokskBnr = 17
        SirskBnr = 18
        HinBnr1 = 19
        HinBnr2 = 20
        HinBnr3 = 21
        SoukoBnr = 22
        Kaisyu = 23
        Hin_Multi = 24
    End Enum
    Public Enum FK02Hin_SyokeihiParam As Integer
        ''' <summary>
        ''' Values start at 1, so an Integer left at 0 matches no member.
        ''' </summary>
        Normal = 1
        Syokeihi = 2
    End Enum
    '=========================================================================================
    '　グローバル定数定義
    '=========================================================================================
    ''' <summary>
    ''' This holds the payment collection result of FK02_Search_Kaisyu. Only BNR_CD and BNR_NM are
    ''' filled, and each call overwrites it, so read it right after a call that returned 0.
    ''' </summary>
    Public gusrFK02_Kaisyu As gtypBnr_Rec

    Public Enum FK02Siyokbn As Integer
        ''' <summary>
        ''' SiyoAll is 0, so an FK02Siyokbn variable that is never assigned means "all".
        ''' </summary>
        SiyoAll = 0                             '選択にすべて
        SiyoOn = 1                              '選択は使用中だけ
        SiyoOff = 2                             '選択は使用してないだけ
        SiyoOnTeisi = 3                         '選択は使用停止
    End Enum

#Region "回収方法マスタ呼出"
    ''' <summary>
    ''' 回収方法マスタ呼出
    ''' </summary>
    ''' <param name="PI_KaisyuCd">区分初期表示コード</param>
    ''' <param name="PI_ShowDisp">区分選択画面表示："1"　区分選択画面非表示："0"</param>
    ''' <returns>0:OK 100:キャンセル 15:排他 
    ''''           -255:エラー</returns>
    ''' <remarks></remarks>
    Public Function FK02_Search_Kaisyu(ByVal PI_KaisyuCd As String,
                                   ByVal PI_ShowDisp As Boolean
                                    )  As Integer
        ' Receives the Com01Err status from ExecuteAdapter. Only Ok and Inv are told apart; every
        ' other status counts as a read failure.
        Dim ErrStat As Com01Def.Com01Err
        Dim StrSql As String

        ' The DataSet and the form are declared outside Try so that Finally can dispose whichever
        ' of them is still set, even after an exception.
        Dim daTable As DataSet = Nothing
        Dim FRM_FK02_002 As FRM_FK02_002 = Nothing

        ' Result starts at -255 and changes only on a clear outcome. An exception or a failed read
        ' therefore returns -255.
        Dim Result As Integer = -255
        Dim strErrMSG As String = "" 'Exception発生時格納用
        '------------------------------------------------------------------------------------------
        '   初期処理
        '------------------------------------------------------------------------------------------
        Try
            ' Trims the code before use, so " A1 " searches for, or pre-selects, "A1".
            PI_KaisyuCd = Trim(PI_KaisyuCd)
            ' The shared result is cleared at the start of every call, before either branch. A
            ' cancel, a failure or an exception then leaves blanks instead of the previous call's
            ' code and name.
            gusrFK02_Kaisyu.Initialize()

            If PI_ShowDisp Then
                '------------------------------------------------------------------------------------------
                '   選択画面呼び出し
                '------------------------------------------------------------------------------------------
                StrSql = ""
                ' Lists every LINE_NO 1 row for the current company. It aliases the columns to
                ' BNR_CD and BNR_NM so they match the category record's field names.
                StrSql = StrSql & "SELECT "
                StrSql = StrSql & " KAISYU_CD AS BNR_CD, "
                StrSql = StrSql & " KAISYU_NM AS BNR_NM "
                StrSql = StrSql & "FROM"
                StrSql = StrSql & " M23_KAISYU "
                StrSql = StrSql & "WHERE"
                StrSql = StrSql & " LINE_NO = 1 AND "
                ' Doubling single quotes keeps a company code that contains ' inside the SQL
                ' string literal.
                StrSql = StrSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                ' The mode, flag, SQL text and initial code are shared module globals. They are
                ' all assigned before the form is created, so they hold this call's values while
                ' the dialog is open.
                genmFK02_Mode = FK02Mode.Kaisyu

                ' The flag is reset to False before the dialog opens. A True left over from an
                ' earlier call therefore cannot turn a cancel into a 0 result.
                gblnFK02_Select = False
                gstrFK02_Sql = StrSql

                '------------------------------------------------------------------------------------------
                '    BNR_CDが指定されていればSQLのWHEREに指定する
                '------------------------------------------------------------------------------------------
                gstrFK02_InitCd = PI_KaisyuCd

                ' A new form is created on each call. ShowDialog is modal and does not return
                ' until the form closes.
                FRM_FK02_002 = New FRM_FK02_002
                FRM_FK02_002.ShowDialog()
                ' The form is disposed and then set to Nothing, so the Finally block does not
                ' dispose it a second time.
                FRM_FK02_002.Dispose()
                FRM_FK02_002 = Nothing

                ' Only a True flag gives 0. Any other way of closing the dialog, including the
                ' window's close button, gives 100.
                If gblnFK02_Select = True Then
                    Result = 0
                Else
                    Result = 100
                End If
                '------------------------------------------------------------------------------------------
            Else
                '------------------------------------------------------------------------------------------
                '　画面を表示しないときは区分コードが必須
                '   引数の区分コードでSQL実行する
                '------------------------------------------------------------------------------------------
                StrSql = ""
                ' The direct lookup filters on the trimmed code as well as on LINE_NO 1 and the
                ' company, and uses the same BNR_ aliases as the dialog query.
                StrSql = StrSql & "SELECT "
                StrSql = StrSql & " KAISYU_CD AS BNR_CD, "
                StrSql = StrSql & " KAISYU_NM AS BNR_NM "
                StrSql = StrSql & "FROM"
                StrSql = StrSql & " M23_KAISYU "
                StrSql = StrSql & "WHERE"
                ' The caller's code gets the same quote doubling. For example, O'K becomes O''K
                ' inside the literal.
                StrSql = StrSql & " KAISYU_CD = '" & Replace(PI_KaisyuCd, "'", "''") & "' AND"
                StrSql = StrSql & " LINE_NO = 1 AND "
                StrSql = StrSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                daTable = New DataSet
                ' ExecuteAdapter fills daTable and reports success or failure through its return
                ' value rather than by throwing.
                ErrStat = FK01.gcnnMain.ExecuteAdapter(StrSql, daTable, "")

                If ErrStat <> Com01Def.Com01Err.Ok Then

                    ' Inv maps to 15 with no message. Every other failure leaves Result at -255
                    ' and queues a message for the Finally block.
                    If ErrStat = Com01Def.Com01Err.Inv Then

                        Result = 15
                    Else
                        strErrMSG = "回収方法マスタの読み込みに失敗しました。"
                    End If
                    ' Exit Try jumps straight to Finally. The Finally block disposes daTable and
                    ' shows any message, and Result keeps 15 or -255.
                    Exit Try
                End If

                With gusrFK02_Kaisyu
                    ' Only the first row is read. If the code matches nothing, for example "ZZ"
                    ' with no M23_KAISYU row, Rows(0) throws, the Catch builds a message and -255
                    ' is returned. A DBNull value in either column fails the same way through
                    ' CStr.
                    .BNR_CD = CStr(daTable.Tables(0).Rows(0).Item("BNR_CD")).Trim
                    .BNR_NM = CStr(daTable.Tables(0).Rows(0).Item("BNR_NM")).Trim
                End With
                ' The DataSet is set to Nothing after disposal so the Finally block skips it.
                daTable.Dispose()
                daTable = Nothing
                '------------------------------------------------------------------------------------------
                Result = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names the
            ' declaring type and FK02_Search_Kaisyu along with the exception text.
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame

            stFrame = stTrace.GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetMethod.Name

        Finally

            'チェック
            Try
                ' The form is non-Nothing here only when an exception occurred between its
                ' creation and its release above.
                If FRM_FK02_002 IsNot Nothing Then
                    FRM_FK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                ' daTable is still set after the Exit Try on a failed read or after an exception,
                ' so this is where it gets disposed in those cases.
                If daTable IsNot Nothing Then
                    daTable.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' Every message for this method is shown from this one place, after cleanup. An Inv
            ' result shows nothing.
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Returns 0 for a selection or a found code, 100 for a cancelled dialog, 15 for Inv and
        ' -255 for any other failure.
        Return Result
        '------------------------------------------------------------------------------------------
    End Function
#End Region

End Module
