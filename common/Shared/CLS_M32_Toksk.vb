Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 得意先マスタ（M32_TOKSK）操作クラス
''' </summary>
''' <remarks>
''' A customer can bill itself or another customer (SEQSK_CD, the billing party); OYA_FL marks a
''' customer that others use as billing party. GetOneToksk reads one customer into myData and its
''' billing party into OyaData (the same record when it bills itself). The names of the codes the
''' record refers to (office, staff, area, collection methods, ...) are read with it and are not
''' written back. Results: 0 正常, 15 該当なし, -100 他で更新済み/キー重複, -115 排他, -150 削除済み,
''' -255 その他のエラー (PO_ErrMsg).
''' The record lock, adding, updating and deleting (FncLockMyRec, FncInsert, FncUpdate, FncDelete)
''' are CLS_MstRecBase's, over the columns of m_Cols.
''' </remarks>
Public Class CLS_M32_Toksk
    Inherits CLS_MstRecBase(Of CLS_M32_Toksk.gtypToksk)

#Region "メンバー定数の宣言"
    ''' <summary>
    ''' Table name handed to the base class as TableNm in the constructor.
    ''' </summary>
    Private Const C_TABLE As String = "M32_TOKSK"
    ''' <summary>
    ''' Display name of the master. It starts the read error messages in GetOneToksk and is given to
    ''' the base class as MstNm.
    ''' </summary>
    Private Const C_MST_NM As String = "得意先マスタ"
#End Region

#Region "構造体・列挙体"
    ''' <summary>
    ''' 得意先 1件
    ''' </summary>
    Public Structure gtypToksk
        ''' <summary>
        ''' CD is read and written as column TOKSK_CD, and KM, NM1, NM2 and RM as TOKSK_KM,
        ''' TOKSK_NM1, TOKSK_NM2 and TOKSK_RM, through the pairs in m_Cols.
        ''' </summary>
        Public CD As String                     '得意先コード
        Public KM As String                     'カナ（検索キー）
        Public NM1 As String                    '名称１
        Public NM2 As String                    '名称２
        Public RM As String                     '略称
        Public KEISYO_NM As String              '敬称
        Public POST_NO As String                '郵便番号
        Public ADR1 As String                   '住所１
        Public ADR2 As String                   '住所２
        Public TELNO As String                  '電話番号
        Public FAXNO As String                  'FAX番号
        Public MAIL As String                   'メール
        Public URL As String                    'URL
        Public BIKOU As String                  '備考１
        Public BIKOU2 As String                 '備考２
        Public BIKOU3 As String                 '備考３
        Public SIYO_KBN As FKDef.genmSiyoKbn    '使用区分
        Public TOKSK_KBN1 As String             '得意先区分１～５
        Public TOKSK_KBN2 As String
        Public TOKSK_KBN3 As String
        Public TOKSK_KBN4 As String
        Public TOKSK_KBN5 As String
        Public JIGYOU_CD As String              '事業所コード
        ''' <summary>
        ''' Fields marked 参照 are not in m_Cols. They come only from the joins in FncMakeSqlRead
        ''' through m_ReadCols, so setting them changes nothing in M32_TOKSK.
        ''' </summary>
        Public JIGYOU_RM As String              '事業所略称（参照）
        Public TOKSK_BNR_CD As String           '得意先分類コード
        Public TOKSK_BNR_NM As String           '得意先分類名（参照）
        Public EIG_TNT_CD As String             '営業担当者コード
        Public EIG_TNT_RM As String             '営業担当者略称（参照）
        Public TOKSK_SYUBETU As FKDef.genmTokskSyubetu '得意先種別
        Public TIKU_CD As String                '地区コード
        Public TIKU_NM As String                '地区名（参照）
        ''' <summary>
        ''' The reads and checks in this class decide the billing party by SEQSK_CD; none of them
        ''' looks at OYA_FL.
        ''' </summary>
        Public OYA_FL As FKDef.genmOyaFl        '親子区分（親＝他の得意先の請求先）
        ''' <summary>
        ''' An empty code or one equal to CD means the customer bills itself. GetOneToksk,
        ''' GetSeqskZan and FncErrCheck treat both cases alike.
        ''' </summary>
        Public SEQSK_CD As String               '請求先コード
        Public SEQSK_RM As String               '請求先略称（参照）
        Public NYUKIN_GRP_KBN As String         '入金グループ区分
        Public SIME_TYPE As FKDef.genmSimeType  '締処理タイプ
        Public KAISYU_CD_TUDO As String         '回収方法（都度）
        Public KAISYU_NM_TUDO As String         '回収方法名（都度・参照）
        ''' <summary>
        ''' FncErrCheck accepts 0 to 31 and 99. For example, 32 is rejected and 99 passes.
        ''' </summary>
        Public SIME_YMD1 As Integer             '締日１（99=末日）
        Public KAISYU_CD1 As String             '回収方法（締日１）
        Public KAISYU_NM1 As String             '回収方法名（締日１・参照）
        Public CHUKET_MD As String              '中間決算月日（MMDD）
        Public CHUKET_KAISYU_CD As String       '中間決算の回収方法
        Public CHUKET_KAISYU_NM As String       '（参照）
        Public HONKET_MD As String              '本決算月日（MMDD）
        Public HONKET_KAISYU_CD As String       '本決算の回収方法
        Public HONKET_KAISYU_NM As String       '（参照）
        ''' <summary>
        ''' The credit end dates are kept as yyyyMMdd text, not as date values.
        ''' </summary>
        Public YSN_T_DAY As String              '与信常備終了日（yyyyMMdd）
        Public YSN_T_GAK As Decimal             '与信常備限度額
        Public YSN_R_DAY As String              '与信臨時終了日（yyyyMMdd）
        Public YSN_R_GAK As Decimal             '与信臨時限度額
        Public TAX_PROC_FL As FKDef.genmTaxProcFl '消費税処理区分
        Public GENKAKE_FL As FKDef.genmGenKakeFl '現金掛区分
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl '消費税端数区分
        Public KNG_HSU_FL As FKDef.genmKngHsuFl '金額端数区分
        Public TKA_SYURUI As FKDef.genmTokskTkaSyurui      '単価適用種類（販売）
        ''' <summary>
        ''' Percent. The rate is 100 after Initialize(True) and 0 after Initialize(False).
        ''' FncErrCheck rejects only negative rates.
        ''' </summary>
        Public TKA_KAKE_RATE As Decimal                    '単価掛率（販売）%
        Public TKA_SYURUI_RENT As FKDef.genmTokskTkaSyurui '単価適用種類（レンタル）
        Public TKA_KAKE_RATE_RENT As Decimal               '単価掛率（レンタル）%
        Public NHN_PRN_FL As FKDef.genmNhnPrnFl '納品書印字区分
        Public SEK_PRN_FL As FKDef.genmSekPrnFl '請求書印字区分
        Public UNSOU_CD As String               '運送コード
        Public UNSOU_NM As String               '（参照）
        Public SOUFU_CD As String               '送付元コード
        Public SOUFU_RM As String               '（参照）
        Public TESUURYO_FL As FKDef.genmTesuuryoFl '振込手数料区分
        Public TEGATA_SITE As Integer           '手形サイト（日）
        Public KOZA_CD As String                '入金口座コード
        Public KOZA_NM As String                '（参照）
        Public SOUSAI_SIRSK_CD As String        '相殺仕入先コード
        Public SOUSAI_SIRSK_RM As String        '（参照）
        Public GOTANTOU1 As String              '御担当１～５
        Public GOTANTOU2 As String
        Public GOTANTOU3 As String
        Public GOTANTOU4 As String
        Public GOTANTOU5 As String
        Public IRAININ_NM As String             '振込依頼人名
        Public JIDO_HIKI_YOUHI As Integer       '自動引落し 0:しない 1:する
        Public JIDO_HIKI_KOZA_FL As Integer     '引落し口座 0:口座コード 1:個別指定
        Public JIDO_BANK_CD As String           '引落し銀行
        Public JIDO_BANK_NM As String
        Public JIDO_SITEN_CD As String          '引落し支店
        Public JIDO_SITEN_NM As String
        Public JIDO_KOZA_SYU As FKDef.genmKozaSyu '引落し預金種別
        Public JIDO_KOZA_NO As String           '引落し口座番号
        Public JIDO_MEIGI As String             '引落し名義
        Public YAYOI_HJO As String              '弥生会計 補助科目
        Public DAIJIN_HJO As String             '会計大臣 補助科目
        Public BUGYO_TORISK As String           '勘定奉行 取引先
        ''' <summary>
        ''' The billing status and processing times (SEIQ_FL to KAKUTEI_TIME) are in m_ReadCols
        ''' only, so saving a customer through m_Cols never overwrites them.
        ''' </summary>
        Public SEIQ_FL As FKDef.genmSeiqFl      '請求状況
        Public SEIQ_SIM_YMD As String           '請求締日
        Public SIME_TIME As String              '請求締処理日時
        Public SEIQ_KAKUTEI_YMD As String       '請求確定日
        Public KAKUTEI_TIME As String           '請求確定処理日時
        ''' <summary>
        ''' TRK_YMD, MNT_YMD, INPMAN and CNTER are read through m_ReadCols, and m_Cols leaves them
        ''' out.
        ''' </summary>
        Public TRK_YMD As String                '登録日
        Public MNT_YMD As String                '更新日
        Public INPMAN As String                 '入力者
        Public CNTER As Integer                 'カウンタ
        ''' <summary>
        ''' KousinSiji is in neither column list, so a read leaves it at Skip from Initialize.
        ''' </summary>
        Public KousinSiji As MstDef.defKousin   '更新指示

        ''' <summary>
        ''' 初期化。PI_SetDefault=True で新規登録時の既定値（使用・月締め・請求外税・掛・端数切捨て）。
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_SetDefault As Boolean = True)
            ' Every field is reset on both paths. Only the block at the end depends on
            ' PI_SetDefault.
            CD = "" : KM = "" : NM1 = "" : NM2 = "" : RM = "" : KEISYO_NM = ""
            POST_NO = "" : ADR1 = "" : ADR2 = "" : TELNO = "" : FAXNO = "" : MAIL = "" : URL = ""
            BIKOU = "" : BIKOU2 = "" : BIKOU3 = ""
            TOKSK_KBN1 = "" : TOKSK_KBN2 = "" : TOKSK_KBN3 = "" : TOKSK_KBN4 = "" : TOKSK_KBN5 = ""
            JIGYOU_CD = "" : JIGYOU_RM = "" : TOKSK_BNR_CD = "" : TOKSK_BNR_NM = ""
            EIG_TNT_CD = "" : EIG_TNT_RM = "" : TIKU_CD = "" : TIKU_NM = ""
            SEQSK_CD = "" : SEQSK_RM = "" : NYUKIN_GRP_KBN = ""
            KAISYU_CD_TUDO = "" : KAISYU_NM_TUDO = "" : SIME_YMD1 = 0 : KAISYU_CD1 = "" : KAISYU_NM1 = ""
            CHUKET_MD = "" : CHUKET_KAISYU_CD = "" : CHUKET_KAISYU_NM = ""
            HONKET_MD = "" : HONKET_KAISYU_CD = "" : HONKET_KAISYU_NM = ""
            YSN_T_DAY = "" : YSN_T_GAK = 0 : YSN_R_DAY = "" : YSN_R_GAK = 0
            TKA_KAKE_RATE = 0 : TKA_KAKE_RATE_RENT = 0
            UNSOU_CD = "" : UNSOU_NM = "" : SOUFU_CD = "" : SOUFU_RM = ""
            TEGATA_SITE = 0 : KOZA_CD = "" : KOZA_NM = "" : SOUSAI_SIRSK_CD = "" : SOUSAI_SIRSK_RM = ""
            GOTANTOU1 = "" : GOTANTOU2 = "" : GOTANTOU3 = "" : GOTANTOU4 = "" : GOTANTOU5 = ""
            IRAININ_NM = "" : JIDO_HIKI_YOUHI = 0 : JIDO_HIKI_KOZA_FL = 0
            JIDO_BANK_CD = "" : JIDO_BANK_NM = "" : JIDO_SITEN_CD = "" : JIDO_SITEN_NM = ""
            JIDO_KOZA_NO = "" : JIDO_MEIGI = ""
            YAYOI_HJO = "" : DAIJIN_HJO = "" : BUGYO_TORISK = ""
            SEIQ_FL = FKDef.genmSeiqFl.Mi : SEIQ_SIM_YMD = "" : SIME_TIME = "" : SEIQ_KAKUTEI_YMD = "" : KAKUTEI_TIME = ""
            TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
            TOKSK_SYUBETU = FKDef.genmTokskSyubetu.Common
            OYA_FL = FKDef.genmOyaFl.Ko
            NHN_PRN_FL = FKDef.genmNhnPrnFl.Nasi
            SEK_PRN_FL = FKDef.genmSekPrnFl.Nasi
            TESUURYO_FL = FKDef.genmTesuuryoFl.Touhou
            TKA_SYURUI = FKDef.genmTokskTkaSyurui.HyojunUri
            TKA_SYURUI_RENT = FKDef.genmTokskTkaSyurui.HyojunUri
            JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu
            ' New-entry defaults: in use, monthly closing, tax on the invoice, credit sale,
            ' rounding down and rates of 100 percent.
            If PI_SetDefault Then
                SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
                SIME_TYPE = FKDef.genmSimeType.Tuki
                TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
                GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
                KNG_HSU_FL = FKDef.genmKngHsuFl.Down
                TKA_KAKE_RATE = 100
                TKA_KAKE_RATE_RENT = 100
            Else
                ' The read path (constructor, GetOneToksk, ToData) takes this branch. The customer
                ' is not in use, there is no cash or credit kind, and both rates keep the 0 from
                ' the reset above.
                SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff
                SIME_TYPE = FKDef.genmSimeType.Tuki
                TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
                GENKAKE_FL = FKDef.genmGenKakeFl.None
                TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
                KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' 一覧（GetToksk）の条件。ビット項目は足し合わせ、0 は条件なし。
    ''' </summary>
    Public Structure gtypSearch
        Public SiyoKbn As MstDef.defFindSiyoKbn '使用区分（All=全て）
        ''' <summary>
        ''' Bit n selects the SIME_TYPE value n. For example, 5 = 1 + 4 sets bits 0 and 2, so
        ''' FncMakeWhereJoken writes SIME_TYPE IN (0,2) for the enum members with those values.
        ''' </summary>
        Public SimeType As Integer              '締処理タイプ 1:月締め 4:都度（2^SIME_TYPE の和）
        ''' <summary>
        ''' Bit 2 stands for two stored values, DenSoto and DenMeisaiSoto. For example, 3 = 1 + 2
        ''' selects SeiqSoto, DenSoto and DenMeisaiSoto.
        ''' </summary>
        Public TaxProcKbn As Integer            '消費税処理 1:請求一括外税 2:伝票外税 4:伝票内税 8:非課税
        Public SeqskCd As String                '請求先コード
        Public SimeYmd1 As String               '締日
        Public Adr_Like As String               '住所（含む）
        Public TokskBnrCd As String             '得意先分類コード
        Public EigTntCd As String               '営業担当者コード
        Public JigyouCd As String               '事業所コード（事業所なしの得意先も含む）
        ''' <summary>
        ''' Cd_Like matches from the start. Km_Like, Nm_Like and Adr_Like match anywhere. The text
        ''' of each is passed through MstDataUtil.EscLike before the % signs are added.
        ''' </summary>
        Public Cd_Like As String                'コード（前方一致）
        Public Km_Like As String                'カナ（含む）
        Public Nm_Like As String                '名称１・２（含む）
        Public Sub Initialize()
            SiyoKbn = MstDef.defFindSiyoKbn.All
            SimeType = 0 : TaxProcKbn = 0
            SeqskCd = "" : SimeYmd1 = "" : Adr_Like = "" : TokskBnrCd = "" : EigTntCd = "" : JigyouCd = ""
            Cd_Like = "" : Km_Like = "" : Nm_Like = ""
        End Sub
    End Structure

    ''' <summary>得意先の種類（GetSeqskZan）</summary>
    Public Enum enmTokskType As Integer
        ''' <summary>全ての得意先</summary>
        All = 0
        ''' <summary>請求先（自分が請求先の得意先）のみ</summary>
        Seqsk = 1
    End Enum

    ''' <summary>
    ''' 請求先残高（M63_SEQSK_ZAN）1件
    ''' </summary>
    Public Structure gtypSeqskZan
        ''' <summary>
        ''' Filled from TOKSK_CD of the customer, which is the SEQSK_CD key of its balance row.
        ''' </summary>
        Public CD As String             '請求先コード
        Public RM As String             '請求先略称（参照）
        Public ST_URZN_YMD As String    '売掛残高日（yyyyMMdd）
        Public ST_URZN_KIN As Decimal   '売掛残高
        Public ST_SEZN_YMD As String    '請求残高日（yyyyMMdd）
        Public ST_SEZN_KIN As Decimal   '請求残高
        ''' <summary>
        ''' A value of -1 after GetSeqskZan means the customer has no balance row.
        ''' </summary>
        Public CNTER As Integer
        Public Sub Initialize()
            CD = "" : RM = "" : ST_URZN_YMD = "" : ST_URZN_KIN = 0 : ST_SEZN_YMD = "" : ST_SEZN_KIN = 0 : CNTER = -1
        End Sub
    End Structure

    ''' <summary>
    ''' 請求先残高の登録で書く項目
    ''' </summary>
    Public Structure gtypZanTrkSiji
        Public importST_URZN_YMD As Boolean
        Public importST_URZN_KIN As Boolean
        Public importST_SEZN_YMD As Boolean
        Public importST_SEZN_KIN As Boolean
        Public Sub Initialize()
            importST_URZN_YMD = False : importST_URZN_KIN = False : importST_SEZN_YMD = False : importST_SEZN_KIN = False
        End Sub
    End Structure
#End Region

#Region "メンバー変数の宣言"
    ''' <summary>GetToksk の条件</summary>
    Public m_Joken As gtypSearch
    ''' <summary>GetOneToksk で読んだ得意先</summary>
    Public myData As gtypToksk
    ''' <summary>GetOneToksk で読んだ得意先の請求先（自分が請求先なら myData と同じ）</summary>
    Public OyaData As gtypToksk
    ''' <summary>請求先残高の登録項目</summary>
    Public m_zanTrkSiji As gtypZanTrkSiji
    ''' <summary>GetSeqskZan で読んだ請求先残高</summary>
    Public m_SeqskZan As New List(Of gtypSeqskZan)

    ''' <summary>書き込む列（KAISYA_CD・TRK_YMD・MNT_YMD・INPMAN・CNTER 以外）</summary>
    Private Shared ReadOnly m_Cols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("TOKSK_CD", "CD"), New MstDataUtil.typCol("TOKSK_KM", "KM"),
        New MstDataUtil.typCol("TOKSK_NM1", "NM1"), New MstDataUtil.typCol("TOKSK_NM2", "NM2"),
        New MstDataUtil.typCol("TOKSK_RM", "RM"), New MstDataUtil.typCol("KEISYO_NM"),
        New MstDataUtil.typCol("POST_NO"), New MstDataUtil.typCol("ADR1"), New MstDataUtil.typCol("ADR2"),
        New MstDataUtil.typCol("TELNO"), New MstDataUtil.typCol("FAXNO"), New MstDataUtil.typCol("MAIL"),
        New MstDataUtil.typCol("URL"), New MstDataUtil.typCol("BIKOU"), New MstDataUtil.typCol("BIKOU2"),
        New MstDataUtil.typCol("BIKOU3"), New MstDataUtil.typCol("SIYO_KBN"),
        New MstDataUtil.typCol("TOKSK_KBN1"), New MstDataUtil.typCol("TOKSK_KBN2"), New MstDataUtil.typCol("TOKSK_KBN3"),
        New MstDataUtil.typCol("TOKSK_KBN4"), New MstDataUtil.typCol("TOKSK_KBN5"),
        New MstDataUtil.typCol("JIGYOU_CD"), New MstDataUtil.typCol("TOKSK_BNR_CD"), New MstDataUtil.typCol("EIG_TNT_CD"),
        New MstDataUtil.typCol("TOKSK_SYUBETU"), New MstDataUtil.typCol("TIKU_CD"), New MstDataUtil.typCol("OYA_FL"),
        New MstDataUtil.typCol("SEQSK_CD"), New MstDataUtil.typCol("NYUKIN_GRP_KBN"), New MstDataUtil.typCol("SIME_TYPE"),
        New MstDataUtil.typCol("KAISYU_CD_TUDO"), New MstDataUtil.typCol("SIME_YMD1"), New MstDataUtil.typCol("KAISYU_CD1"),
        New MstDataUtil.typCol("CHUKET_MD"), New MstDataUtil.typCol("CHUKET_KAISYU_CD"),
        New MstDataUtil.typCol("HONKET_MD"), New MstDataUtil.typCol("HONKET_KAISYU_CD"),
        New MstDataUtil.typCol("YSN_T_DAY"), New MstDataUtil.typCol("YSN_T_GAK"),
        New MstDataUtil.typCol("YSN_R_DAY"), New MstDataUtil.typCol("YSN_R_GAK"),
        New MstDataUtil.typCol("TAX_PROC_FL"), New MstDataUtil.typCol("GENKAKE_FL"),
        New MstDataUtil.typCol("TAX_HSU_FL"), New MstDataUtil.typCol("KNG_HSU_FL"),
        New MstDataUtil.typCol("TKA_SYURUI"), New MstDataUtil.typCol("TKA_KAKE_RATE"),
        New MstDataUtil.typCol("TKA_SYURUI_RENT"), New MstDataUtil.typCol("TKA_KAKE_RATE_RENT"),
        New MstDataUtil.typCol("NHN_PRN_FL"), New MstDataUtil.typCol("SEK_PRN_FL"),
        New MstDataUtil.typCol("UNSOU_CD"), New MstDataUtil.typCol("SOUFU_CD"),
        New MstDataUtil.typCol("TESUURYO_FL"), New MstDataUtil.typCol("TEGATA_SITE"), New MstDataUtil.typCol("KOZA_CD"),
        New MstDataUtil.typCol("SOUSAI_SIRSK_CD"),
        New MstDataUtil.typCol("GOTANTOU1"), New MstDataUtil.typCol("GOTANTOU2"), New MstDataUtil.typCol("GOTANTOU3"),
        New MstDataUtil.typCol("GOTANTOU4"), New MstDataUtil.typCol("GOTANTOU5"),
        New MstDataUtil.typCol("IRAININ_NM"), New MstDataUtil.typCol("JIDO_HIKI_YOUHI"), New MstDataUtil.typCol("JIDO_HIKI_KOZA_FL"),
        New MstDataUtil.typCol("JIDO_BANK_CD"), New MstDataUtil.typCol("JIDO_BANK_NM"),
        New MstDataUtil.typCol("JIDO_SITEN_CD"), New MstDataUtil.typCol("JIDO_SITEN_NM"),
        New MstDataUtil.typCol("JIDO_KOZA_SYU"), New MstDataUtil.typCol("JIDO_KOZA_NO"), New MstDataUtil.typCol("JIDO_MEIGI"),
        New MstDataUtil.typCol("YAYOI_HJO"), New MstDataUtil.typCol("DAIJIN_HJO"), New MstDataUtil.typCol("BUGYO_TORISK")}

    ''' <summary>読むだけの列（請求の状況・参照名・管理項目）</summary>
    Private Shared ReadOnly m_ReadCols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("SEIQ_FL"), New MstDataUtil.typCol("SEIQ_SIM_YMD"), New MstDataUtil.typCol("SIME_TIME"),
        New MstDataUtil.typCol("SEIQ_KAKUTEI_YMD"), New MstDataUtil.typCol("KAKUTEI_TIME"),
        New MstDataUtil.typCol("JIGYOU_RM"), New MstDataUtil.typCol("TOKSK_BNR_NM"), New MstDataUtil.typCol("EIG_TNT_RM"),
        New MstDataUtil.typCol("TIKU_NM"), New MstDataUtil.typCol("SEQSK_RM"), New MstDataUtil.typCol("KAISYU_NM_TUDO"),
        New MstDataUtil.typCol("KAISYU_NM1"), New MstDataUtil.typCol("CHUKET_KAISYU_NM"), New MstDataUtil.typCol("HONKET_KAISYU_NM"),
        New MstDataUtil.typCol("UNSOU_NM"), New MstDataUtil.typCol("SOUFU_RM"), New MstDataUtil.typCol("KOZA_NM"),
        New MstDataUtil.typCol("SOUSAI_SIRSK_RM"),
        New MstDataUtil.typCol("TRK_YMD"), New MstDataUtil.typCol("MNT_YMD"), New MstDataUtil.typCol("INPMAN"), New MstDataUtil.typCol("CNTER")}
#End Region

#Region "初期設定"
    ''' <summary>
    ''' The definition tells CLS_MstRecBase the table, the key column TOKSK_CD mapped to CD, the
    ''' columns to write (m_Cols), the log table and the child table M63_SEQSK_ZAN matched on
    ''' SEQSK_CD.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Deleting a record deletes its 請求先残高 row first.
        MyBase.New(PI_Com01,
                   New typRecDef With {.TableNm = C_TABLE, .KeyCol = New MstDataUtil.typCol("TOKSK_CD", "CD"),
                   .MstNm = C_MST_NM, .CdNm = "得意先コード", .Cols = m_Cols, .LogTableNm = "MR32_TOKSK_LOG", .LockFailMsg = "ロックに失敗しました。",
                   .DelChildTables = {New typChildTable("M63_SEQSK_ZAN", "SEQSK_CD")}})
        ' Constructed structures start from Initialize(False), the same state a read starts from,
        ' not from the new-entry defaults.
        m_Joken.Initialize()
        myData.Initialize(False)
        OyaData.Initialize(False)
        m_zanTrkSiji.Initialize()
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' SELECT 文（参照名つき）。WHERE は "TK.KAISYA_CD = @p0" に続けて足す。
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        ' Every name column is wrapped in ISNULL, so a code with no matching master row reads as
        ' an empty name instead of NULL.
        Dim sb As New System.Text.StringBuilder
        sb.Append("SELECT TK.*, ")
        sb.Append(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(BN.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM, ")
        sb.Append(" ISNULL(TN.TAN_RM, '') AS EIG_TNT_RM, ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        sb.Append(" ISNULL(SQ.TOKSK_RM, '') AS SEQSK_RM, ")
        sb.Append(" ISNULL(K0.KAISYU_NM, '') AS KAISYU_NM_TUDO, ISNULL(K1.KAISYU_NM, '') AS KAISYU_NM1, ")
        sb.Append(" ISNULL(KC.KAISYU_NM, '') AS CHUKET_KAISYU_NM, ISNULL(KH.KAISYU_NM, '') AS HONKET_KAISYU_NM, ")
        sb.Append(" ISNULL(US.UNSOU_NM, '') AS UNSOU_NM, ISNULL(SF.SOUFU_RM, '') AS SOUFU_RM, ")
        sb.Append(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ISNULL(SR.SIRSK_RM, '') AS SOUSAI_SIRSK_RM ")
        sb.Append("FROM M32_TOKSK AS TK ")
        sb.Append(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.KAISYA_CD = TK.KAISYA_CD AND JG.JIGYOU_CD = TK.JIGYOU_CD ")
        sb.Append(" LEFT JOIN M31_TOKSK_BNR AS BN ON BN.KAISYA_CD = TK.KAISYA_CD AND BN.TOKSK_BNR_CD = TK.TOKSK_BNR_CD ")
        sb.Append(" LEFT JOIN M29_TANTO AS TN ON TN.KAISYA_CD = TK.KAISYA_CD AND TN.TAN_CD = TK.EIG_TNT_CD ")
        sb.Append(" LEFT JOIN M27_TIKU AS TI ON TI.KAISYA_CD = TK.KAISYA_CD AND TI.TIKU_CD = TK.TIKU_CD ")
        ' Self-join: the billing party is another M32_TOKSK row of the same company, and it
        ' supplies SEQSK_RM.
        sb.Append(" LEFT JOIN M32_TOKSK AS SQ ON SQ.KAISYA_CD = TK.KAISYA_CD AND SQ.TOKSK_CD = TK.SEQSK_CD ")
        sb.Append(" LEFT JOIN M23_KAISYU AS K0 ON K0.KAISYA_CD = TK.KAISYA_CD AND K0.KAISYU_CD = TK.KAISYU_CD_TUDO AND K0.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M23_KAISYU AS K1 ON K1.KAISYA_CD = TK.KAISYA_CD AND K1.KAISYU_CD = TK.KAISYU_CD1 AND K1.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M23_KAISYU AS KC ON KC.KAISYA_CD = TK.KAISYA_CD AND KC.KAISYU_CD = TK.CHUKET_KAISYU_CD AND KC.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M23_KAISYU AS KH ON KH.KAISYA_CD = TK.KAISYA_CD AND KH.KAISYU_CD = TK.HONKET_KAISYU_CD AND KH.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M35_UNSOU AS US ON US.KAISYA_CD = TK.KAISYA_CD AND US.UNSOU_CD = TK.UNSOU_CD ")
        sb.Append(" LEFT JOIN M36_SOUFU AS SF ON SF.KAISYA_CD = TK.KAISYA_CD AND SF.SOUFU_CD = TK.SOUFU_CD ")
        sb.Append(" LEFT JOIN M24_KOZA AS KZ ON KZ.KAISYA_CD = TK.KAISYA_CD AND KZ.KOZA_CD = TK.KOZA_CD ")
        sb.Append(" LEFT JOIN M42_SIRSK AS SR ON SR.KAISYA_CD = TK.KAISYA_CD AND SR.SIRSK_CD = TK.SOUSAI_SIRSK_CD ")
        ' The string ends right after the company condition, so callers append further conditions
        ' starting with AND and put ORDER BY after them.
        sb.Append("WHERE TK.KAISYA_CD = @p0 ")
        Return sb.ToString
    End Function

    ''' <summary>読み込んだ1行（書く列と読むだけの列）を1件にする</summary>
    Private Function ToData(ByVal PI_Row As DataRow) As gtypToksk
        ' Initialize(False) runs first, then the writable and the read-only columns are copied in.
        ' TK.* supplies the stored columns and the join aliases supply the names.
        Dim typData As New gtypToksk
        typData.Initialize(False)
        MstDataUtil.RowToStruct(PI_Row, typData, m_Cols)
        MstDataUtil.RowToStruct(PI_Row, typData, m_ReadCols)
        Return typData
    End Function

    ''' <summary>
    ''' 得意先 1件と、その請求先を読む（myData・OyaData）
    ''' </summary>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_FindSiyoKbn">使用区分の条件</param>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetOneToksk(ByVal PI_TokskCd As String,
                                ByRef PO_ErrMsg As String,
                                Optional ByRef PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        ' Stays -255 until every step has succeeded. Each Exit Try leaves either this value or the
        ' 15 set just before it.
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' Both records are reset first, so an empty or failed read of the customer carries no
            ' data over from the previous call.
            myData.Initialize(False)
            OyaData.Initialize(False)

            ds = New DataSet
            ' @p1 is the trimmed code, and WhereSiyoKbn adds the usage filter. A customer outside
            ' PI_FindSiyoKbn therefore gives the same result as a missing code.
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(FncMakeSqlRead() & " AND TK.TOKSK_CD = @p1 " & MstDataUtil.WhereSiyoKbn("TK", PI_FindSiyoKbn),
                                                                  ds, "", FK01.gstrKaiCd, Trim(PI_TokskCd))
            ' Inv is answered as 15. Every other non-Ok result gives -255 with a message naming
            ' the code.
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = C_MST_NM & "の読み込みに失敗しました。(得意先コード[" & PI_TokskCd & "])"
                Exit Try
            End If
            ' The query filters on company and customer code, and only its first row is taken.
            myData = ToData(ds.Tables(0).Rows(0))

            ' The billing party is read whatever its usage state, since old slips still refer to
            ' it; a customer with no or its own billing code is its own billing party.
            If myData.SEQSK_CD = "" OrElse myData.SEQSK_CD = myData.CD Then
                ' A structure assignment copies, so later changes to myData do not reach OyaData.
                OyaData = myData
            Else
                Dim dsOya As New DataSet
                ' No usage filter here, unlike the first read, so a billing party that is out of
                ' use is still found.
                ret = m_Com01.ExecuteAdapter(FncMakeSqlRead() & " AND TK.TOKSK_CD = @p1 ", dsOya, "", FK01.gstrKaiCd, myData.SEQSK_CD)
                ' On Inv the billing party does not exist. OyaData keeps its reset values with an
                ' empty CD, and the result is still 0.
                If ret = Com01Def.Com01Err.Ok Then
                    OyaData = ToData(dsOya.Tables(0).Rows(0))
                ElseIf ret <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = C_MST_NM & "の読み込みに失敗しました。(請求先コード[" & myData.SEQSK_CD & "])"
                    dsOya.Dispose()
                    Exit Try
                End If
                dsOya.Dispose()
            End If
            ' Also reached when the billing party was not found.
            intRtn = 0

        Catch ex As Exception
            ' Exceptions, including a conversion failure inside ToData, end as -255 with the
            ' message from ExMessage.
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' m_Joken に当てはまる得意先をコード順に読む
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetToksk(ByRef PO_DataList As List(Of gtypToksk), ByRef PO_ErrMsg As String) As Integer
        ' The company code is always @p0. FncMakeWhereJoken appends its values after it, so each
        ' placeholder number equals the value's position in lstValues.
        Dim lstValues As New List(Of Object)
        lstValues.Add(FK01.gstrKaiCd)
        Dim strSql As String = FncMakeSqlRead() & FncMakeWhereJoken(lstValues) & " ORDER BY TK.TOKSK_CD"
        Return FncReadList(NameOf(GetToksk), "得意先", strSql, lstValues.ToArray(), PO_DataList, AddressOf ToData, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' m_Joken の WHERE（値は PO_Values に足す）
    ''' </summary>
    Private Function FncMakeWhereJoken(ByVal PO_Values As List(Of Object)) As String
        Dim sb As New System.Text.StringBuilder
        With m_Joken
            ' The conditions are appended in a fixed order, and those below each start with AND,
            ' continuing the WHERE of FncMakeSqlRead.
            sb.Append(MstDataUtil.WhereSiyoKbn("TK", .SiyoKbn))
            If .SimeType <> 0 Then
                Dim lst As New List(Of String)
                ' Walks the enum members and keeps each one whose bit is set. For example,
                ' SimeType = 1 keeps only the member with value 0.
                For Each typ As FKDef.genmSimeType In [Enum].GetValues(GetType(FKDef.genmSimeType))
                    If (.SimeType And (1 << CInt(typ))) <> 0 Then lst.Add(CStr(CInt(typ)))
                Next
                ' When the bits match no member, -1 is used so the IN list is never empty; IN ()
                ' would be invalid SQL.
                sb.Append(" AND TK.SIME_TYPE IN (" & If(lst.Count = 0, "-1", String.Join(",", lst.ToArray())) & ") ")
            End If
            If .TaxProcKbn <> 0 Then
                Dim lst As New List(Of String)
                If (.TaxProcKbn And 1) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.SeiqSoto)))
                ' In VB both statements after Then on one line are conditional, so bit 2 adds both
                ' values.
                If (.TaxProcKbn And 2) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.DenSoto))) : lst.Add(CStr(CInt(FKDef.genmTaxProcFl.DenMeisaiSoto)))
                If (.TaxProcKbn And 4) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.DenUti)))
                If (.TaxProcKbn And 8) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.Nasi)))
                sb.Append(" AND TK.TAX_PROC_FL IN (" & If(lst.Count = 0, "-1", String.Join(",", lst.ToArray())) & ") ")
            End If
            If Trim(.SeqskCd) <> "" Then
                ' The placeholder number is taken from PO_Values.Count before Add. With only the
                ' company in the list this becomes @p1, and the next condition gets @p2.
                sb.Append(" AND TK.SEQSK_CD = @p" & PO_Values.Count & " ") : PO_Values.Add(Trim(.SeqskCd))
            End If
            ' Non-numeric text is skipped without an error, so SimeYmd1 = "abc" adds no filter.
            If Trim(.SimeYmd1) <> "" AndAlso IsNumeric(.SimeYmd1) Then
                sb.Append(" AND TK.SIME_YMD1 = @p" & PO_Values.Count & " ") : PO_Values.Add(CInt(.SimeYmd1))
            End If
            If Trim(.Adr_Like) <> "" Then
                ' ADR1 and ADR2 are joined before matching, so text that runs across the two
                ' address lines is found too.
                sb.Append(" AND (TK.ADR1 + TK.ADR2) LIKE @p" & PO_Values.Count & " ") : PO_Values.Add("%" & MstDataUtil.EscLike(.Adr_Like) & "%")
            End If
            If Trim(.TokskBnrCd) <> "" Then
                sb.Append(" AND TK.TOKSK_BNR_CD = @p" & PO_Values.Count & " ") : PO_Values.Add(Trim(.TokskBnrCd))
            End If
            If Trim(.EigTntCd) <> "" Then
                sb.Append(" AND TK.EIG_TNT_CD = @p" & PO_Values.Count & " ") : PO_Values.Add(Trim(.EigTntCd))
            End If
            If Trim(.JigyouCd) <> "" Then
                ' Because empty JIGYOU_CD also matches, customers without an office appear under
                ' every office searched.
                sb.Append(" AND (TK.JIGYOU_CD = @p" & PO_Values.Count & " OR TK.JIGYOU_CD = '') ") : PO_Values.Add(Trim(.JigyouCd))
            End If
            If Trim(.Cd_Like) <> "" Then
                ' Only a trailing % is added, so the code must begin with the text.
                sb.Append(" AND TK.TOKSK_CD LIKE @p" & PO_Values.Count & " ") : PO_Values.Add(MstDataUtil.EscLike(Trim(.Cd_Like)) & "%")
            End If
            If Trim(.Km_Like) <> "" Then
                sb.Append(" AND TK.TOKSK_KM LIKE @p" & PO_Values.Count & " ") : PO_Values.Add("%" & MstDataUtil.EscLike(Trim(.Km_Like)) & "%")
            End If
            If Trim(.Nm_Like) <> "" Then
                ' Both name columns share one placeholder, so only one value is added.
                sb.Append(" AND (TK.TOKSK_NM1 LIKE @p" & PO_Values.Count & " OR TK.TOKSK_NM2 LIKE @p" & PO_Values.Count & ") ")
                PO_Values.Add("%" & MstDataUtil.EscLike(Trim(.Nm_Like)) & "%")
            End If
        End With
        Return sb.ToString
    End Function

#End Region

#Region "チェック"
    ''' <summary>
    ''' コードに英小文字がないこと（コードは大文字で登録する）
    ''' </summary>
    ''' <returns>0:正常 -1:小文字あり</returns>
    Public Function CheckCd_Lower(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        Return FncCheckLower(PI_Cd, PO_ErrMsg)
    End Function

    ''' <summary>勘定奉行の取引先コードの重複チェック（0:未使用 1:使用中 -255:エラー）</summary>
    Public Function FncCheckBugyoTorisk(ByVal PI_TokskCd As String, ByVal PI_BugyoTorisk As String,
                                        ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        ' The three accounting checks differ only in the column passed to FncCheckKaikeiCd. The
        ' customer's own code goes along with the value.
        Return FncCheckKaikeiCd("BUGYO_TORISK", "TOKSK_RM", PI_TokskCd, PI_BugyoTorisk, PO_UserName, PO_ErrMsg)
    End Function

    ''' <summary>会計大臣の補助科目の重複チェック（0:未使用 1:使用中 -255:エラー）</summary>
    Public Function FncCheckDaijinHjo(ByVal PI_TokskCd As String, ByVal PI_DaijinHjo As String,
                                      ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        Return FncCheckKaikeiCd("DAIJIN_HJO", "TOKSK_RM", PI_TokskCd, PI_DaijinHjo, PO_UserName, PO_ErrMsg)
    End Function

    ''' <summary>弥生会計の補助科目の重複チェック（0:未使用 1:使用中 -255:エラー）</summary>
    Public Function FncCheckYayoiHjo(ByVal PI_TokskCd As String, ByVal PI_YayoiHjo As String,
                                     ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        Return FncCheckKaikeiCd("YAYOI_HJO", "TOKSK_RM", PI_TokskCd, PI_YayoiHjo, PO_UserName, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 得意先が他の得意先の請求先（親）として使われていないか
    ''' </summary>
    ''' <returns>0:使われていない 1:使われている（PO_KoCd に子の得意先コード） -255:エラー</returns>
    Public Function FncCheckOyaSiyo(ByVal PI_TokskCd As String, ByRef PO_KoCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Passes SEQSK_CD as the column to search for PI_TokskCd. The result and PO_KoCd come back
        ' unchanged.
        Return FncCheckKo(NameOf(FncCheckOyaSiyo), "SEQSK_CD", PI_TokskCd, PO_KoCd, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 登録前の項目チェック。問題のある項目と内容のリストを返す（空なら問題なし）。
    ''' </summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypToksk, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        ' A problem does not stop the check. Every failing item is added, so one call can report
        ' several.
        Dim lst As New List(Of MstDef.gtypMstErrCheck)
        Dim chk As New MstDef.gtypMstErrCheck
        PO_ErrMsg = ""
        Try
            With PI_Struct
                If Trim(.CD) = "" Then
                    chk.SetValue("得意先コード", "得意先コードが入力されていません。") : lst.Add(chk)
                ElseIf CheckCd_Lower(.CD, PO_ErrMsg) <> 0 Then
                    chk.SetValue("得意先コード", PO_ErrMsg) : lst.Add(chk)
                    PO_ErrMsg = ""
                End If
                If Trim(.NM1) = "" Then
                    chk.SetValue("名称１", "名称１が入力されていません。") : lst.Add(chk)
                End If
                ' A billing code equal to the customer's own code needs no lookup.
                If Trim(.SEQSK_CD) <> "" AndAlso Trim(.SEQSK_CD) <> Trim(.CD) Then
                    ' A separate instance is used so that reading the billing party does not
                    ' overwrite this object's myData and OyaData.
                    Dim oya As New CLS_M32_Toksk(m_Com01)
                    Select Case oya.GetOneToksk(.SEQSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                        Case 0
                            ' The billing party must bill itself. If A names B and B names C, A is
                            ' rejected, so billing never chains beyond one level.
                            If oya.myData.SEQSK_CD <> "" AndAlso oya.myData.SEQSK_CD <> oya.myData.CD Then
                                chk.SetValue("請求先コード", "請求先に指定した得意先は、別の請求先に請求されています。(請求先コード[" & .SEQSK_CD & "])") : lst.Add(chk)
                            End If
                        Case 15
                            chk.SetValue("請求先コード", "請求先コードが得意先マスタに登録されていません。(請求先コード[" & .SEQSK_CD & "])") : lst.Add(chk)
                        ' When the lookup returns -255, its error message becomes the item's
                        ' message.
                        Case Else
                            chk.SetValue("請求先コード", PO_ErrMsg) : lst.Add(chk)
                    End Select
                    PO_ErrMsg = ""
                End If
                ' The accepted set is 0 to 31 plus 99, so 0 also passes.
                If .SIME_YMD1 < 0 OrElse (.SIME_YMD1 > 31 AndAlso .SIME_YMD1 <> 99) Then
                    chk.SetValue("締日", "締日は1～31か99（末日）を指定してください。") : lst.Add(chk)
                End If
                ' Only negative rates are rejected; no upper bound is checked.
                If .TKA_KAKE_RATE < 0 OrElse .TKA_KAKE_RATE_RENT < 0 Then
                    chk.SetValue("単価掛率", "単価掛率にマイナスは指定できません。") : lst.Add(chk)
                End If
            End With
        Catch ex As Exception
            ' After an exception the items collected so far are still returned, with PO_ErrMsg
            ' set.
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        End Try
        Return lst
    End Function
#End Region

#Region "請求先残高"
    ''' <summary>
    ''' 請求先残高を読む（m_SeqskZan、請求先コードの範囲）
    ''' </summary>
    ''' <param name="PI_CdFr">請求先コード（から、""=最初から）</param>
    ''' <param name="PI_CdTo">請求先コード（まで、""=最後まで）</param>
    ''' <param name="PI_TokskType">All=全得意先 Seqsk=請求先（自分が請求先）のみ</param>
    ''' <returns>0:正常 15:該当する得意先なし -255:エラー</returns>
    Public Function GetSeqskZan(ByVal PI_CdFr As String, ByVal PI_CdTo As String, ByVal PI_TokskType As enmTokskType,
                                ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' Cleared first, so after 15 or -255 m_SeqskZan is empty.
            m_SeqskZan.Clear()
            Dim lstValues As New List(Of Object)
            lstValues.Add(FK01.gstrKaiCd)
            ' LEFT JOIN from the customers: every customer in range appears, with NULL balance
            ' columns when it has no M63_SEQSK_ZAN row.
            Dim strSql As String = "SELECT TK.TOKSK_CD, TK.TOKSK_RM, ZN.ST_URZN_YMD, ZN.ST_URZN_KIN, ZN.ST_SEZN_YMD, ZN.ST_SEZN_KIN, ZN.CNTER " &
                                   "FROM M32_TOKSK AS TK " &
                                   " LEFT JOIN M63_SEQSK_ZAN AS ZN ON ZN.KAISYA_CD = TK.KAISYA_CD AND ZN.SEQSK_CD = TK.TOKSK_CD " &
                                   "WHERE TK.KAISYA_CD = @p0 "
            ' Both ends of the range are inclusive and compared as text. For example, A100 to A200
            ' takes in A150 and also A1999.
            If Trim(PI_CdFr) <> "" Then
                strSql &= " AND TK.TOKSK_CD >= @p" & lstValues.Count & " " : lstValues.Add(Trim(PI_CdFr))
            End If
            If Trim(PI_CdTo) <> "" Then
                strSql &= " AND TK.TOKSK_CD <= @p" & lstValues.Count & " " : lstValues.Add(Trim(PI_CdTo))
            End If
            If PI_TokskType = enmTokskType.Seqsk Then
                ' Same rule as GetOneToksk: a customer bills itself when SEQSK_CD is its own code
                ' or empty.
                strSql &= " AND (TK.SEQSK_CD = TK.TOKSK_CD OR TK.SEQSK_CD = '') "
            End If
            strSql &= "ORDER BY TK.TOKSK_CD"

            ds = New DataSet
            ' lstValues holds exactly one value per @p placeholder written above, in the same
            ' order.
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(strSql, ds, "", lstValues.ToArray())
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "請求先残高マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' zan is a structure, so each Add stores a copy. Re-initializing it for the next row
            ' leaves earlier entries unchanged.
            Dim zan As New gtypSeqskZan
            For Each dr As DataRow In ds.Tables(0).Rows
                zan.Initialize()
                zan.CD = MstDataUtil.ToFieldValue(dr.Item("TOKSK_CD"), GetType(String)).ToString
                zan.RM = MstDataUtil.ToFieldValue(dr.Item("TOKSK_RM"), GetType(String)).ToString
                zan.ST_URZN_YMD = MstDataUtil.ToFieldValue(dr.Item("ST_URZN_YMD"), GetType(String)).ToString
                zan.ST_URZN_KIN = CDec(MstDataUtil.ToFieldValue(dr.Item("ST_URZN_KIN"), GetType(Decimal)))
                zan.ST_SEZN_YMD = MstDataUtil.ToFieldValue(dr.Item("ST_SEZN_YMD"), GetType(String)).ToString
                zan.ST_SEZN_KIN = CDec(MstDataUtil.ToFieldValue(dr.Item("ST_SEZN_KIN"), GetType(Decimal)))
                ' A NULL CNTER, as for a customer without a balance row, becomes -1.
                zan.CNTER = If(IsDBNull(dr.Item("CNTER")), -1, CInt(dr.Item("CNTER")))
                m_SeqskZan.Add(zan)
            Next
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
        Return intRtn
    End Function
#End Region

End Class
