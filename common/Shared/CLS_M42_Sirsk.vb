Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 仕入先マスタ（M42_SIRSK）操作クラス
''' </summary>
''' <remarks>
''' A supplier is paid itself or through another supplier (SIHSK_CD, the payee); OYA_FL marks a
''' supplier that others use as payee. GetOneSirsk reads one supplier into myData and its payee
''' into OyaData (the same record when it is its own payee). SIME_* and KAISYU_* hold the payment
''' closing and the payment methods (M23_KAISYU); FB_* the bank transfer data. The names of the
''' codes the record refers to are read with it and are not written back.
''' Results: 0 正常, 15 該当なし, -100 他で更新済み/キー重複, -115 排他, -150 削除済み,
''' -255 その他のエラー (PO_ErrMsg).
''' The record lock, adding, updating and deleting (FncLockMyRec, FncInsert, FncUpdate, FncDelete)
''' are CLS_MstRecBase's, over the columns of m_Cols.
''' </remarks>
Public Class CLS_M42_Sirsk
    Inherits CLS_MstRecBase(Of CLS_M42_Sirsk.gtypSirsk)

#Region "メンバー定数の宣言"
    ''' <summary>
    ''' Table name passed to the base class as TableNm; the SELECT in FncMakeSqlRead names M42_SIRSK
    ''' directly rather than using this constant.
    ''' </summary>
    Private Const C_TABLE As String = "M42_SIRSK"
    ''' <summary>
    ''' Master name used as the MstNm of the base definition and as the prefix of the read-failure
    ''' messages in GetOneSirsk.
    ''' </summary>
    Private Const C_MST_NM As String = "仕入先マスタ"
#End Region

#Region "構造体・列挙体"
    ''' <summary>
    ''' 仕入先 1件
    ''' </summary>
    Public Structure gtypSirsk
        ''' <summary>
        ''' Maps to the key column SIRSK_CD through typCol("SIRSK_CD", "CD"), both in m_Cols and as
        ''' the KeyCol given to the base class.
        ''' </summary>
        Public CD As String                     '仕入先コード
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
        Public SIRSK_KBN1 As String             '仕入先区分１～５
        Public SIRSK_KBN2 As String
        Public SIRSK_KBN3 As String
        Public SIRSK_KBN4 As String
        Public SIRSK_KBN5 As String
        Public JIGYOU_CD As String              '事業所コード
        ''' <summary>
        ''' Fields marked （参照） and the other reference names are filled only from the LEFT JOINs in
        ''' FncMakeSqlRead through m_ReadCols. They are not in m_Cols, so changing them never
        ''' reaches the table.
        ''' </summary>
        Public JIGYOU_RM As String              '事業所略称（参照）
        Public SIRSK_BNR_CD As String           '仕入先分類コード
        Public SIRSK_BNR_NM As String           '仕入先分類名（参照）
        Public EIG_TNT_CD As String             '営業担当者コード
        Public EIG_TNT_RM As String             '営業担当者略称（参照）
        Public SIRSK_SYUBETU As FKDef.genmSirskSyubetu '仕入先種別
        Public TIKU_CD As String                '地区コード
        Public TIKU_NM As String                '地区名（参照）
        ''' <summary>
        ''' Only the flag is held here; the payee relation itself is SIHSK_CD. FncCheckOyaSiyo finds
        ''' children by searching SIHSK_CD, not by reading this flag.
        ''' </summary>
        Public OYA_FL As FKDef.genmOyaFl        '親子区分（親＝他の仕入先の支払先）
        ''' <summary>
        ''' Empty or equal to CD means the supplier is its own payee. GetOneSirsk and FncErrCheck
        ''' both test for these two cases.
        ''' </summary>
        Public SIHSK_CD As String               '支払先コード
        Public SIHSK_RM As String               '支払先略称（参照）
        Public SIME_TYPE As FKDef.genmSimeType  '締処理タイプ
        Public KAISYU_CD_TUDO As String         '回収方法（都度）
        Public KAISYU_NM_TUDO As String         '回収方法名（都度・参照）
        ''' <summary>
        ''' Initialize leaves 0. FncErrCheck accepts 0 to 31 and 99, so 0 passes the check.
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
        Public YSN_T_DAY As String              '与信：取引開始日（yyyyMMdd）
        Public YSN_T_GAK As Decimal             '与信：取引金額
        Public YSN_R_DAY As String              '与信：限度額登録日（yyyyMMdd）
        Public YSN_R_GAK As Decimal             '与信：限度額
        Public TAX_PROC_FL As FKDef.genmTaxProcFl '消費税処理区分
        Public GENKAKE_FL As FKDef.genmGenKakeFl '現金掛区分
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl '消費税端数区分
        Public KNG_HSU_FL As FKDef.genmKngHsuFl '金額端数区分
        Public TKA_SYURUI As FKDef.genmSirskTkaSyurui      '単価適用種類（販売）
        ''' <summary>
        ''' Initialize(True) sets 100 for both rates and Initialize(False) leaves 0. FncErrCheck
        ''' rejects only negative values.
        ''' </summary>
        Public TKA_KAKE_RATE As Decimal                    '単価掛率（販売）%
        Public TKA_SYURUI_RENT As FKDef.genmSirskTkaSyurui '単価適用種類（レンタル）
        Public TKA_KAKE_RATE_RENT As Decimal               '単価掛率（レンタル）%
        Public CHU_PRN_FL As FKDef.genmChuPrnFL '注文書印字区分
        Public UNSOU_CD As String               '運送コード
        Public UNSOU_NM As String               '（参照）
        Public SOUFU_CD As String               '送付元コード
        Public SOUFU_RM As String               '（参照）
        Public TESUURYO_FL As FKDef.genmTesuuryoFl '振込手数料区分
        Public TEGATA_SITE As Integer           '手形サイト（日）
        Public KOZA_CD As String                '入金口座コード
        Public KOZA_NM As String                '（参照）
        Public SOUSAI_TOKSK_CD As String        '相殺得意先コード
        Public SOUSAI_TOKSK_RM As String        '（参照）
        Public FB_FL As FKDef.genmFbFl          'FB振込 する・しない
        Public FB_BANK_CD As String             '振込先銀行
        Public FB_BANK_NM As String
        Public FB_BANK_KN As String
        Public FB_SITEN_CD As String            '振込先支店
        Public FB_SITEN_NM As String
        Public FB_SITEN_KN As String
        Public FB_KOZA_SYU As FKDef.genmKozaSyu '振込先預金種別
        Public FB_KOZA_NO As String             '振込先口座番号
        Public FB_KOZA_KN As String             '振込先口座名義カナ
        Public FB_FURI_HOU_FL As FKDef.genmFbFuriHouFl '振込方法
        Public FB_TAKO_FL As FKDef.genmFbTakoFl '同行・他行
        Public FB_TESURYO_FL As FKDef.genmFbTesuryoFl '手数料の計算
        Public FB_TESURYO As Decimal            '手数料（固定）
        Public HINDO As Integer                 '使用頻度（一覧の並び）
        Public YAYOI_HJO As String              '弥生会計 補助科目
        Public DAIJIN_HJO As String             '会計大臣 補助科目
        Public BUGYO_TORISK As String           '勘定奉行 取引先
        ''' <summary>
        ''' SHA_FL, SHA_SIM_YMD and SIME_TIME are in m_ReadCols but not m_Cols, so this class reads
        ''' the payment-closing state and never writes it.
        ''' </summary>
        Public SHA_FL As FKDef.genmShaFl        '支払締状況
        Public SHA_SIM_YMD As String            '支払締日
        Public SIME_TIME As String              '支払締処理日時
        Public TRK_YMD As String                '登録日
        Public MNT_YMD As String                '更新日
        Public INPMAN As String                 '入力者
        ''' <summary>
        ''' Set to -1 by Initialize and read through m_ReadCols. Like TRK_YMD, MNT_YMD and INPMAN,
        ''' it is kept out of the written columns here.
        ''' </summary>
        Public CNTER As Integer                 'カウンタ
        ''' <summary>
        ''' Appears in neither column list, so it is never read from or written to the table by this
        ''' class. Initialize sets it to Skip.
        ''' </summary>
        Public KousinSiji As MstDef.defKousin   '更新指示

        ''' <summary>
        ''' 初期化。PI_SetDefault=True で新規登録時の既定値（使用・月締め・支払外税・掛・端数切捨て）。
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_SetDefault As Boolean = True)
            ' Every field gets a value in every call: strings become "", numbers 0, CNTER -1, and
            ' each enum field a fixed member. A reused structure therefore keeps nothing from its
            ' previous record.
            CD = "" : KM = "" : NM1 = "" : NM2 = "" : RM = "" : KEISYO_NM = ""
            POST_NO = "" : ADR1 = "" : ADR2 = "" : TELNO = "" : FAXNO = "" : MAIL = "" : URL = ""
            BIKOU = "" : BIKOU2 = "" : BIKOU3 = ""
            SIRSK_KBN1 = "" : SIRSK_KBN2 = "" : SIRSK_KBN3 = "" : SIRSK_KBN4 = "" : SIRSK_KBN5 = ""
            JIGYOU_CD = "" : JIGYOU_RM = "" : SIRSK_BNR_CD = "" : SIRSK_BNR_NM = ""
            EIG_TNT_CD = "" : EIG_TNT_RM = "" : TIKU_CD = "" : TIKU_NM = ""
            SIHSK_CD = "" : SIHSK_RM = ""
            KAISYU_CD_TUDO = "" : KAISYU_NM_TUDO = "" : SIME_YMD1 = 0 : KAISYU_CD1 = "" : KAISYU_NM1 = ""
            CHUKET_MD = "" : CHUKET_KAISYU_CD = "" : CHUKET_KAISYU_NM = ""
            HONKET_MD = "" : HONKET_KAISYU_CD = "" : HONKET_KAISYU_NM = ""
            YSN_T_DAY = "" : YSN_T_GAK = 0 : YSN_R_DAY = "" : YSN_R_GAK = 0
            ' Both rates are zeroed here first, so only the PI_SetDefault branch below raises them
            ' to 100.
            TKA_KAKE_RATE = 0 : TKA_KAKE_RATE_RENT = 0
            UNSOU_CD = "" : UNSOU_NM = "" : SOUFU_CD = "" : SOUFU_RM = ""
            TEGATA_SITE = 0 : KOZA_CD = "" : KOZA_NM = "" : SOUSAI_TOKSK_CD = "" : SOUSAI_TOKSK_RM = ""
            FB_FL = FKDef.genmFbFl.Sinai : FB_BANK_CD = "" : FB_BANK_NM = "" : FB_BANK_KN = ""
            FB_SITEN_CD = "" : FB_SITEN_NM = "" : FB_SITEN_KN = "" : FB_KOZA_SYU = FKDef.genmKozaSyu.Futu
            FB_KOZA_NO = "" : FB_KOZA_KN = "" : FB_FURI_HOU_FL = FKDef.genmFbFuriHouFl.Densin
            FB_TAKO_FL = FKDef.genmFbTakoFl.DokoDoten : FB_TESURYO_FL = FKDef.genmFbTesuryoFl.Jido : FB_TESURYO = 0 : HINDO = 0
            YAYOI_HJO = "" : DAIJIN_HJO = "" : BUGYO_TORISK = ""
            SHA_FL = FKDef.genmShaFl.Mi : SHA_SIM_YMD = "" : SIME_TIME = ""
            TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
            SIRSK_SYUBETU = FKDef.genmSirskSyubetu.Common
            OYA_FL = FKDef.genmOyaFl.Ko
            CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi
            TESUURYO_FL = FKDef.genmTesuuryoFl.Touhou
            TKA_SYURUI = FKDef.genmSirskTkaSyurui.HyojunUri
            TKA_SYURUI_RENT = FKDef.genmSirskTkaSyurui.HyojunUri
            ' The two branches differ only in SIYO_KBN, GENKAKE_FL and the two rates. SIME_TYPE,
            ' TAX_PROC_FL, TAX_HSU_FL and KNG_HSU_FL get the same members either way.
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
    ''' 一覧（GetSirsk）の条件。ビット項目は足し合わせ、0 は条件なし。
    ''' </summary>
    Public Structure gtypSearch
        Public SiyoKbn As MstDef.defFindSiyoKbn '使用区分（All=全て）
        ''' <summary>
        ''' A closing type with enum value v is selected when bit 1 &lt;&lt; v is set. For example,
        ''' a type whose value is 2 needs bit 4. FncMakeWhereJoken turns the mask into an IN list.
        ''' </summary>
        Public SimeType As Integer              '締処理タイプ 1:月締め 4:都度（2^SIME_TYPE の和）
        ''' <summary>
        ''' Unlike SimeType, these bits map to named TAX_PROC_FL members rather than to their
        ''' values. For example, 6 = 2 + 4 selects DenSoto and DenUti.
        ''' </summary>
        Public TaxProcKbn As Integer            '消費税処理 1:支払一括外税 2:伝票外税 4:伝票内税 8:明細外税 16:非課税
        Public SihskCd As String                '支払先コード
        ''' <summary>
        ''' Held as text. A value that is blank or not numeric adds no condition, and a numeric
        ''' value is compared as an integer.
        ''' </summary>
        Public SimeYmd1 As String               '締日
        Public Adr_Like As String               '住所（含む）
        Public SirskBnrCd As String             '仕入先分類コード
        Public EigTntCd As String               '営業担当者コード
        ''' <summary>
        ''' Adds "OR TK.JIGYOU_CD = ''", so suppliers without any office always pass this filter.
        ''' </summary>
        Public JigyouCd As String               '事業所コード（事業所なしの仕入先も含む）
        Public Cd_Like As String                'コード（前方一致）
        Public Km_Like As String                'カナ（含む）
        Public Nm_Like As String                '名称１・２（含む）
        ''' <summary>
        ''' SiyoKbn All, zero masks and empty strings together mean no condition at all, so GetSirsk
        ''' then returns every supplier of the company.
        ''' </summary>
        Public Sub Initialize()
            SiyoKbn = MstDef.defFindSiyoKbn.All
            SimeType = 0 : TaxProcKbn = 0
            SihskCd = "" : SimeYmd1 = "" : Adr_Like = "" : SirskBnrCd = "" : EigTntCd = "" : JigyouCd = ""
            Cd_Like = "" : Km_Like = "" : Nm_Like = ""
        End Sub
    End Structure

#End Region

#Region "メンバー変数の宣言"
    ''' <summary>GetSirsk の条件</summary>
    Public m_Joken As gtypSearch
    ''' <summary>GetOneSirsk で読んだ仕入先</summary>
    Public myData As gtypSirsk
    ''' <summary>GetOneSirsk で読んだ仕入先の支払先（自分が支払先なら myData と同じ）</summary>
    Public OyaData As gtypSirsk

    ''' <summary>書き込む列（KAISYA_CD・TRK_YMD・MNT_YMD・INPMAN・CNTER 以外）</summary>
    Private Shared ReadOnly m_Cols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("SIRSK_CD", "CD"), New MstDataUtil.typCol("SIRSK_KM", "KM"),
        New MstDataUtil.typCol("SIRSK_NM1", "NM1"), New MstDataUtil.typCol("SIRSK_NM2", "NM2"),
        New MstDataUtil.typCol("SIRSK_RM", "RM"), New MstDataUtil.typCol("KEISYO_NM"),
        New MstDataUtil.typCol("POST_NO"), New MstDataUtil.typCol("ADR1"), New MstDataUtil.typCol("ADR2"),
        New MstDataUtil.typCol("TELNO"), New MstDataUtil.typCol("FAXNO"), New MstDataUtil.typCol("MAIL"),
        New MstDataUtil.typCol("URL"), New MstDataUtil.typCol("BIKOU"), New MstDataUtil.typCol("BIKOU2"),
        New MstDataUtil.typCol("BIKOU3"), New MstDataUtil.typCol("SIYO_KBN"),
        New MstDataUtil.typCol("SIRSK_KBN1"), New MstDataUtil.typCol("SIRSK_KBN2"), New MstDataUtil.typCol("SIRSK_KBN3"),
        New MstDataUtil.typCol("SIRSK_KBN4"), New MstDataUtil.typCol("SIRSK_KBN5"),
        New MstDataUtil.typCol("JIGYOU_CD"), New MstDataUtil.typCol("SIRSK_BNR_CD"), New MstDataUtil.typCol("EIG_TNT_CD"),
        New MstDataUtil.typCol("SIRSK_SYUBETU"), New MstDataUtil.typCol("TIKU_CD"), New MstDataUtil.typCol("OYA_FL"),
        New MstDataUtil.typCol("SIHSK_CD"), New MstDataUtil.typCol("SIME_TYPE"),
        New MstDataUtil.typCol("KAISYU_CD_TUDO"), New MstDataUtil.typCol("SIME_YMD1"), New MstDataUtil.typCol("KAISYU_CD1"),
        New MstDataUtil.typCol("CHUKET_MD"), New MstDataUtil.typCol("CHUKET_KAISYU_CD"),
        New MstDataUtil.typCol("HONKET_MD"), New MstDataUtil.typCol("HONKET_KAISYU_CD"),
        New MstDataUtil.typCol("YSN_T_DAY"), New MstDataUtil.typCol("YSN_T_GAK"),
        New MstDataUtil.typCol("YSN_R_DAY"), New MstDataUtil.typCol("YSN_R_GAK"),
        New MstDataUtil.typCol("TAX_PROC_FL"), New MstDataUtil.typCol("GENKAKE_FL"),
        New MstDataUtil.typCol("TAX_HSU_FL"), New MstDataUtil.typCol("KNG_HSU_FL"),
        New MstDataUtil.typCol("TKA_SYURUI"), New MstDataUtil.typCol("TKA_KAKE_RATE"),
        New MstDataUtil.typCol("TKA_SYURUI_RENT"), New MstDataUtil.typCol("TKA_KAKE_RATE_RENT"),
        New MstDataUtil.typCol("CHU_PRN_FL"),
        New MstDataUtil.typCol("UNSOU_CD"), New MstDataUtil.typCol("SOUFU_CD"),
        New MstDataUtil.typCol("TESUURYO_FL"), New MstDataUtil.typCol("TEGATA_SITE"), New MstDataUtil.typCol("KOZA_CD"),
        New MstDataUtil.typCol("SOUSAI_TOKSK_CD"),
        New MstDataUtil.typCol("FB_FL"), New MstDataUtil.typCol("FB_BANK_CD"), New MstDataUtil.typCol("FB_BANK_NM"),
        New MstDataUtil.typCol("FB_BANK_KN"), New MstDataUtil.typCol("FB_SITEN_CD"), New MstDataUtil.typCol("FB_SITEN_NM"),
        New MstDataUtil.typCol("FB_SITEN_KN"), New MstDataUtil.typCol("FB_KOZA_SYU"), New MstDataUtil.typCol("FB_KOZA_NO"),
        New MstDataUtil.typCol("FB_KOZA_KN"), New MstDataUtil.typCol("FB_FURI_HOU_FL"), New MstDataUtil.typCol("FB_TAKO_FL"),
        New MstDataUtil.typCol("FB_TESURYO_FL"), New MstDataUtil.typCol("FB_TESURYO"), New MstDataUtil.typCol("HINDO"),
        New MstDataUtil.typCol("YAYOI_HJO"), New MstDataUtil.typCol("DAIJIN_HJO"), New MstDataUtil.typCol("BUGYO_TORISK")}

    ''' <summary>読むだけの列（支払の状況・参照名・管理項目）</summary>
    Private Shared ReadOnly m_ReadCols As MstDataUtil.typCol() = {
        New MstDataUtil.typCol("SHA_FL"), New MstDataUtil.typCol("SHA_SIM_YMD"), New MstDataUtil.typCol("SIME_TIME"),
        New MstDataUtil.typCol("JIGYOU_RM"), New MstDataUtil.typCol("SIRSK_BNR_NM"), New MstDataUtil.typCol("EIG_TNT_RM"),
        New MstDataUtil.typCol("TIKU_NM"), New MstDataUtil.typCol("SIHSK_RM"), New MstDataUtil.typCol("KAISYU_NM_TUDO"),
        New MstDataUtil.typCol("KAISYU_NM1"), New MstDataUtil.typCol("CHUKET_KAISYU_NM"), New MstDataUtil.typCol("HONKET_KAISYU_NM"),
        New MstDataUtil.typCol("UNSOU_NM"), New MstDataUtil.typCol("SOUFU_RM"), New MstDataUtil.typCol("KOZA_NM"),
        New MstDataUtil.typCol("SOUSAI_TOKSK_RM"),
        New MstDataUtil.typCol("TRK_YMD"), New MstDataUtil.typCol("MNT_YMD"), New MstDataUtil.typCol("INPMAN"), New MstDataUtil.typCol("CNTER")}
#End Region

#Region "初期設定"
    ''' <summary>
    ''' The base class gets the table, key column, column list, log table and lock-failure message
    ''' from this definition. It also gets M64_SIHSK_ZAN keyed by SIHSK_CD as the child table
    ''' deleted with the record.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Deleting a record deletes its 支払先残高 row first.
        MyBase.New(PI_Com01,
                   New typRecDef With {.TableNm = C_TABLE, .KeyCol = New MstDataUtil.typCol("SIRSK_CD", "CD"),
                   .MstNm = C_MST_NM, .CdNm = "仕入先コード", .Cols = m_Cols, .LogTableNm = "MR42_SIRSK_LOG", .LockFailMsg = "ロックに失敗しました。",
                   .DelChildTables = {New typChildTable("M64_SIHSK_ZAN", "SIHSK_CD")}})
        ' The data structures are reset with Initialize(False), so before any read SIYO_KBN is
        ' SiyoOff and GENKAKE_FL is None rather than the new-record defaults.
        m_Joken.Initialize()
        myData.Initialize(False)
        OyaData.Initialize(False)
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' SELECT 文（参照名つき）。WHERE は "TK.KAISYA_CD = @p0" に続けて足す。
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        ' Each reference table is joined on KAISYA_CD plus its code. LEFT JOIN with ISNULL keeps
        ' the supplier row and yields '' when a referenced code is empty or not registered.
        Dim sb As New System.Text.StringBuilder
        sb.Append("SELECT TK.*, ")
        sb.Append(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(BN.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM, ")
        sb.Append(" ISNULL(TN.TAN_RM, '') AS EIG_TNT_RM, ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        ' M42_SIRSK is joined to itself as SQ to get the payee's abbreviation. A payee code that
        ' does not exist still leaves SIHSK_RM as ''.
        sb.Append(" ISNULL(SQ.SIRSK_RM, '') AS SIHSK_RM, ")
        ' The four M23_KAISYU joins are each restricted to LINE_NO = 1, which keeps a payment
        ' method with several lines from multiplying the supplier row.
        sb.Append(" ISNULL(K0.KAISYU_NM, '') AS KAISYU_NM_TUDO, ISNULL(K1.KAISYU_NM, '') AS KAISYU_NM1, ")
        sb.Append(" ISNULL(KC.KAISYU_NM, '') AS CHUKET_KAISYU_NM, ISNULL(KH.KAISYU_NM, '') AS HONKET_KAISYU_NM, ")
        sb.Append(" ISNULL(US.UNSOU_NM, '') AS UNSOU_NM, ISNULL(SF.SOUFU_RM, '') AS SOUFU_RM, ")
        sb.Append(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ISNULL(SR.TOKSK_RM, '') AS SOUSAI_TOKSK_RM ")
        sb.Append("FROM M42_SIRSK AS TK ")
        sb.Append(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.KAISYA_CD = TK.KAISYA_CD AND JG.JIGYOU_CD = TK.JIGYOU_CD ")
        sb.Append(" LEFT JOIN M41_SIRSK_BNR AS BN ON BN.KAISYA_CD = TK.KAISYA_CD AND BN.SIRSK_BNR_CD = TK.SIRSK_BNR_CD ")
        sb.Append(" LEFT JOIN M29_TANTO AS TN ON TN.KAISYA_CD = TK.KAISYA_CD AND TN.TAN_CD = TK.EIG_TNT_CD ")
        sb.Append(" LEFT JOIN M27_TIKU AS TI ON TI.KAISYA_CD = TK.KAISYA_CD AND TI.TIKU_CD = TK.TIKU_CD ")
        sb.Append(" LEFT JOIN M42_SIRSK AS SQ ON SQ.KAISYA_CD = TK.KAISYA_CD AND SQ.SIRSK_CD = TK.SIHSK_CD ")
        sb.Append(" LEFT JOIN M23_KAISYU AS K0 ON K0.KAISYA_CD = TK.KAISYA_CD AND K0.KAISYU_CD = TK.KAISYU_CD_TUDO AND K0.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M23_KAISYU AS K1 ON K1.KAISYA_CD = TK.KAISYA_CD AND K1.KAISYU_CD = TK.KAISYU_CD1 AND K1.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M23_KAISYU AS KC ON KC.KAISYA_CD = TK.KAISYA_CD AND KC.KAISYU_CD = TK.CHUKET_KAISYU_CD AND KC.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M23_KAISYU AS KH ON KH.KAISYA_CD = TK.KAISYA_CD AND KH.KAISYU_CD = TK.HONKET_KAISYU_CD AND KH.LINE_NO = 1 ")
        sb.Append(" LEFT JOIN M35_UNSOU AS US ON US.KAISYA_CD = TK.KAISYA_CD AND US.UNSOU_CD = TK.UNSOU_CD ")
        sb.Append(" LEFT JOIN M36_SOUFU AS SF ON SF.KAISYA_CD = TK.KAISYA_CD AND SF.SOUFU_CD = TK.SOUFU_CD ")
        sb.Append(" LEFT JOIN M24_KOZA AS KZ ON KZ.KAISYA_CD = TK.KAISYA_CD AND KZ.KOZA_CD = TK.KOZA_CD ")
        sb.Append(" LEFT JOIN M32_TOKSK AS SR ON SR.KAISYA_CD = TK.KAISYA_CD AND SR.TOKSK_CD = TK.SOUSAI_TOKSK_CD ")
        ' @p0 is always the company code. Callers pass FK01.gstrKaiCd as the first value and
        ' number their own placeholders from @p1.
        sb.Append("WHERE TK.KAISYA_CD = @p0 ")
        Return sb.ToString
    End Function

    ''' <summary>読み込んだ1行（書く列と読むだけの列）を1件にする</summary>
    Private Function ToData(ByVal PI_Row As DataRow) As gtypSirsk
        ' Initialize(False) first means a column missing from the row leaves a defined value.
        ' RowToStruct then copies the writable columns, followed by the read-only ones.
        Dim typData As New gtypSirsk
        typData.Initialize(False)
        MstDataUtil.RowToStruct(PI_Row, typData, m_Cols)
        MstDataUtil.RowToStruct(PI_Row, typData, m_ReadCols)
        Return typData
    End Function

    ''' <summary>
    ''' 仕入先 1件と、その支払先を読む（myData・OyaData）
    ''' </summary>
    ''' <param name="PI_SirskCd">仕入先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_FindSiyoKbn">使用区分の条件</param>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetOneSirsk(ByVal PI_SirskCd As String,
                                ByRef PO_ErrMsg As String,
                                Optional ByRef PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        ' Starts at -255, so every Exit Try that does not set a result, and every exception,
        ' returns an error.
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' Cleared before the query, so after a 15 or -255 result the caller sees initialized
            ' structures and not the previous supplier.
            myData.Initialize(False)
            OyaData.Initialize(False)

            ds = New DataSet
            ' The code is trimmed and passed as @p1, and the usage filter comes from WhereSiyoKbn.
            ' For example, a code registered as unused and asked for with SiyoOn comes back as Inv
            ' and yields 15.
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(FncMakeSqlRead() & " AND TK.SIRSK_CD = @p1 " & MstDataUtil.WhereSiyoKbn("TK", PI_FindSiyoKbn),
                                                                  ds, "", FK01.gstrKaiCd, Trim(PI_SirskCd))
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = C_MST_NM & "の読み込みに失敗しました。(仕入先コード[" & PI_SirskCd & "])"
                Exit Try
            End If
            ' Ok is treated as meaning at least one row. The key is SIRSK_CD within the company,
            ' so the first row is the supplier.
            myData = ToData(ds.Tables(0).Rows(0))

            ' The billing party is read whatever its usage state, since old slips still refer to
            ' it; a customer with no or its own billing code is its own billing party.
            If myData.SIHSK_CD = "" OrElse myData.SIHSK_CD = myData.CD Then
                ' Structure assignment copies the value, so OyaData and myData are separate
                ' copies. Changing one later does not change the other.
                OyaData = myData
            Else
                Dim dsOya As New DataSet
                ' This second query has no WhereSiyoKbn, unlike the first, and passes SIHSK_CD
                ' untrimmed as @p1.
                ret = m_Com01.ExecuteAdapter(FncMakeSqlRead() & " AND TK.SIRSK_CD = @p1 ", dsOya, "", FK01.gstrKaiCd, myData.SIHSK_CD)
                ' When the payee is not found (Inv), OyaData stays as initialized and the method
                ' still returns 0. Callers can tell this case by an empty OyaData.CD.
                If ret = Com01Def.Com01Err.Ok Then
                    OyaData = ToData(dsOya.Tables(0).Rows(0))
                ElseIf ret <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = C_MST_NM & "の読み込みに失敗しました。(支払先コード[" & myData.SIHSK_CD & "])"
                    ' The second DataSet is disposed on both the error path and the normal path;
                    ' the Finally block only covers ds.
                    dsOya.Dispose()
                    Exit Try
                End If
                dsOya.Dispose()
            End If
            intRtn = 0

        Catch ex As Exception
            ' The message is built from the exception and the current stack frame. intRtn stays
            ' -255.
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' m_Joken に当てはまる仕入先をコード順に読む
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetSirsk(ByRef PO_DataList As List(Of gtypSirsk), ByRef PO_ErrMsg As String) As Integer
        ' The company code is added first, so lstValues.Count is 1 when FncMakeWhereJoken appends
        ' its first condition. That condition then uses @p1, matching the parameter order.
        Dim lstValues As New List(Of Object)
        lstValues.Add(FK01.gstrKaiCd)
        Dim strSql As String = FncMakeSqlRead() & FncMakeWhereJoken(lstValues) & " ORDER BY TK.SIRSK_CD"
        ' FncReadList runs the query with these values and turns each row into a structure through
        ' ToData. The result codes are those in the summary, and the rows are ordered by supplier
        ' code.
        Return FncReadList(NameOf(GetSirsk), "仕入先", strSql, lstValues.ToArray(), PO_DataList, AddressOf ToData, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' m_Joken の WHERE（値は PO_Values に足す）
    ''' </summary>
    Private Function FncMakeWhereJoken(ByVal PO_Values As List(Of Object)) As String
        ' Builds conditions only for the fields of m_Joken that are set. Each placeholder takes
        ' its number from PO_Values.Count just before the matching value is added, which keeps @pN
        ' and the values in step.
        Dim sb As New System.Text.StringBuilder
        With m_Joken
            sb.Append(MstDataUtil.WhereSiyoKbn("TK", .SiyoKbn))
            If .SimeType <> 0 Then
                Dim lst As New List(Of String)
                ' Checks every member of genmSimeType against the mask. For example, SimeType = 5
                ' (bits 0 and 2) lists the members whose values are 0 and 2.
                For Each typ As FKDef.genmSimeType In [Enum].GetValues(GetType(FKDef.genmSimeType))
                    If (.SimeType And (1 << CInt(typ))) <> 0 Then lst.Add(CStr(CInt(typ)))
                Next
                ' When the mask sets only bits that match no member, the list is empty and "-1" is
                ' used, so the condition is kept rather than dropped.
                sb.Append(" AND TK.SIME_TYPE IN (" & If(lst.Count = 0, "-1", String.Join(",", lst.ToArray())) & ") ")
            End If
            If .TaxProcKbn <> 0 Then
                Dim lst As New List(Of String)
                If (.TaxProcKbn And 1) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.SeiqSoto)))
                If (.TaxProcKbn And 2) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.DenSoto)))
                If (.TaxProcKbn And 4) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.DenUti)))
                If (.TaxProcKbn And 8) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.DenMeisaiSoto)))
                If (.TaxProcKbn And 16) <> 0 Then lst.Add(CStr(CInt(FKDef.genmTaxProcFl.Nasi)))
                ' Same empty-list rule as SimeType. A mask such as 32, which matches none of the
                ' five bits, filters on -1.
                sb.Append(" AND TK.TAX_PROC_FL IN (" & If(lst.Count = 0, "-1", String.Join(",", lst.ToArray())) & ") ")
            End If
            If Trim(.SihskCd) <> "" Then
                ' On each line of this form, the condition is appended before the Add, so the
                ' number read from Count is the index the value will get.
                sb.Append(" AND TK.SIHSK_CD = @p" & PO_Values.Count & " ") : PO_Values.Add(Trim(.SihskCd))
            End If
            ' A non-numeric SimeYmd1 such as "末" adds no condition instead of failing in CInt,
            ' because IsNumeric is checked first.
            If Trim(.SimeYmd1) <> "" AndAlso IsNumeric(.SimeYmd1) Then
                sb.Append(" AND TK.SIME_YMD1 = @p" & PO_Values.Count & " ") : PO_Values.Add(CInt(.SimeYmd1))
            End If
            If Trim(.Adr_Like) <> "" Then
                ' ADR1 and ADR2 are matched as one string, so text that runs across the two lines
                ' is still found. EscLike escapes the input, and unlike the other fields the
                ' untrimmed text goes into the pattern.
                sb.Append(" AND (TK.ADR1 + TK.ADR2) LIKE @p" & PO_Values.Count & " ") : PO_Values.Add("%" & MstDataUtil.EscLike(.Adr_Like) & "%")
            End If
            If Trim(.SirskBnrCd) <> "" Then
                sb.Append(" AND TK.SIRSK_BNR_CD = @p" & PO_Values.Count & " ") : PO_Values.Add(Trim(.SirskBnrCd))
            End If
            If Trim(.EigTntCd) <> "" Then
                sb.Append(" AND TK.EIG_TNT_CD = @p" & PO_Values.Count & " ") : PO_Values.Add(Trim(.EigTntCd))
            End If
            If Trim(.JigyouCd) <> "" Then
                ' One value fills the single placeholder; the empty-office alternative needs no
                ' parameter.
                sb.Append(" AND (TK.JIGYOU_CD = @p" & PO_Values.Count & " OR TK.JIGYOU_CD = '') ") : PO_Values.Add(Trim(.JigyouCd))
            End If
            If Trim(.Cd_Like) <> "" Then
                ' Prefix match: an input of "A1" becomes the pattern "A1%" after escaping.
                sb.Append(" AND TK.SIRSK_CD LIKE @p" & PO_Values.Count & " ") : PO_Values.Add(MstDataUtil.EscLike(Trim(.Cd_Like)) & "%")
            End If
            If Trim(.Km_Like) <> "" Then
                sb.Append(" AND TK.SIRSK_KM LIKE @p" & PO_Values.Count & " ") : PO_Values.Add("%" & MstDataUtil.EscLike(Trim(.Km_Like)) & "%")
            End If
            If Trim(.Nm_Like) <> "" Then
                ' Both LIKEs use the same @pN, so one value added on the next line serves both.
                ' For example, with Count = 3 both name columns are compared with @p3.
                sb.Append(" AND (TK.SIRSK_NM1 LIKE @p" & PO_Values.Count & " OR TK.SIRSK_NM2 LIKE @p" & PO_Values.Count & ") ")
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
        ' Delegates to the base class's FncCheckLower and passes its result and message through.
        Return FncCheckLower(PI_Cd, PO_ErrMsg)
    End Function

    ''' <summary>勘定奉行の取引先コードの重複チェック（0:未使用 1:使用中 -255:エラー）</summary>
    Public Function FncCheckBugyoTorisk(ByVal PI_SirskCd As String, ByVal PI_BugyoTorisk As String,
                                        ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        ' The three accounting-code checks differ only in the column name. Each passes SIRSK_RM as
        ' the column FncCheckKaikeiCd uses to fill PO_UserName, and passes this supplier's code to
        ' FncCheckKaikeiCd.
        Return FncCheckKaikeiCd("BUGYO_TORISK", "SIRSK_RM", PI_SirskCd, PI_BugyoTorisk, PO_UserName, PO_ErrMsg)
    End Function

    ''' <summary>会計大臣の補助科目の重複チェック（0:未使用 1:使用中 -255:エラー）</summary>
    Public Function FncCheckDaijinHjo(ByVal PI_SirskCd As String, ByVal PI_DaijinHjo As String,
                                      ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        Return FncCheckKaikeiCd("DAIJIN_HJO", "SIRSK_RM", PI_SirskCd, PI_DaijinHjo, PO_UserName, PO_ErrMsg)
    End Function

    ''' <summary>弥生会計の補助科目の重複チェック（0:未使用 1:使用中 -255:エラー）</summary>
    Public Function FncCheckYayoiHjo(ByVal PI_SirskCd As String, ByVal PI_YayoiHjo As String,
                                     ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        Return FncCheckKaikeiCd("YAYOI_HJO", "SIRSK_RM", PI_SirskCd, PI_YayoiHjo, PO_UserName, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 仕入先が他の仕入先の支払先（親）として使われていないか
    ''' </summary>
    ''' <returns>0:使われていない 1:使われている（PO_KoCd に子の仕入先コード） -255:エラー</returns>
    Public Function FncCheckOyaSiyo(ByVal PI_SirskCd As String, ByRef PO_KoCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Searches the SIHSK_CD column for PI_SirskCd. The base's FncCheckKo fills PO_KoCd with a
        ' child when one is found.
        Return FncCheckKo(NameOf(FncCheckOyaSiyo), "SIHSK_CD", PI_SirskCd, PO_KoCd, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 登録前の項目チェック。問題のある項目と内容のリストを返す（空なら問題なし）。
    ''' </summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypSirsk, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        ' Every problem found is added to the list, so one call can report several items.
        ' PO_ErrMsg is meant only for an unexpected error.
        Dim lst As New List(Of MstDef.gtypMstErrCheck)
        Dim chk As New MstDef.gtypMstErrCheck
        PO_ErrMsg = ""
        Try
            With PI_Struct
                ' The lowercase check runs only when a code was entered, so an empty code gives
                ' just the missing-code message.
                If Trim(.CD) = "" Then
                    chk.SetValue("仕入先コード", "仕入先コードが入力されていません。") : lst.Add(chk)
                ElseIf CheckCd_Lower(.CD, PO_ErrMsg) <> 0 Then
                    chk.SetValue("仕入先コード", PO_ErrMsg) : lst.Add(chk)
                    ' The lowercase message has been moved into the list, so PO_ErrMsg is cleared
                    ' to keep it from reading as a method failure.
                    PO_ErrMsg = ""
                End If
                If Trim(.NM1) = "" Then
                    chk.SetValue("名称１", "名称１が入力されていません。") : lst.Add(chk)
                End If
                ' Skipped when the supplier pays itself. The payee is read with a separate
                ' instance, so this object's myData and OyaData are not changed by the check.
                If Trim(.SIHSK_CD) <> "" AndAlso Trim(.SIHSK_CD) <> Trim(.CD) Then
                    Dim oya As New CLS_M42_Sirsk(m_Com01)
                    Select Case oya.GetOneSirsk(.SIHSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                        Case 0
                            ' Payees go only one level deep. If A names B as payee but B pays
                            ' through C, A is rejected, because B's own SIHSK_CD is neither empty
                            ' nor B.
                            If oya.myData.SIHSK_CD <> "" AndAlso oya.myData.SIHSK_CD <> oya.myData.CD Then
                                chk.SetValue("支払先コード", "支払先に指定した仕入先は、別の支払先に支払されています。(支払先コード[" & .SIHSK_CD & "])") : lst.Add(chk)
                            End If
                        Case 15
                            chk.SetValue("支払先コード", "支払先コードが仕入先マスタに登録されていません。(支払先コード[" & .SIHSK_CD & "])") : lst.Add(chk)
                        ' Any result from GetOneSirsk other than 0 or 15 puts its read error on
                        ' the payee item.
                        Case Else
                            chk.SetValue("支払先コード", PO_ErrMsg) : lst.Add(chk)
                    End Select
                    ' Cleared after the payee check for the same reason as after the lowercase
                    ' check.
                    PO_ErrMsg = ""
                End If
                ' For example, 0, 15, 31 and 99 pass, while 32, 98 and -1 are reported.
                If .SIME_YMD1 < 0 OrElse (.SIME_YMD1 > 31 AndAlso .SIME_YMD1 <> 99) Then
                    chk.SetValue("締日", "締日は1～31か99（末日）を指定してください。") : lst.Add(chk)
                End If
                If .TKA_KAKE_RATE < 0 OrElse .TKA_KAKE_RATE_RENT < 0 Then
                    chk.SetValue("単価掛率", "単価掛率にマイナスは指定できません。") : lst.Add(chk)
                End If
            End With
        Catch ex As Exception
            ' Items already found stay in the returned list, so a caller has to check PO_ErrMsg as
            ' well as the list count.
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        End Try
        Return lst
    End Function
#End Region

End Class
