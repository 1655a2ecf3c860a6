Option Explicit On

''' <summary>
''' 見積データ（D01_MIT_HD・D02_MIT_BD）操作クラス
''' </summary>
''' <remarks>
''' The callers keep an instance for the quotation slips and show quotation lines (gtypMitBd);
''' a line carries, besides its own columns, the names of its codes and the product master values
''' (Hin_*, GenTnk_*) that the entry screens need, like the sales line gtypUriBd.
''' </remarks>
Public Class CLS_D01_Mit

#Region "メンバー定数の宣言"
    Private Const C_CLASS_NAME As String = "CLS_D01_Mit"
#End Region

#Region "構造体"
    ''' <summary>
    ''' 見積明細 1行
    ''' </summary>
    Public Structure gtypMitBd
        Public LINE_NO As Integer                       '行番号
        Public MMEI_SEQ As Integer                      '見積明細SEQ
        Public SET_MMEI_SEQ As Integer                  'セット親の見積明細SEQ
        Public LOSS_FL As FKDef.genmMitLossFl           '失注区分
        Public JYU_SUMI_FL As FKDef.genmJyuSumiFl       '受注済区分
        Public DENKU_CD As String                       '伝区コード
        Public DENKU_RM As String                       '伝区略称（参照）
        Public HIN_CD As String                         '商品コード
        Public HIN_NM1 As String                        '商品名
        Public KIKAKU As String                         '規格
        Public SOUKO_CD As String                       '倉庫コード
        Public SOUKO_RM As String                       '倉庫略称（参照）
        Public HIN_SYU_CD As String                     '品種コード
        Public HIN_SYU_RM As String                     '品種略称（参照）
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr       '品種分類（参照）
        Public SUR As Decimal                           '数量
        Public TANI_NM As String                        '単位
        Public MEI_END_YMD As String                    '明細期間終了日
        Public KIKAN As String                          '期間
        Public GENTANKA As Decimal                      '原単価
        Public GENKA As Decimal                         '原価
        Public TANKA As Decimal                         '単価
        Public KIN As Decimal                           '金額
        Public BIKOU As String                          '備考
        Public BIKOU2 As String
        Public SIRSK_CD As String                       '仕入先コード
        Public SIRSK_RM As String                       '仕入先略称（参照）
        Public SET_OYAKO_FL As FKDef.genmSetOyakoFl     'セット親子区分
        Public KOUSEI_SUR As Decimal                    '構成数量
        Public CHECK_MK As Integer                      'チェック
        Public MEI_MEMO As String                       '明細メモ
        Public KAZEI_CD As String                       '課税区分
        Public KAZEI_RM As String                       '課税区分略称（参照）
        Public ZEIRIT As Integer                        '税率
        Public ZEIOFF As Decimal                        '税抜金額
        Public ZEI As Decimal                           '消費税
        Public GEN_ZEIOFF As Decimal                    '税抜原価
        Public GEN_ZEI As Decimal                       '原価消費税
        Public Hin_JIGYOU_CD As String                  '[M52_HIN]事業所コード
        Public Hin_TANI_JUR As Decimal                  '[M52_HIN]単位重量
        Public Hin_HGEN_TNK_NUKI_RENT As Decimal        '[M52_HIN]販売原価単価（レンタル）
        Public Hin_MESSON_TNK_NUKI As Decimal           '[M52_HIN]滅損単価（税抜）
        Public Hin_MESSON_TNK_KOMI As Decimal           '[M52_HIN]滅損単価（税込）
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi  '[M52_HIN]在庫要否
        Public Hin_GENKA_HOU As FKDef.genmGenkaHou      '[M52_HIN]原価方法
        Public GenTnk_Standard As Decimal               '[M52_HIN]原価単価（標準）
        Public GenTnk_LastSir As Decimal                '[M52_HIN]原価単価（最終仕入）

        Public Sub Initialize()
            LINE_NO = 0 : MMEI_SEQ = 0 : SET_MMEI_SEQ = 0
            LOSS_FL = FKDef.genmMitLossFl.NotSittyu
            JYU_SUMI_FL = FKDef.genmJyuSumiFl.MitumoriZan
            DENKU_CD = "" : DENKU_RM = "" : HIN_CD = "" : HIN_NM1 = "" : KIKAKU = ""
            SOUKO_CD = "" : SOUKO_RM = "" : HIN_SYU_CD = "" : HIN_SYU_RM = ""
            HIN_SYU_BNR = CType(0, FKDef.genmHinSyuBnr)
            SUR = 0 : TANI_NM = "" : MEI_END_YMD = "" : KIKAN = ""
            GENTANKA = 0 : GENKA = 0 : TANKA = 0 : KIN = 0
            BIKOU = "" : BIKOU2 = "" : SIRSK_CD = "" : SIRSK_RM = ""
            SET_OYAKO_FL = CType(0, FKDef.genmSetOyakoFl)
            KOUSEI_SUR = 0 : CHECK_MK = 0 : MEI_MEMO = ""
            KAZEI_CD = "" : KAZEI_RM = "" : ZEIRIT = 0 : ZEIOFF = 0 : ZEI = 0 : GEN_ZEIOFF = 0 : GEN_ZEI = 0
            Hin_JIGYOU_CD = "" : Hin_TANI_JUR = 0 : Hin_HGEN_TNK_NUKI_RENT = 0
            Hin_MESSON_TNK_NUKI = 0 : Hin_MESSON_TNK_KOMI = 0
            Hin_ZAIKO_YOUHI = CType(0, FKDef.genmZaikoYouhi)
            Hin_GENKA_HOU = CType(0, FKDef.genmGenkaHou)
            GenTnk_Standard = 0 : GenTnk_LastSir = 0
        End Sub
    End Structure
#End Region

#Region "メンバー変数の宣言"
    Public m_Com01 As Com01
#End Region

#Region "初期設定"
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub
#End Region

End Class
