Imports MiteRio.CmnDataGridView
Imports MiteRio.CmnXlsCeateMaster
Imports MiteRio.CmnXlsCeateMaster.cellS
Imports GrapeCity.Win.Editors
Imports VB = Microsoft.VisualBasic

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "モジュール内 定数定義"

#End Region

#Region "モジュール内 列挙定義"

#Region "画面状態"
    ''' <summary>
    ''' The declaration order fixes the underlying values, from InitErr = 0 to KobetuEditChanged =
    ''' 6. Inserting or reordering members shifts these values for any code that compares or stores
    ''' them as integers.
    ''' </summary>
    Private Enum MyMode
        ''' <summary>初期化エラー</summary>
        InitErr
        ''' <summary>一覧 初期化</summary>
        ItiranInit
        ''' <summary>一覧 編集中</summary>
        ItiranChanged
        ''' <summary>個別 初期化</summary>
        KobetuInit
        ''' <summary>個別 新規入力</summary>
        KobetuAdd
        ''' <summary>個別 更新待ち</summary>
        KobetuEdit
        ''' <summary>個別 編集中</summary>
        KobetuEditChanged
    End Enum

#End Region

#Region "Grid列名 構造"
    ''' <summary>Grid列名</summary>
    Public Enum enmCol
        '変更フラグ
        HenkoFlg = 0
        '削除ボタン
        DelBtn

        '特殊取引先コード
        Cd
        '特殊取引先コード(副)
        Nm1
        '特殊取引先名(名称)
        Nm2
        '敬称名
        KeisyoNm
        '略称
        Rm
        '検索コード
        Km
        '〒
        PostNo
        '住所1
        Adr1
        '住所2
        Adr2
        '電話番号
        Telno
        'FAX番号
        Faxno
        'メールアドレス
        Mail
        'URL
        Url
        '備考(全角全項目)
        Bikou
        '備考2(全角全項目)
        Bikou2
        '備考3(全角全項目)
        Bikou3
        '仕訳区分1
        SirskKbn1
        '仕訳区分2
        SirskKbn2
        '仕訳区分3
        SirskKbn3
        '仕訳区分4
        SirskKbn4
        '仕訳区分5
        SirskKbn5
        '事業区分
        JigyouCd
        '事業区分
        JigyouRm
        '部門コード
        SirskBnrCd
        '部門略称
        SirskBnrNm
        '課コード
        EigTntCd
        '課略称
        EigTntRm
        '仕訳種別（コード）
        SirskSyubetu
        '仕訳種別（コード）
        SirskSyubetuNm
        '地区コード
        TikuCd
        '地区名
        TikuNm
        '親会社FL
        OyaFl
        '親会社FL（コード）
        OyaFlNm
        '支払先区分
        SihskCd
        '締処理基準日種別（コード）
        SimeType
        '締処理基準日種別（コード）
        SimeTypeNm
        '短期入金回収予定科目コード
        KaisyuCdTudo
        '短期入金回収予定科目コード
        KaisyuNmTudo
        '締処理基準日
        SimeYmd1
        '現金等コード
        KaisyuCd1
        '現金等名称
        KaisyuNm1
        '消費税処理区分（コード）
        TaxProcFl
        '消費税処理区分（コード）
        TaxProcFlNm
        '軽減税率適用（コード）
        GenkakeFl
        '軽減税率適用（コード）
        GenkakeFlNm
        '丸め処理方法
        TaxHsuFl
        '丸め処理方法
        TaxHsuFlNm
        '消費税（本体）端数処理方法
        KngHsuFl
        '消費税（本体）端数処理方法
        KngHsuFlNm
        '手数料種類（コード）
        TkaSyurui
        '手数料種類（コード）
        TkaSyuruiNm
        '掛率
        TkaKakeRate
        '手数料種類（コード）（立替入金データ用）
        TkaSyuruiRent
        '手数料種類（コード）（立替入金データ用）
        TkaSyuruiRentNm
        '掛率（立替入金データ用）
        TkaKakeRateRent
        '数字を漢数字に（コード）
        ChuPrnFl
        '数字を漢数字に（コード）
        ChuPrnFlNm
        '手数料回収（コード）
        TesuuryoFl
        '手数料回収（コード）
        TesuuryoFlNm
        'データ種類
        TegataSite
        '口座コード
        KozaCd
        '口座名称
        KozaNm
        '相殺科目
        SousaiTokskCd
        '相殺科目
        SousaiTokskRm
        '稟議フラグ
        YayoiHjo
        '代人作成処理
        DaijinHjo
        '部課長フラグ
        BugyoTorisk
        '仕入マニュフラグ
        SiyoKbn
        '仕入マニュフラグ
        SiyoKbnNm
        '振込作成（コード）
        FbFl
        '振込作成（コード）
        FbFlNm
        '振込銀行（金融機関）仕向先金融機関コード
        FbBankCd
        '振込銀行（金融機関）仕向先金融機関名称
        FbBankNm
        '振込銀行（金融機関）仕向先金融機関名称（カナ）
        FbBankKn
        '振込銀行（金融機関）仕向先支店コード
        FbSitenCd
        '振込銀行（金融機関）仕向先支店名称
        FbSitenNm
        '振込銀行（金融機関）仕向先支店名称(カナ)
        FbSitenKn
        '仕向口座番号
        FbKozaNo
        '仕向口座種類
        FbKozaSyu
        '仕向口座種類
        FbKozaSyuNm
        '仕向依頼人名称(カナ)
        FbKozaKn
        '振込手数料負担（コード）
        FbTakoFl
        '振込手数料負担（コード）
        FbTakoFlNm
        '振込手数料回収（コード）
        FbTesuryoFl
        '振込手数料回収（コード）
        FbTesuryoFlNm
        '手数料（自社手取り管理科目）
        FbTesuryo
        '振込不能時（コード）
        FbFuriHouFl
        '振込不能時（コード）
        FbFuriHouFlNm
        '車載稟議書フラグ
        ShaSimYmd
        '発行頻度
        Hindo
        '登録日時
        TrkYmd
        '更新日時
        MntYmd
        '登録者
        Inpman
        'カウンタ
        Cnter
    End Enum
#End Region

#Region "対象選択 列挙"
    ''' <summary>対象選択</summary>
    Public Enum enmTaisyo
        ''' <summary>一覧</summary>
        Itiran
        ''' <summary>個別</summary>
        Kobetu
    End Enum
#End Region

#End Region

#Region "モジュール内 構造体定義"

    ''' <summary>重複チェック</summary>
    Public Structure hjoCheck
        ''' <summary>
        ''' Dim inside a Structure declares a Public field, so callers can read and assign hjoCd and
        ''' rowIdx directly.
        ''' </summary>
        Dim hjoCd As String
        Dim rowIdx As Integer
        ''' <summary>
        ''' A structure created with New leaves hjoCd as Nothing and rowIdx as 0, and 0 is a valid
        ''' row index. Call this before use so an unused entry cannot be taken for the first row.
        ''' </summary>
        Public Sub Initialize()
            ' An empty string rather than Nothing, so string members such as Length can be used
            ' without a null check.
            Me.hjoCd = ""
            ' -1 means no row has been recorded, because grid row indexes start at 0.
            Me.rowIdx = -1
        End Sub
    End Structure

#End Region

#Region "モジュール内 変数定義"

#End Region

End Class
