Option Strict Off
Option Explicit On

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "コンスト・メンバ定義"

    ''' <summary>
    ''' Both members carry explicit values, so Itiran stays 0 and Detail stays 1 even if the members
    ''' are reordered or new ones are added.
    ''' </summary>
    Public Enum enmTaisyo As Integer
        Itiran = 0                          '一覧
        Detail = 1                          '個別
    End Enum

    '一覧・スプレッド列
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Only HenkoFlg has an explicit value. Every later member is numbered from it in
        ''' declaration order, so Cd is 3 and Nm1 is 4. Inserting, removing or moving a member
        ''' shifts the value of every member after it. Any code that uses these values as positions
        ''' then addresses a different column.
        ''' </summary>
        HenkoFlg = 0                '変更フラグ
        denCount                    '削除時伝票数
        DelBtn                      '削除ボタン
        Cd                          '品名CD
        Nm1                         '品名1
        Nm2                         '品名2
        Km                          '検索名
        Rm                          '表示名
        HinSyuCd                    '品種CD
        HinSyuCdNm                  '品種名
        HinBnrCd1                   '品分類CD1
        HinBnrNm1                   '品分類名1
        HinBnrCd2                   '品分類CD2
        HinBnrNm2                   '品分類名2
        HinBnrCd3                   '品分類CD3
        HinBnrNm3                   '品分類名3
        TaniNm                      '単位
        TaniJur                     '単位名
        GazoPath                    '画像パス
        Comment                     'コメント
        HinKbn1                     '品区分1
        HinKbn2                     '品区分2
        HinKbn3                     '品区分3
        HinKbn4                     '品区分4
        HinKbn5                     '品区分5
        JigyouCd                    '事業CD
        JigyouRm                    '事業名
        HanBnrFl                    '販売分類FLGCD
        HanBnrFlNm                  '販売分類FLG名
        ZaikoYouhi                  '在庫要否区分CD
        ZaikoYouhiNm                '在庫要否区分名
        TuisekiFl_Mae               '追跡フラグ
        TuisekiFl                   '追跡FLG区分
        TuisekiFlNm                 '追跡FLG区分名
        KngHsuFl                    '管理ロット区分CD
        KngHsuFlNm                  '管理ロット区分名
        KakerituYouhi               '掛率要否区分CD
        KakerituYouhiNm             '掛率要否区分名
        GenkaHou                    '原価方法区分CD
        GenkaHouNm                  '原価方法区分名
        TanaHou                     '棚卸方法区分CD
        TanaHouNm                   '棚卸方法区分名
        KazeiUriCd                  '課税区分売上CD
        KazeiUriRm                  '課税区分売上名
        KazeiSirCd                  '課税区分仕入CD
        KazeiSirRm                  '課税区分仕入名
        HiriSur                     '比率数量
        LeadTime                    'リードタイム
        SyokeihiFl                  '消費税科目指定区分CD
        ''' <summary>
        ''' The three provisional account codes and the three subsidiary codes below are separate
        ''' members, one per bookkeeping package. Adding another package means adding members here,
        ''' which renumbers every later member.
        ''' </summary>
        BugyoKariKmk                '奉行用科目コード(仮)
        DaijinKariKmk               '大臣用科目コード(仮)
        YayoiKariKmk                '彌生用科目コード(仮)
        KariHjoFl                   '補助取込フラグ
        BugyoKariHjo                '奉行用補助コード(仮)
        DaijinKariHjo               '大臣用補助コード(仮)
        YayoiKariHjo                '彌生用補助コード(仮)
        TokskCd                     '得意先CD
        TokskRm                     '得意先略名
        SirskCd                     '仕入先CD
        SirskRm                     '仕入先略名
        SyutokuYmd                  '取得日
        SyutokuKin                  '取得金額
        TaiyoNensu                  '耐用年数
        HgenTnkNuki                '品原₋仮登録単価（ヌキ）
        HuriTnkNuki                '品振₋仮登録単価（ヌキ）
        HuriTnkKomi                '品振₋仮登録単価（コミ）
        UriTnk1_Nuki               '品売₋仮登録単価（ヌキ）
        UriTnk1_Komi               '品売₋仮登録単価（コミ）
        UriTnk2_Nuki               '品(B)₋仮登録単価（ヌキ）
        UriTnk2_Komi               '品(B)₋仮登録単価（コミ）
        UriTnk3_Nuki               '品(C)₋仮登録単価（ヌキ）
        UriTnk3_Komi               '品(C)₋仮登録単価（コミ）
        UriTnk4_Nuki               '品(D)₋仮登録単価（ヌキ）
        UriTnk4_Komi               '品(D)₋仮登録単価（コミ）
        HsirTnkNuki                '品仕₋仮登録単価（ヌキ）
        HsirTnkKomi                '品仕₋仮登録単価（コミ）
        HgenTnkNukiRent            '品原_リース仮登録単価（ヌキ）
        HuriTnkNukiRent            '品振_リース仮登録単価（ヌキ）
        HuriTnkKomiRent            '品振_リース仮登録単価（コミ）
        UriTnk1_NukiRent           '品売_リース仮登録単価（ヌキ）
        UriTnk1_KomiRent           '品売_リース仮登録単価（コミ）
        UriTnk2_NukiRent           '品(B)_リース仮登録単価（ヌキ）
        UriTnk2_KomiRent           '品(B)_リース仮登録単価（コミ）
        UriTnk3_NukiRent           '品(C)_リース仮登録単価（ヌキ）
        UriTnk3_KomiRent           '品(C)_リース仮登録単価（コミ）
        UriTnk4_NukiRent           '品(D)_リース仮登録単価（ヌキ）
        UriTnk4_KomiRent           '品(D)_リース仮登録単価（コミ）
        HsirTnkNukiRent            '品仕_リース仮登録単価（ヌキ）
        HsirTnkKomiRent            '品仕_リース仮登録単価（コミ）
        MessonTnkNuki              '品目損₋仮登録単価（ヌキ）
        MessonTnkKomi              '品目損₋仮登録単価（コミ）
        ZaikoTnkNuki               '品在_仮登録単価（ヌキ）
        SiyoKbn                    '仕様区分CD
        SiyoKbnNm                  '仕様区分名
        bikou                      '備考
        bikou2                     '備考２
        bikou3                     '備考３
        TrkYmd                     '登録日
        MntYmd                     '修正日
        Inpman                     '入力者
        Cnter                      '変更処理カウンタ
        ''' <summary>
        ''' ListEnd must stay last. It takes the value one past the final member, which equals the
        ''' number of members before it. It names no column of its own.
        ''' </summary>
        ListEnd
    End Enum

    '区分
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Only InitErr is fixed at 0. The other modes follow in declaration order, from ItiranInit
        ''' = 1 to KobetuEditChanged = 6. Reordering the members changes their numbers, and any
        ''' comparison against those numbers changes with them.
        ''' </summary>
        InitErr = 0                         'INIT ERR
        ItiranInit                          '一覧初期化
        ItiranChanged                       '一覧データ変更済
        KobetuInit                          '個別初期化
        KobetuAdd                           '個別新規追加
        KobetuEdit                          '個別編集
        KobetuEditChanged                   '個別編集データ変更済 
    End Enum

#End Region

End Class
