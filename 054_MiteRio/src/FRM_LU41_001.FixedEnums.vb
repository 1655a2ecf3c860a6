Partial Public Class FRM_LU41_001
    Inherits FRM_COM01_001

    #Region "固定値"
    '' シート定義
    Private Enum enmSht
        ''' <summary>
        ''' Values match enmTyohyo one for one (Juni = 0, Suii = 1), so a change to either enum must
        ''' be made in both.
        ''' </summary>
        Juni = 0                        ''// 旬別一覧
        Suii = 1                        ''// 推移表
    End Enum

    '' 帳票定義
    Private Enum enmTyohyo
        Juni = 0                        ''// 旬別一覧
        Suii = 1                        ''// 推移表
    End Enum

    '' 集計対象モード
    Private Enum enmSyukei
        ''' <summary>
        ''' Modes run 0 to 10 with no gaps.
        ''' </summary>
        Toksk = 0                       ''// 得意先集計
        TokskBnr = 1                    ''// 得意先支所番号集計
        Seqsk = 2                       ''// 製番集計
        Hin = 3                         ''// 品番集計
        HinBnr1 = 4                     ''// 品番支所番号集計
        Tanto = 5                       ''// 担当者集計
        Buka = 6                        ''// 部課集計
        Jigyou = 7                      ''// 事業所集計
        HinSyu = 8                      ''// 品種集計
        Tiku = 9                        ''// 地区集計
        Mokuteki = 10                   ''// 目的集計
    End Enum

    '' 旬別一覧,表頭部 列
    Private Enum enmXlsCol_Juni
        ''' <summary>
        ''' Numbering starts at 2, not 0.
        ''' </summary>
        Juni = 2                        ''// 列 旬
        GrpCd = 3                       ''// 列 グループCD
        GrpRm = 4                       ''// 列 グループ名
        Kikaku = 5                      ''// 列 規格
        KoumokuSel = 6                  ''// 列 項目選択
        KouseiHi = 7                    ''// 列 当旬構成比
        RuikeiHi = 8                    ''// 列 累計構成比
        Nobiritu = 9                    ''// 列 伸び率
        Zennen = 10                     ''// 列 前年同旬数量
        KoumokuHojo = 11                ''// 最終項目 項目補助
        ''' <summary>
        ''' One past the last data column, so columns Juni to KoumokuHojo run 2 to 11, ten columns.
        ''' </summary>
        ListEnd = 12                    ''// 列 データ終端+1
    End Enum

    '' 推移表 表側 項目(末尾列)
    Private Enum enmCol_Suii
        ''' <summary>
        ''' Members are numbered consecutively from 0, so inserting one shifts every column after
        ''' it.
        ''' </summary>
        ZeroFl = 0
        BnrCd = 1                       ''// 列 得意先支所番号 CD
        Cd = 2                          ''// 列 製品CD
        Rm = 3                          ''// 列 名称
        UriAraFl = 4                    ''// 列 ｳﾘｱｹﾞ・荒区分
        UriAraNm = 5                    ''// 列 ｳﾘｱｹﾞ・荒表示
        KoumokuCd = 6                   ''// 列 項目CD
        KoumokuNm = 7                   ''// 列 項目名
        Tuki_01 = 8                     ''// 列 1月
        ListEnd = 9                     ''// 列 終端
    End Enum
    #End Region '固定値
End Class
