Option Strict Off
Option Explicit On

''' <summary>
''' Reads order slips (a D06_JYU_HD header row plus its D07_JYU_BD lines and joined master names)
''' into gtypJyuHd/gtypJyuBd structures. Writes them back through insert, update and delete
''' routines. Those routines also touch the linked estimate (D01/D02), shipment history (D08),
''' delivery data (D91), the delivery-destination master (M33) and the DR06/DR07 log tables. The
''' public writers open their own transaction only when PI_CanCommit is True. Results are integer
''' codes: 0 success, 15 nothing found, -100 counter mismatch, -150 row gone, -255 any other error.
''' </summary>
Public Class CLS_D06_Jyu

    Private Const C_CLASS_NAME As String = "CLS_D06_Jyu"

    ''' <summary>
    ''' Database helper handed to the constructor. Every SELECT, INSERT, UPDATE and DELETE in this
    ''' class runs through its ExecuteAdapter or RunSql. Its BeginTrans, Commit and RollBack bracket
    ''' the write methods, so all statements of one save share its connection and transaction.
    ''' </summary>
    Private m_Com01 As Com01

#Region "public定数、プロパティetc定義"
    ''' <summary>
    ''' 更新指示
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmKouSiji As Integer
        ''' <summary>
        ''' Per-row instruction read by the write loops. At header level, WriteFromList sends Add to
        ''' InsertOneDenpyo, Upd to UpdateOneDenpyo and Del to DeleteOneDenpyo. At line level,
        ''' UpdateOneDenpyo inserts, updates or deletes the D07 row. Skip (0, the Initialize
        ''' default) makes both loops pass the entry by untouched.
        ''' </summary>
        Del = -1        '削除
        Skip = 0        '更新対象外
        Add = 1         '追加
        Upd = 2         '更新
    End Enum

    ''' <summary>
    ''' 明細行データを格納する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypJyuBd

#Region "明細データ"

        '↓D07_JYU_BD

        Dim DelChk As Boolean                       '-- 削除チェックマーク

        ''' <summary>
        ''' Line key within the slip. Together with JDATA_NO and KAISYA_CD it addresses the D07 row
        ''' in Update_D07_JYU_BD and Delete_D07_JYU_BD, so it must stay unchanged between read and
        ''' write for an Upd or Del line.
        ''' </summary>
        Dim JMEI_SEQ As Integer                     '-- 明細SEQ
        ''' <summary>
        ''' Sets the read order (JB.LINE_NO ASC when no custom OrderBy is given). Compared with
        ''' FK01.gunyTAX_LAST_LINE_NO, it also decides whether the line counts toward the header's
        ''' LINE_CNT.
        ''' </summary>
        Dim LINE_NO As Integer                      '-- 行No

        ''' <summary>
        ''' Estimate number of this line. When the line is added with a positive
        ''' MMEI_SEQ_for_JyuSumiFlUpd, it selects the D02_MIT_BD row whose order-done flag is set.
        ''' </summary>
        Dim MDATA_NO As Integer                     '-- 見積データNo
        Dim MIT_NO As String                        '-- 見積№

        Dim DENKU_CD As String                      '-- 伝区コード
        ''' <summary>
        ''' Enum values in this and the other flag fields are stored as their integer value: CInt on
        ''' write, DirectCast of CInt on read.
        ''' </summary>
        Dim SYUKKA_FL As FKDef.genmSyukkaFl         '-- 出荷フラグ
        Dim SOUKO_CD As String                      '-- 倉庫コード

        Dim HIN_CD As String                        '-- 品コード
        Dim HIN_NM1 As String                       '-- 品名1
        Dim KIKAKU As String                        '-- 規格

        Dim HIN_SYU_CD As String                    '-- 品種コード
        Dim KOUSEIHIN_FL As FKDef.genmKouseiHinFl   '-- 構成品フラグ
        Dim SET_JMEI_SEQ As Integer                 '-- セット品明細SEQ
        Dim KOUSEI_SUR As Decimal                   '-- 構成数量

        ''' <summary>
        ''' Set parent/child marker. Ko lines are skipped when estimate lines are flagged, because
        ''' processing the Oya line already flags all of its child estimate rows through
        ''' Update_D02_MIT_BD_Ko.
        ''' </summary>
        Dim SET_OYAKO_FL As FKDef.genmSetOyakoFl    '-- セット親子フラグ

        Dim KAZEI_CD As String                      '-- 課税区分
        Dim ZEIRIT As Integer                       '-- 税率

        Dim SUR As Decimal                          '-- 数量
        Dim TANI_NM As String                       '-- 単位名
        Dim TANKA As Decimal                        '-- 単価
        Dim KIN As Decimal                          '-- 金額
        ''' <summary>
        ''' ZEIOFF plus IKKATUZEI of every line that is neither marked Del nor DelChk is summed into
        ''' the header's TOTAL_KIN, on both insert and update.
        ''' </summary>
        Dim ZEIOFF As Decimal                       '-- 税抜金額
        Dim ZEI As Decimal                          '-- 消費税額
        Dim IKKATUZEI As Decimal                    '-- 一括税額

        Dim GENTANKA As Decimal                     '-- 原単価
        Dim GENKA As Decimal                        '-- 原価
        Dim GEN_ZEIOFF As Decimal                   '-- 原価税抜額
        Dim GEN_ZEI As Decimal                      '-- 原価消費税

        ''' <summary>
        ''' Ignored when writing. Insert_D07_JYU_BD and Update_D07_JYU_BD store the header's
        ''' START_YMD/END_YMD for Rent_Ikkatu lines and empty strings for every other line.
        ''' </summary>
        Dim MEI_START_YMD As String                 '-- 明細開始日
        Dim MEI_END_YMD As String                   '-- 明細終了日

        Dim KIKAN As String                         '-- 期間

        Dim BIKOU As String                         '-- 備考
        Dim BIKOU2 As String                        '-- 備考2

        Dim SIRSK_CD As String                      '-- 仕入先コード
        Dim HDATA_NO As Integer                     '-- 発注データNo
        Dim HTU_NO As String                        '-- 発注№
        Dim CHECK_MK As Integer                     '-- チェック区分
        Dim MEI_MEMO As String                      '-- 明細メモ

        Dim TRK_YMD As String                       '-- 登録日時
        Dim MNT_YMD As String                       '-- 更新日時
        Dim CHG_YMD As String                       '-- 変更日時

        Dim INPMAN As String                        '-- 入力者
        ''' <summary>
        ''' Stays -1 after Initialize; a read loads the row's counter. Line updates increment it in
        ''' the database, but unlike the header counter it is never compared before writing.
        ''' </summary>
        Dim CNTER As Integer                        '-- 更新カウンタ


#End Region

#Region "明細追加データ"

        ''' <summary>
        ''' Estimate line SEQ to flag as ordered. SetToStructBd resets it to 0, so only a caller
        ''' that sets a positive value on an Add line triggers Update_D02_MIT_BD (and, for a parent
        ''' line, the child update).
        ''' </summary>
        Dim MMEI_SEQ_for_JyuSumiFlUpd As Integer    '-- 見積データ更新用 ※
        ''' <summary>
        ''' Per-line instruction consumed by the D07 loop in UpdateOneDenpyo. InsertOneDenpyo acts
        ''' only on Add lines. The header totals skip lines marked Del.
        ''' </summary>
        Dim KousinSiji As CLS_D06_Jyu.enmKouSiji    '-- 更新指示

#End Region

#Region "コードから取得・その他R"

        ''' <summary>
        ''' Fields from here down are filled from LEFT JOINs on read and are never written back.
        ''' ISNULL in MakeSqlRead supplies '', 0 or an enum default when the master row is missing,
        ''' so the CStr/CInt/CDec conversions in SetToStructBd never see DBNull.
        ''' </summary>
        Dim DENKU_RM As String                      '-- 伝区略名
        Dim SOUKO_RM As String                      '-- 倉庫名
        Dim Sou_SOUKO_KBN As FKDef.genmSoukoKbn     '-- 倉庫区分

        Dim HIN_SYU_RM As String                    '-- 品種略名
        ''' <summary>
        ''' When this is Rent_Ikkatu, the line's stored start and end dates are taken from the
        ''' header on insert and update.
        ''' </summary>
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr      '-- 品種分類

        Dim SIRSK_RM As String                      '-- 仕入先名

        Dim KAZEI_RM As String                      '-- 課税略名

        ''' <summary>
        ''' Aggregates over this line's D08_JYU_SYUKKA rows: a COUNT of SYUKKA_NO and SUMs of
        ''' URI_SUR and URI_KIN, each 0 when there are none. A line with two shipment rows of
        ''' quantity 3 and 4 reads SyukkaCnt 2 and SyukkaSur 7.
        ''' </summary>
        Dim SyukkaCnt As Integer                    '-- 出荷件数
        Dim SyukkaSur As Decimal                    '-- 出荷数量
        Dim SyukkaKin As Decimal                    '-- 出荷金額

        ''' <summary>
        ''' Item master (M52_HIN) values read alongside the line. Their prefixed aliases keep them
        ''' apart from the line's own columns, and they are not stored in D07.
        ''' </summary>
        Dim Hin_JIGYOU_CD As String                 '-- 事業所コード
        Dim Hin_KAZEI_URICD As String               '-- 課税売上区分コード
        Dim Hin_KAZEI_SIRCD As String               '-- 課税仕入区分コード
        Dim Hin_HGEN_TNK_NUKI As Decimal            '-- 販売原単価・税抜
        Dim Hin_HGEN_TNK_NUKI_RENT As Decimal       '-- 販売原単価・税抜_一括レンタル
        Dim Hin_MESSON_TNK_NUKI As Decimal          '-- 設定販売単価・税抜
        Dim Hin_MESSON_TNK_KOMI As Decimal          '-- 設定販売単価・税込
        Dim Hin_LEAD_TIME As Integer                '-- 調達所要ＬＴ
        Dim Hin_TANI_JUR As Decimal                 '-- 個品重量
        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi '-- 在庫要否
        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou     '-- 原価方法
        ''' <summary>
        ''' SetToStructBd assigns none of the three GenTnk fields, so after a read they still hold
        ''' the 0 set by Initialize.
        ''' </summary>
        Dim GenTnk_Standard As Decimal              '-- 原単価(標準原価[未確定])
        Dim GenTnk_LastSir As Decimal               '-- 原単価(最終仕入単価)
        Dim GenTnk_SoukoAvg As Decimal              '-- 原単価(倉庫別平均単価)

#End Region

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Resets every field to an empty value. Strings become "" rather than Nothing, so the
            ' Trim, PadLeft and Com06_ForSql calls in the write SQL receive an empty string.
            DelChk = False
            JMEI_SEQ = 0
            LINE_NO = 0
            MDATA_NO = 0
            MIT_NO = ""
            DENKU_CD = ""
            SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            KOUSEIHIN_FL = FKDef.genmKouseiHinFl.Ippan
            SET_JMEI_SEQ = 0
            KOUSEI_SUR = 0
            SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi
            KAZEI_CD = ""
            ZEIRIT = 0
            SUR = 0
            TANI_NM = ""
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            GENTANKA = 0
            GENKA = 0
            GEN_ZEIOFF = 0
            GEN_ZEI = 0

            MEI_START_YMD = ""
            MEI_END_YMD = ""

            KIKAN = ""

            BIKOU = ""
            BIKOU2 = ""

            SIRSK_CD = ""
            HDATA_NO = 0
            HTU_NO = ""
            CHECK_MK = 0
            MEI_MEMO = ""
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1


            MMEI_SEQ_for_JyuSumiFlUpd = 0
            ' Skip keeps a freshly initialized line out of every write loop until the caller
            ' chooses Add, Upd or Del.
            KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip

            DENKU_RM = ""
            SOUKO_RM = ""
            Sou_SOUKO_KBN = FKDef.genmSoukoKbn.Jisya
            HIN_SYU_RM = ""
            HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
            SIRSK_RM = ""
            KAZEI_RM = ""

            SyukkaCnt = 0
            SyukkaSur = 0
            SyukkaKin = 0

            Hin_JIGYOU_CD = ""
            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_HGEN_TNK_NUKI_RENT = 0
            Hin_MESSON_TNK_NUKI = 0
            Hin_MESSON_TNK_KOMI = 0
            Hin_LEAD_TIME = 0
            Hin_TANI_JUR = 0
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            GenTnk_Standard = 0
            GenTnk_LastSir = 0
            GenTnk_SoukoAvg = 0

        End Sub

        ''' <summary>
        ''' クローン
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function Clone() As gtypJyuBd
            ' MemberwiseClone on a structure boxes a copy of it. Every field is a value type, an
            ' enum or an immutable string, so the unboxed result shares nothing mutable with the
            ' original.
            Dim p_Clone As Object
            p_Clone = Me.MemberwiseClone()
            If p_Clone Is Nothing Then
                Return New gtypJyuBd
            Else
                Return DirectCast(p_Clone, gtypJyuBd)
            End If
        End Function

    End Structure

    ''' <summary>
    ''' 受注伝票ヘッダデータ＋明細リストを格納する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypJyuHd

        '↓D06_JYU_HD

        Dim KAISYA_CD As String                     '-- 会社コード

        ''' <summary>
        ''' Internal slip key. On insert, InsertOneDenpyo overwrites it with the DATA_NO returned by
        ''' FK01_GetSaiban. Every lock, update, delete and log statement selects by it together with
        ''' KAISYA_CD.
        ''' </summary>
        Dim JDATA_NO As Integer                     '-- 受注データNo
        ''' <summary>
        ''' Slip number as text. It is written left-padded to 9 characters and read back trimmed,
        ''' and search ranges pad their bounds the same way.
        ''' </summary>
        Dim JYU_NO As String                        '-- 受注№

        ''' <summary>
        ''' A non-zero value links the slip to a D01_MIT_HD estimate. It switches on the estimate
        ''' lock and relay-flag update in every write, and the relay count read into
        ''' OtherRelayCnt_as_MDATA_NO.
        ''' </summary>
        Dim MDATA_NO As Integer                     '-- 見積データNo
        Dim MIT_NO As String                        '-- 見積№

        Dim SETL_YMD As String                      '-- 集計日付
        Dim DEN_YMD As String                       '-- 伝票日付

        Dim SIYO_NITTEI As String                   '-- 使用日時(画面表示用)
        Dim START_YMD As String                     '-- 開始日
        Dim KIKAN_END_YMD As String                 '-- 期間終了日

        Dim HAIT_YMD As String                      '-- 配達日
        Dim HAIT_TIME As String                     '-- 配達時刻
        Dim HAIT_KBN As String                      '-- 配達区分
        Dim HAIT_JOKEN As String                    '-- 配達条件

        Dim END_YMD As String                       '-- 終了日
        Dim HENK_TIME As String                     '-- 返却時刻
        Dim HENK_KBN As String                      '-- 返却区分
        Dim HENK_JOKEN As String                    '-- 返却条件

        Dim KIKAN As String                         '-- 期間

        Dim TIKU_CD As String                       '-- 地区コード
        Dim TOKSK_TNO As String                     '-- 得意先担当者

        Dim SEQSK_CD As String                      '-- 請求先コード
        Dim TOKSK_CD As String                      '-- 得意先コード
        Dim TOKSK_NM1 As String                     '-- 得意先名1追加
        Dim TOKSK_NM2 As String                     '-- 得意先名2追加
        Dim GOTANTOU As String                      '-- 御担当

        ''' <summary>
        ''' Read from integer columns and written back as CInt values. Initialize gives them the
        ''' defaults a new slip starts with.
        ''' </summary>
        Dim SIME_TYPE As FKDef.genmSimeType         '-- 締区分
        Dim GENKAKE_FL As FKDef.genmGenKakeFl       '-- 現掛区分
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl      '-- 軽減税品フラグ

        Dim TAN_CD As String                        '-- 担当者コード
        Dim BUKA_CD As String                       '-- 部課コード
        Dim JIGYOU_CD As String                     '-- 事業所コード

        Dim KENMEI As String                        '-- 件名

        Dim NOUNYU_CD As String                     '-- 納入先コード
        Dim NOUNYU_NM1 As String                    '-- 納入先名1追加
        Dim NOUNYU_NM2 As String                    '-- 納入先名2追加

        Dim POST_NO As String                       '-- 郵便番号
        Dim ADR1 As String                          '-- 住所1
        Dim ADR2 As String                          '-- 住所2
        Dim TELNO As String                         '-- 電話番号

        Dim TEKI_CD As String                       '-- 摘要コード
        Dim TEKI_NM1 As String                      '-- 摘要名1追加
        Dim TEKI_NM2 As String                      '-- 摘要名2追加

        Dim MEMO As String                          '-- メモ
        Dim FILE_PATH As String                     '-- 添付PDFファイルパス

        Dim TORIHIKI_HOU As String                  '-- 取引方法
        Dim SIHARAI_CD As String                    '-- 支払区分
        Dim MOKUTEKI_CD As String                   '-- 目的区分

        Dim CHECK_FL As Integer                     '-- チェックフラグ
        Dim DENHA_FL As Integer                     '-- 伝票廃棄フラグ
        Dim IMPORT_FL As Integer                    '-- 取込データフラグ

        Dim TRK_YMD As String                       '-- 登録日時
        Dim MNT_YMD As String                       '-- 更新日時
        Dim CHG_YMD As String                       '-- 変更日時

        Dim INPMAN As String                        '-- 入力者
        ''' <summary>
        ''' Update counter as read. UpdateOneDenpyo and DeleteOneDenpyo pass it to Lock_D06_JYU_HD,
        ''' which returns -100 when the stored value has moved on; Update_D06_JYU_HD then increments
        ''' it. The Initialize value -1 switches the comparison off.
        ''' </summary>
        Dim CNTER As Integer                        '-- 更新カウンタ
        ''' <summary>
        ''' Estimate header counter as read, or -1 when the slip had no matching estimate row
        ''' (ISNULL in MakeSqlRead). It is passed to Lock_D01_MIT_HD, where -1 skips the comparison.
        ''' </summary>
        Dim CNTER_Mit As Integer                    '-- 見積更新カウンタ
        ''' <summary>
        ''' Person codes from the district master and the customer master, read with the header and
        ''' defaulted to '' when the master row is missing.
        ''' </summary>
        Dim M27_TAN_CD As String                    '-- 地区マスタ担当者コード
        Dim M32_TAN_CD As String                    '-- 得意先マスタ担当者コード
        ''' <summary>
        ''' Rounding flags from the customer master. ISNULL defaults them to Down, the same value
        ''' Initialize uses.
        ''' </summary>
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl        '-- 金額端数フラグ
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl        '-- 消費税端数フラグ
        Dim CNTER_Tok As Integer                    '-- 得意先更新カウンタ
        ''' <summary>
        ''' Number of other order headers carrying the same non-zero MDATA_NO. The read counts all
        ''' headers per MDATA_NO including this one, then subtracts 1: an estimate relayed into
        ''' three orders gives 3, stored here as 2. Stays 0 when MDATA_NO is 0. DeleteOneDenpyo
        ''' keeps the estimate's relay flag at Ari only when this is above 0.
        ''' </summary>
        Dim OtherRelayCnt_as_MDATA_NO As Integer    '-- 自分以外のレコードでMDATA_NOと同じ値をもつレコードの数
        '-- 見積をリレーしている別の受注の存在チェック用

        '明細リスト
        Dim Bd As List(Of CLS_D06_Jyu.gtypJyuBd)    '-- 受注伝票ボディデータ

        ''' <summary>
        ''' Header-level instruction that WriteFromList dispatches on.
        ''' </summary>
        Dim KousinSiji As CLS_D06_Jyu.enmKouSiji    '-- 更新指示

        '↓以下、JOINで取得

        '地区マスタから取得
        Dim TIKU_NM As String                       '-- 地区名

        '得意先マスタから
        Dim TOKSK_RM As String                      '-- 得意先略名
        ''' <summary>
        ''' Customer master copies of the address fields. They are kept separate from the slip's own
        ''' POST_NO/ADR1/ADR2/TELNO, which are the values the write SQL stores.
        ''' </summary>
        Dim M32_POST_NO As String                   '-- 得意先マスタ郵便番号
        Dim M32_ADR1 As String                      '-- 得意先マスタ住所1
        Dim M32_ADR2 As String                      '-- 得意先マスタ住所2
        Dim M32_TELNO As String                     '-- 得意先マスタ電話番号

        '担当者マスタから
        Dim TAN_RM As String                        '-- 担当者略名
        '事業所マスタから
        Dim JIGYOU_RM As String                     '-- 事業所略名

        '入力者 ＝ 担当者
        Dim INPMAN_RM As String                     '-- 入力者略名

#Region "補助項目"

        'ISAMから移行するにあたり、セットされるデータの種類が
        '現行システムと比べて増えた点に対応
        Dim Max_JMEI_SEQ As Integer                 '-- 一度の呼び出しで読んだデータの最大

#End Region

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Resets all header fields and gives Bd a new empty list. SetToStructHd calls this for
            ' every header row it loads.
            KAISYA_CD = ""

            JDATA_NO = 0
            JYU_NO = ""

            MDATA_NO = 0
            MIT_NO = ""

            SETL_YMD = ""
            DEN_YMD = ""

            SIYO_NITTEI = ""
            START_YMD = ""
            KIKAN_END_YMD = ""

            HAIT_YMD = ""
            HAIT_TIME = ""
            HAIT_KBN = ""
            HAIT_JOKEN = ""

            END_YMD = ""
            HENK_TIME = ""
            HENK_KBN = ""
            HENK_JOKEN = ""

            KIKAN = ""

            TIKU_CD = ""
            TOKSK_TNO = ""

            SEQSK_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            GOTANTOU = ""

            SIME_TYPE = FKDef.genmSimeType.Tuki
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto

            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""

            KENMEI = ""

            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""

            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""

            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""

            MEMO = ""
            FILE_PATH = ""

            TORIHIKI_HOU = ""
            SIHARAI_CD = ""
            MOKUTEKI_CD = ""

            CHECK_FL = 0
            DENHA_FL = 0
            IMPORT_FL = 0

            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""

            INPMAN = ""

            ' For CNTER and CNTER_Mit, -1 tells Lock_D06_JYU_HD and Lock_D01_MIT_HD to skip the
            ' counter comparison.
            CNTER = -1
            CNTER_Mit = -1
            M27_TAN_CD = ""
            M32_TAN_CD = ""
            ' Down matches the ISNULL default in MakeSqlRead for a customer with no master row.
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            CNTER_Tok = -1
            OtherRelayCnt_as_MDATA_NO = 0

            ' Creating a new list rather than clearing the old one matters. GetDenpyoLst adds
            ' copies of one reused structure to its result, and each copy keeps the list it held
            ' when added. A fresh list stops the next slip's lines from landing in the previous
            ' slip's list.
            Bd = New List(Of CLS_D06_Jyu.gtypJyuBd)
            Bd.Clear()
            KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip

            TIKU_NM = ""

            TOKSK_RM = ""
            M32_POST_NO = ""
            M32_ADR1 = ""
            M32_ADR2 = ""
            M32_TELNO = ""

            TAN_RM = ""
            JIGYOU_RM = ""

            INPMAN_RM = ""

            Max_JMEI_SEQ = 0

        End Sub

        ''' <summary>
        ''' クローン
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function Clone() As gtypJyuHd

            ' Deep copy. The boxed member copy duplicates the scalar fields but would share Bd, so
            ' two fresh lists of cloned lines are built: one for the returned copy and one
            ' assigned back to this instance. Afterwards neither side shares a line list with the
            ' other, nor with the list Bd held before the call.
            Dim p_Clone As Object
            Dim p_BdClone As List(Of CLS_D06_Jyu.gtypJyuBd)
            Dim p_BdSaveClone As List(Of CLS_D06_Jyu.gtypJyuBd)

            p_Clone = Me.MemberwiseClone()

            Dim p_Ret As CLS_D06_Jyu.gtypJyuHd
            If p_Clone Is Nothing Then
                p_Ret = New CLS_D06_Jyu.gtypJyuHd
            Else
                p_Ret = DirectCast(p_Clone, CLS_D06_Jyu.gtypJyuHd)
            End If

            p_BdClone = New List(Of CLS_D06_Jyu.gtypJyuBd)
            p_BdSaveClone = New List(Of CLS_D06_Jyu.gtypJyuBd)

            ' Iterates Me.Bd, so Bd must already hold a list: Initialize or a read has to have run
            ' before Clone.
            For i As Integer = 0 To Me.Bd.Count - 1
                p_BdClone.Add(Me.Bd(i).Clone)
                p_BdSaveClone.Add(Me.Bd(i).Clone)
            Next

            ' Me in a structure method refers to the variable Clone was called on, so this
            ' assignment replaces that variable's list as well.
            Me.Bd = p_BdClone
            p_Ret.Bd = p_BdSaveClone

            Clone = p_Ret

        End Function
    End Structure

    ''' <summary>
    ''' データ検索条件のプロパティを格納する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Structure gtypSearch

        ''' <summary>
        ''' Inclusive bounds on JDATA_NO; 0 leaves that side open.
        ''' </summary>
        Dim DataNo_Fr As Integer            '-- データNo
        Dim DataNo_To As Integer            '-- データNo

        ''' <summary>
        ''' Inclusive bounds on JYU_NO, padded to 9 characters before comparing; "" leaves that side
        ''' open.
        ''' </summary>
        Dim JyuNo_Fr As String              '-- 受注№
        Dim JyuNo_To As String              '-- 受注№

        Dim SeqskCd As String               '-- 請求先コード
        Dim TokskCd As String               '-- 得意先コード

        Dim TanCd As String                 '-- 担当者コード

        ''' <summary>
        ''' Inclusive bounds on DEN_YMD, compared as strings in the stored format; "" leaves that
        ''' side open.
        ''' </summary>
        Dim DenYmd_Fr As String             '-- 伝票日付
        Dim DenYmd_To As String             '-- 伝票日付

        Dim TokskTno As String              '-- 得意先担当者

        ''' <summary>
        ''' -1 (the Initialize value) means no filter on IMPORT_FL; any other value is matched
        ''' exactly.
        ''' </summary>
        Dim ImportFl As Integer             '-- 取込データフラグ
        Dim Trk_Ymd_Fr As String            '-- 登録日時
        Dim Trk_Ymd_To As String            '-- 登録日時

        Dim Inpman As String                '-- 入力者


        ''' <summary>
        ''' Text placed verbatim after ORDER BY, replacing the default JDATA_NO, LINE_NO order.
        ''' GetDenpyoLst starts a new list entry whenever JDATA_NO changes between consecutive rows,
        ''' so an order that does not keep each slip's rows together splits that slip into several
        ''' entries.
        ''' </summary>
        Dim OrderBy As String               '-- Order by以降に指定する項目

        '初期化
        Sub Initialize()

            ' Clears every condition: numbers to 0, strings to "", ImportFl to -1. Together these
            ' produce a WHERE clause holding only the company condition.
            DataNo_Fr = 0
            DataNo_To = 0

            JyuNo_Fr = ""
            JyuNo_To = ""

            SeqskCd = ""
            TokskCd = ""

            TanCd = ""

            DenYmd_Fr = ""
            DenYmd_To = ""

            TokskTno = ""

            ImportFl = -1
            Trk_Ymd_Fr = ""
            Trk_Ymd_To = ""

            Inpman = ""

            OrderBy = ""

        End Sub


    End Structure

#End Region

#Region "publicプロシージャPart1"

    ''' <summary>
    ''' Takes the shared database helper; the ByRef parameter is only read, never reassigned.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        ' Fails at construction so that no later method meets a Nothing m_Com01.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D06_Jyu初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        'データ検索条件のプロパティ
        Me.m_Joken.Initialize()

    End Sub

    ''' <summary>
    ''' 受注伝票データの読み込み(１枚)
    ''' </summary>
    ''' <param name="PI_DataNo">  (INP)データNo     </param>
    ''' <param name="PO_Struct">  (OUT)データ構造体 </param>
    ''' <param name="PO_ErrMsg">  (OUT)メッセージ </param>
    ''' <returns>
    '''    0  :正常終了
    '''   15  :対象データなし
    ''' -255  :エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                 ByRef PO_Struct As gtypJyuHd, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        '要セット
        '(INP)PI_DataNo 

        '参照専用データのセット
        '(OUT)PO_Struct

        GetOneDenpyo = -255

        ' Loads one slip by JDATA_NO. Returns 0 with PO_Struct filled, 15 when no row matches, or
        ' -255 with PO_ErrMsg set. PI_GetHdOnly True reads the header alone. In the full read a
        ' slip without any D07 line returns 15 because of the INNER JOIN. A PI_DataNo of 0 adds no
        ' JDATA_NO condition, so all slips of the company come back and every line is appended to
        ' this one structure.
        Dim p_Sql As String
        Dim p_Ds As DataSet = Nothing


        Try

            PO_ErrMsg = ""

            ' Overwrites the shared m_Joken, so conditions meant for GetDenpyoLst must be set
            ' again after this call.
            With Me.m_Joken
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            '-- 読込用SQL作成
            p_Sql = Me.MakeSqlRead(PI_GetHdOnly:=PI_GetHdOnly)


            '-- 読込実行
            p_Ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(p_Sql, p_Ds, "")

                ' The helper's Inv result is treated as "no rows". Returning from inside the Try
                ' still runs Finally, which disposes the DataSet.
                Case Com01Def.Com01Err.Inv
                    'レコードが存在しない場合
                    Return 15

                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Else
                    '上記以外の場合はエラー
                    PO_ErrMsg = "受注データの読み込みに失敗しました。"
                    ' Leaves the Try with the -255 preset at the start of the function.
                    Exit Try

            End Select


            With p_Ds.Tables(0)

                ' Every row of the result carries the same header columns, so the first row fills
                ' the header. SetToStructHd also initializes PO_Struct, discarding whatever the
                ' caller passed in.
                Dim p_dr As DataRow = .Rows(0)

                '取得レコードをデータ構造体に転送
                SetToStructHd(p_dr, PO_Struct)

                ' Lines are read only in the full query; header-only rows have no line columns for
                ' SetToStructBd to read.
                If PI_GetHdOnly = False Then
                    '明細部データを構造体にセットする
                    For i As Integer = 0 To .Rows.Count - 1
                        ' One row per D07 line (grouped per line in the SQL), in LINE_NO order by
                        ' default; each row adds one gtypJyuBd to PO_Struct.Bd.
                        p_dr = .Rows(i)
                        SetToStructBd(p_dr, PO_Struct)
                    Next
                End If

            End With

            Return 0

        Catch ex As Exception

            ' Builds the message from the exception text plus the declaring type and method name
            ' of this frame, then falls out with -255.
            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally

            ' Disposal failures are swallowed so they cannot replace the method's result.
            Try
                If p_Ds IsNot Nothing Then
                    p_Ds.Dispose()
                    p_Ds = Nothing
                End If
            Catch ex As Exception
                '廃棄失敗はエラーとしない
            End Try

        End Try

    End Function

    ''' <summary>
    ''' 受注伝票データの読み込み
    ''' </summary>
    ''' <param name="PO_DataList"> (OUT)データリスト </param>
    ''' <param name="PO_ErrMsg">   (OUT)メッセージ </param>
    ''' <returns>
    '''    0  :正常終了
    '''   15  :対象データなし
    ''' -255  :エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of CLS_D06_Jyu.gtypJyuHd), _
                                 ByRef PO_ErrMsg As String, _
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        '要セット
        '(INP)m_Joken

        '参照専用データのセット
        '(OUT)PO_DataList

        GetDenpyoLst = -255

        ' Loads every slip matching m_Joken into PO_DataList, one gtypJyuHd per JDATA_NO. Set
        ' m_Joken beforehand; GetOneDenpyo resets it. Returns 0, 15 when nothing matches, or -255
        ' when the list is Nothing, the read fails or an exception occurs. The list is cleared
        ' before the read, so on 15 or a failed read it is left empty.
        Dim p_Sql As String
        Dim p_Ds As DataSet = Nothing
        Dim p_JyuHd As CLS_D06_Jyu.gtypJyuHd = Nothing

        p_JyuHd = New CLS_D06_Jyu.gtypJyuHd

        Try

            PO_ErrMsg = ""

            ' Checked before Clear so that a Nothing list yields a message instead of an
            ' exception.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "受注データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            '-- 読込用SQL作成
            p_Sql = Me.MakeSqlRead(PI_GetHdOnly:=PI_GetHdOnly)

            '-- 読込実行
            p_Ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(p_Sql, p_Ds, "")

                Case Com01Def.Com01Err.Inv
                    'レコードが存在しない場合
                    Return 15

                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Else
                    '上記以外の場合はエラー
                    PO_ErrMsg = "受注データの読み込みに失敗しました。"
                    Exit Try

            End Select

            With p_Ds.Tables(0)

                ' The first row starts the first slip.
                Dim p_dr As DataRow = .Rows(0)

                '取得レコードをデータ構造体に転送
                SetToStructHd(p_dr, p_JyuHd)

                For i As Integer = 0 To .Rows.Count - 1
                    ' Consecutive rows are grouped by JDATA_NO. When the number changes, the
                    ' finished slip is added and the structure is refilled from the new row. Rows
                    ' with JDATA_NO 10, 10, 11 give slip 10 with two lines (added at the third
                    ' row) and slip 11 (added after the loop). On the first row the numbers are
                    ' equal, so nothing is added early.
                    If CInt(.Rows(i).Item("JDATA_NO")) <> p_JyuHd.JDATA_NO Then
                        ' Adds a copy of the structure. The copy's Bd still points to the current
                        ' list, and SetToStructHd then gives p_JyuHd a new one, so the entries
                        ' never share lines.
                        PO_DataList.Add(p_JyuHd)
                        p_dr = .Rows(i)
                        SetToStructHd(p_dr, p_JyuHd)
                    End If

                    ' In the header-only read each row is a different slip, so only the header
                    ' branch above runs.
                    If PI_GetHdOnly = False Then
                        '明細部データを構造体にセットする
                        p_dr = .Rows(i)
                        SetToStructBd(p_dr, p_JyuHd)
                    End If

                Next

                ' Adds the last slip, because the loop never sees a JDATA_NO change after it.
                PO_DataList.Add(p_JyuHd)

            End With

            Return 0

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally

            Try
                If p_Ds IsNot Nothing Then
                    p_Ds.Dispose()
                    p_Ds = Nothing
                End If
            Catch ex As Exception
                '廃棄失敗はエラーとしない
            End Try

        End Try

    End Function

    ''' <summary>
    ''' 読込SQL作成 -- 構造体を定義したのでその項目に読込データをセットする形にする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String

        ' Builds the SELECT used by both readers. With PI_GetHdOnly False it joins D07 lines and
        ' their masters, aggregates D08 shipments per line and groups by every selected plain
        ' column, giving one row per line. With True it returns one row per header, with no line
        ' columns and no GROUP BY. Conditions come from m_Joken, and every company-scoped table is
        ' restricted to FK01.gstrKaiCd.
        Dim p_Sql As New System.Text.StringBuilder(500)
        p_Sql.Length = 0

        p_Sql.AppendLine("SELECT ")
        p_Sql.AppendLine(" JH.KAISYA_CD, ")
        p_Sql.AppendLine(" JH.JDATA_NO, ")
        p_Sql.AppendLine(" JH.JYU_NO, ")
        p_Sql.AppendLine(" JH.MDATA_NO, ")
        p_Sql.AppendLine(" JH.MIT_NO, ")
        p_Sql.AppendLine(" JH.SETL_YMD, ")
        p_Sql.AppendLine(" JH.DEN_YMD, ")
        p_Sql.AppendLine(" JH.SIYO_NITTEI, ")
        p_Sql.AppendLine(" JH.START_YMD, ")
        p_Sql.AppendLine(" JH.KIKAN_END_YMD, ")
        p_Sql.AppendLine(" JH.HAIT_YMD, ")
        p_Sql.AppendLine(" JH.HAIT_TIME, ")
        p_Sql.AppendLine(" JH.HAIT_KBN, ")
        p_Sql.AppendLine(" JH.HAIT_JOKEN, ")
        p_Sql.AppendLine(" JH.END_YMD, ")
        p_Sql.AppendLine(" JH.HENK_TIME, ")
        p_Sql.AppendLine(" JH.HENK_KBN, ")
        p_Sql.AppendLine(" JH.HENK_JOKEN, ")
        p_Sql.AppendLine(" JH.KIKAN, ")
        p_Sql.AppendLine(" JH.TIKU_CD, ")
        p_Sql.AppendLine(" JH.TOKSK_TNO, ")
        p_Sql.AppendLine(" JH.SEQSK_CD, ")
        p_Sql.AppendLine(" JH.TOKSK_CD, ")
        p_Sql.AppendLine(" JH.TOKSK_NM1, ")
        p_Sql.AppendLine(" JH.TOKSK_NM2, ")
        p_Sql.AppendLine(" JH.GOTANTOU, ")
        p_Sql.AppendLine(" JH.SIME_TYPE, ")
        p_Sql.AppendLine(" JH.GENKAKE_FL, ")
        p_Sql.AppendLine(" JH.TAX_PROC_FL, ")
        p_Sql.AppendLine(" JH.TAN_CD, ")
        p_Sql.AppendLine(" JH.BUKA_CD, ")
        p_Sql.AppendLine(" JH.JIGYOU_CD, ")
        p_Sql.AppendLine(" JH.KENMEI, ")
        p_Sql.AppendLine(" JH.NOUNYU_CD, ")
        p_Sql.AppendLine(" JH.NOUNYU_NM1, ")
        p_Sql.AppendLine(" JH.NOUNYU_NM2, ")
        p_Sql.AppendLine(" JH.POST_NO, ")
        p_Sql.AppendLine(" JH.ADR1, ")
        p_Sql.AppendLine(" JH.ADR2, ")
        p_Sql.AppendLine(" JH.TELNO, ")
        p_Sql.AppendLine(" JH.TEKI_CD, ")
        p_Sql.AppendLine(" JH.TEKI_NM1, ")
        p_Sql.AppendLine(" JH.TEKI_NM2, ")
        p_Sql.AppendLine(" JH.MEMO, ")
        p_Sql.AppendLine(" JH.FILE_PATH, ")
        p_Sql.AppendLine(" JH.IMPORT_FL, ")
        p_Sql.AppendLine(" JH.TORIHIKI_HOU, ")
        p_Sql.AppendLine(" JH.SIHARAI_CD, ")
        p_Sql.AppendLine(" JH.MOKUTEKI_CD, ")
        p_Sql.AppendLine(" JH.CHECK_FL, ")
        p_Sql.AppendLine(" JH.DENHA_FL, ")
        p_Sql.AppendLine(" JH.TRK_YMD, ")
        p_Sql.AppendLine(" JH.MNT_YMD, ")
        p_Sql.AppendLine(" JH.CHG_YMD, ")
        p_Sql.AppendLine(" JH.INPMAN, ")
        p_Sql.AppendLine(" JH.CNTER, ")
        ' These columns exist only in the full read, which is why both readers call SetToStructBd
        ' only when PI_GetHdOnly is False.
        If PI_GetHdOnly = False Then
            p_Sql.AppendLine(" JB.JMEI_SEQ, ")
            p_Sql.AppendLine(" JB.LINE_NO, ")
            ' Line columns that share a name with a header column get a Bd_ prefix, so
            ' SetToStructHd and SetToStructBd can read both from the same DataRow.
            p_Sql.AppendLine(" JB.MDATA_NO AS Bd_MDATA_NO, ")
            p_Sql.AppendLine(" JB.MIT_NO AS Bd_MIT_NO, ")
            p_Sql.AppendLine(" JB.DENKU_CD, ")
            p_Sql.AppendLine(" JB.SYUKKA_FL, ")
            p_Sql.AppendLine(" JB.SOUKO_CD, ")
            p_Sql.AppendLine(" JB.HIN_CD, ")
            p_Sql.AppendLine(" JB.HIN_NM1, ")
            p_Sql.AppendLine(" JB.KIKAKU, ")
            p_Sql.AppendLine(" JB.HIN_SYU_CD, ")
            p_Sql.AppendLine(" JB.KOUSEIHIN_FL, ")
            p_Sql.AppendLine(" JB.SET_JMEI_SEQ, ")
            p_Sql.AppendLine(" JB.KOUSEI_SUR, ")
            p_Sql.AppendLine(" JB.SET_OYAKO_FL, ")
            p_Sql.AppendLine(" JB.KAZEI_CD, ")
            p_Sql.AppendLine(" JB.ZEIRIT, ")
            p_Sql.AppendLine(" JB.SUR, ")
            p_Sql.AppendLine(" JB.TANI_NM, ")
            p_Sql.AppendLine(" JB.TANKA, ")
            p_Sql.AppendLine(" JB.KIN, ")
            p_Sql.AppendLine(" JB.ZEIOFF, ")
            p_Sql.AppendLine(" JB.ZEI, ")
            p_Sql.AppendLine(" JB.IKKATUZEI, ")
            p_Sql.AppendLine(" JB.GENTANKA, ")
            p_Sql.AppendLine(" JB.GENKA, ")
            p_Sql.AppendLine(" JB.GEN_ZEIOFF, ")
            p_Sql.AppendLine(" JB.GEN_ZEI, ")
            p_Sql.AppendLine(" JB.MEI_START_YMD, ")
            p_Sql.AppendLine(" JB.MEI_END_YMD, ")
            p_Sql.AppendLine(" JB.KIKAN AS Bd_KIKAN, ")
            p_Sql.AppendLine(" JB.BIKOU, ")
            p_Sql.AppendLine(" JB.BIKOU2, ")
            p_Sql.AppendLine(" JB.SIRSK_CD, ")
            p_Sql.AppendLine(" JB.HDATA_NO, ")
            p_Sql.AppendLine(" JB.HTU_NO, ")
            p_Sql.AppendLine(" JB.CHECK_MK, ")
            p_Sql.AppendLine(" JB.MEI_MEMO, ")
            p_Sql.AppendLine(" JB.TRK_YMD AS Bd_TRK_YMD, ")
            p_Sql.AppendLine(" JB.MNT_YMD AS Bd_MNT_YMD, ")
            p_Sql.AppendLine(" JB.CHG_YMD AS Bd_CHG_YMD, ")
            p_Sql.AppendLine(" JB.INPMAN AS Bd_INPMAN, ")
            p_Sql.AppendLine(" JB.CNTER AS Bd_CNTER, ")
            ' ISNULL turns missing master rows into '', 0 or an enum default, matching the
            ' Initialize defaults and keeping DBNull out of the conversions.
            p_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            p_Sql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            p_Sql.AppendLine(" ISNULL(SK.SOUKO_KBN, '') AS Sou_SOUKO_KBN, ")
            p_Sql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            p_Sql.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " & CStr(FKDef.genmHinSyuBnr.Hanbai) & ") AS HIN_SYU_BNR, ")
            p_Sql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            p_Sql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            ' COUNT and SUM over the LEFT JOINed D08 rows are what force the GROUP BY below. With
            ' no shipment rows, COUNT gives 0 and SUM gives NULL, which ISNULL turns into 0.
            p_Sql.AppendLine(" ISNULL(COUNT(JSR.SYUKKA_NO), 0) AS SyukkaCnt, ")
            p_Sql.AppendLine(" ISNULL(SUM(JSR.URI_SUR), 0) AS SyukkaSur, ")
            p_Sql.AppendLine(" ISNULL(SUM(JSR.URI_KIN), 0) AS SyukkaKin, ")
            p_Sql.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            p_Sql.AppendLine(" ISNULL(HN.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            p_Sql.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            p_Sql.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            p_Sql.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI_RENT, 0) AS Hin_HGEN_TNK_NUKI_RENT, ")
            p_Sql.AppendLine(" ISNULL(HN.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ")
            p_Sql.AppendLine(" ISNULL(HN.MESSON_TNK_KOMI, 0) AS Hin_MESSON_TNK_KOMI, ")
            p_Sql.AppendLine(" ISNULL(HN.LEAD_TIME, 0) AS Hin_LEAD_TIME, ")
            p_Sql.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            p_Sql.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & CStr(FKDef.genmZaikoYouhi.NotNeed) & ") AS Hin_ZAIKO_YOUHI, ")
            p_Sql.AppendLine(" ISNULL(HN.GENKA_HOU, " & CStr(FKDef.genmGenkaHou.StandardCost) & ") AS Hin_GENKA_HOU, ")
        End If
        ' Header-level joined values are selected in both modes; ISNULL gives -1 for counters
        ' whose master row is missing.
        p_Sql.AppendLine(" ISNULL(MH.CNTER, -1) AS CNTER_Mit, ")
        p_Sql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        p_Sql.AppendLine(" ISNULL(TI.TAN_CD, '') AS M27_TAN_CD, ")
        p_Sql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        p_Sql.AppendLine(" ISNULL(TK.POST_NO, '') AS M32_POST_NO, ")
        p_Sql.AppendLine(" ISNULL(TK.ADR1, '') AS M32_ADR1, ")
        p_Sql.AppendLine(" ISNULL(TK.ADR2, '') AS M32_ADR2, ")
        p_Sql.AppendLine(" ISNULL(TK.TELNO, '') AS M32_TELNO, ")
        p_Sql.AppendLine(" ISNULL(TK.EIG_TNT_CD, '') AS M32_TAN_CD, ")
        p_Sql.AppendLine(" ISNULL(TK.KNG_HSU_FL, " & CStr(FKDef.genmKngHsuFl.Down) & ") AS KNG_HSU_FL, ")
        p_Sql.AppendLine(" ISNULL(TK.TAX_HSU_FL, " & CStr(FKDef.genmTaxHsuFl.Down) & ") AS TAX_HSU_FL, ")
        p_Sql.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")
        ' Total number of headers for the slip's MDATA_NO, including this one. It is 0 when
        ' MDATA_NO is 0, because the subquery skips 0.
        p_Sql.AppendLine(" ISNULL(D06_G.RelayCnt_as_MDATA_NO, 0) AS RelayCnt_as_MDATA_NO, ")
        p_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        p_Sql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")
        p_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")
        p_Sql.AppendLine("FROM ")
        ' The header table drives the query; each master below is joined on its code plus the
        ' company code.
        p_Sql.AppendLine(" D06_JYU_HD AS JH ")

        '### 20111014 ADD START 集計項目はD07も必要な場合のみ結合する
        If PI_GetHdOnly = False Then
            ' An INNER JOIN, so in the full read a header without any D07 row is not returned at
            ' all.
            p_Sql.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
            p_Sql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")
            p_Sql.AppendLine("   JB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            p_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            p_Sql.AppendLine("   JB.DENKU_CD = DK.DENKU_CD AND ")
            p_Sql.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            p_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            p_Sql.AppendLine("   SK.SOUKO_CD = JB.SOUKO_CD AND ")
            p_Sql.AppendLine("   SK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            p_Sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            p_Sql.AppendLine("   HS.HIN_SYU_CD = JB.HIN_SYU_CD AND ")
            p_Sql.AppendLine("   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            p_Sql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            p_Sql.AppendLine("   SR.SIRSK_CD = JB.SIRSK_CD AND ")
            p_Sql.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            ' The tax class table is joined on KAZEI alone, without a company condition.
            p_Sql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            p_Sql.AppendLine("   KH.KAZEI = JB.KAZEI_CD  ")

            ' Matched per line on JDATA_NO and JMEI_SEQ, so each line's aggregates cover only its
            ' own shipment rows.
            p_Sql.AppendLine(" LEFT JOIN D08_JYU_SYUKKA AS JSR ON ")
            p_Sql.AppendLine("   JSR.JDATA_NO = JB.JDATA_NO AND ")
            p_Sql.AppendLine("   JSR.JMEI_SEQ = JB.JMEI_SEQ AND ")
            p_Sql.AppendLine("   JSR.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            p_Sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            p_Sql.AppendLine("   HN.HIN_CD = JB.HIN_CD AND ")
            p_Sql.AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        End If
        '### 20111014 ADD E N D 集計項目はD07も必要な場合のみ結合する

        p_Sql.AppendLine(" LEFT JOIN D01_MIT_HD AS MH ON ")
        p_Sql.AppendLine("   MH.MDATA_NO = JH.MDATA_NO AND ")
        p_Sql.AppendLine("   MH.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        p_Sql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        p_Sql.AppendLine("   TI.TIKU_CD = JH.TIKU_CD AND ")
        p_Sql.AppendLine("   TI.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        p_Sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        p_Sql.AppendLine("   TK.TOKSK_CD = JH.TOKSK_CD AND ")
        p_Sql.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        p_Sql.AppendLine(" LEFT JOIN ")
        p_Sql.AppendLine("  (")
        p_Sql.AppendLine()
        p_Sql.AppendLine("--- 受注ヘッダ_集計 ")
        ' Derived table counting headers per non-zero MDATA_NO for the company, joined back to
        ' each header on MDATA_NO.
        p_Sql.AppendLine("SELECT ")
        p_Sql.AppendLine(" D06.MDATA_NO, ")
        p_Sql.AppendLine(" COUNT(D06.JDATA_NO) AS RelayCnt_as_MDATA_NO ")
        p_Sql.AppendLine("FROM ")
        p_Sql.AppendLine(" D06_JYU_HD AS D06 ")
        p_Sql.AppendLine("WHERE ")
        p_Sql.AppendLine(" D06.MDATA_NO <> 0 AND ")
        p_Sql.AppendLine(" D06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        p_Sql.AppendLine("GROUP BY ")
        p_Sql.AppendLine(" D06.MDATA_NO ")
        p_Sql.AppendLine()
        p_Sql.AppendLine("  ) AS D06_G ON ")
        p_Sql.AppendLine("   JH.MDATA_NO = D06_G.MDATA_NO ")

        p_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        p_Sql.AppendLine("   TN.TAN_CD = JH.TAN_CD AND ")
        p_Sql.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        ' The person table is joined twice under different aliases: TN for the slip's TAN_CD and
        ' M29_INP for INPMAN.
        p_Sql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        p_Sql.AppendLine("   M29_INP.TAN_CD = JH.INPMAN AND ")
        p_Sql.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        p_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        p_Sql.AppendLine("   JG.JIGYOU_CD = JH.JIGYOU_CD AND ")
        p_Sql.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")


        ' Each optional condition ends with AND. The company condition appended last closes the
        ' chain, so any combination of conditions, including none, yields valid SQL.
        p_Sql.AppendLine("WHERE ")

        With m_Joken
            If .DataNo_Fr <> 0 Then
                ' A zero bound is left out. GetOneDenpyo sets both bounds to the same number to
                ' select one slip.
                p_Sql.AppendLine(" JH.JDATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                p_Sql.AppendLine(" JH.JDATA_NO <= " & .DataNo_To & " AND ")
            End If
            If .JyuNo_Fr <> "" Then
                ' Pads to 9 characters like the stored JYU_NO, so string order follows numeric
                ' order. "123" becomes six spaces plus "123", which sorts below "     1000"
                ' because a space sorts before "1".
                p_Sql.AppendLine(" JH.JYU_NO >= '" & Com06.Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .JyuNo_To <> "" Then
                p_Sql.AppendLine(" JH.JYU_NO <= '" & Com06.Com06_ForSql(.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .SeqskCd <> "" Then
                p_Sql.AppendLine(" JH.SEQSK_CD = '" & Com06.Com06_ForSql(.SeqskCd, False) & "' AND ")
            End If
            If .TokskCd <> "" Then
                p_Sql.AppendLine(" JH.TOKSK_CD = '" & Com06.Com06_ForSql(.TokskCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                p_Sql.AppendLine(" JH.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .DenYmd_Fr <> "" Then
                p_Sql.AppendLine(" JH.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                p_Sql.AppendLine(" JH.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If
            If .TokskTno <> "" Then
                ' The N prefix keeps the text Unicode, matching the N'' literal used when
                ' TOKSK_TNO is written.
                p_Sql.AppendLine(" JH.TOKSK_TNO = N'" & Com06.Com06_ForSql(.TokskTno, False) & "' AND ")
            End If

            ' -1 means no filter; any other value is appended directly as an integer.
            If .ImportFl <> -1 Then
                p_Sql.AppendLine(" JH.IMPORT_FL = " & .ImportFl & " AND ")
            End If
            If .Trk_Ymd_Fr <> "" Then
                p_Sql.AppendLine(" JH.TRK_YMD >= '" & Com06.Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                p_Sql.AppendLine(" JH.TRK_YMD <= '" & Com06.Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If
            If .Inpman <> "" Then
                p_Sql.AppendLine(" JH.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If

        End With

        ' Always present, and also the terminator of the AND chain built above.
        p_Sql.AppendLine(" JH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '集計項目のグルーピング
        '### 20111014 MOD START 集計項目はD07も必要な場合のみ結合する
        If PI_GetHdOnly = False Then
            ' Lists every non-aggregated column of header, line and masters, so the SUM/COUNT are
            ' accepted and each D07 line yields exactly one row.
            p_Sql.AppendLine("GROUP BY ")
            p_Sql.AppendLine(" JH.KAISYA_CD, ")
            p_Sql.AppendLine(" JH.JDATA_NO, ")
            p_Sql.AppendLine(" JH.JYU_NO, ")
            p_Sql.AppendLine(" JH.MDATA_NO, ")
            p_Sql.AppendLine(" JH.MIT_NO, ")
            p_Sql.AppendLine(" JH.SETL_YMD, ")
            p_Sql.AppendLine(" JH.DEN_YMD, ")
            p_Sql.AppendLine(" JH.SIYO_NITTEI, ")
            p_Sql.AppendLine(" JH.START_YMD, ")
            p_Sql.AppendLine(" JH.KIKAN_END_YMD, ")
            p_Sql.AppendLine(" JH.HAIT_YMD, ")
            p_Sql.AppendLine(" JH.HAIT_TIME, ")
            p_Sql.AppendLine(" JH.HAIT_KBN, ")
            p_Sql.AppendLine(" JH.HAIT_JOKEN, ")
            p_Sql.AppendLine(" JH.END_YMD, ")
            p_Sql.AppendLine(" JH.HENK_TIME, ")
            p_Sql.AppendLine(" JH.HENK_KBN, ")
            p_Sql.AppendLine(" JH.HENK_JOKEN, ")
            p_Sql.AppendLine(" JH.KIKAN, ")
            p_Sql.AppendLine(" JH.TIKU_CD, ")
            p_Sql.AppendLine(" JH.TOKSK_TNO, ")
            p_Sql.AppendLine(" JH.SEQSK_CD, ")
            p_Sql.AppendLine(" JH.TOKSK_CD, ")
            p_Sql.AppendLine(" JH.TOKSK_NM1, ")
            p_Sql.AppendLine(" JH.TOKSK_NM2, ")
            p_Sql.AppendLine(" JH.GOTANTOU, ")
            p_Sql.AppendLine(" JH.SIME_TYPE, ")
            p_Sql.AppendLine(" JH.GENKAKE_FL, ")
            p_Sql.AppendLine(" JH.TAX_PROC_FL, ")
            p_Sql.AppendLine(" JH.TAN_CD, ")
            p_Sql.AppendLine(" JH.BUKA_CD, ")
            p_Sql.AppendLine(" JH.JIGYOU_CD, ")
            p_Sql.AppendLine(" JH.KENMEI, ")
            p_Sql.AppendLine(" JH.NOUNYU_CD, ")
            p_Sql.AppendLine(" JH.NOUNYU_NM1, ")
            p_Sql.AppendLine(" JH.NOUNYU_NM2, ")
            p_Sql.AppendLine(" JH.POST_NO, ")
            p_Sql.AppendLine(" JH.ADR1, ")
            p_Sql.AppendLine(" JH.ADR2, ")
            p_Sql.AppendLine(" JH.TELNO, ")
            p_Sql.AppendLine(" JH.TEKI_CD, ")
            p_Sql.AppendLine(" JH.TEKI_NM1, ")
            p_Sql.AppendLine(" JH.TEKI_NM2, ")
            p_Sql.AppendLine(" JH.MEMO, ")
            p_Sql.AppendLine(" JH.FILE_PATH, ")
            p_Sql.AppendLine(" JH.IMPORT_FL, ")
            p_Sql.AppendLine(" JH.TORIHIKI_HOU, ")
            p_Sql.AppendLine(" JH.SIHARAI_CD, ")
            p_Sql.AppendLine(" JH.MOKUTEKI_CD, ")
            p_Sql.AppendLine(" JH.CHECK_FL, ")
            p_Sql.AppendLine(" JH.DENHA_FL, ")
            p_Sql.AppendLine(" JH.IMPORT_FL, ")
            p_Sql.AppendLine(" JH.TRK_YMD, ")
            p_Sql.AppendLine(" JH.MNT_YMD, ")
            p_Sql.AppendLine(" JH.CHG_YMD, ")
            p_Sql.AppendLine(" JH.INPMAN, ")
            p_Sql.AppendLine(" JH.CNTER, ")
            p_Sql.AppendLine(" JB.JMEI_SEQ, ")
            p_Sql.AppendLine(" JB.LINE_NO, ")
            p_Sql.AppendLine(" JB.MDATA_NO, ")
            p_Sql.AppendLine(" JB.MIT_NO, ")
            p_Sql.AppendLine(" JB.DENKU_CD, ")
            p_Sql.AppendLine(" JB.SYUKKA_FL, ")
            p_Sql.AppendLine(" JB.SOUKO_CD, ")
            p_Sql.AppendLine(" JB.HIN_CD, ")
            p_Sql.AppendLine(" JB.HIN_NM1, ")
            p_Sql.AppendLine(" JB.KIKAKU, ")
            p_Sql.AppendLine(" JB.HIN_SYU_CD, ")
            p_Sql.AppendLine(" JB.KOUSEIHIN_FL, ")
            p_Sql.AppendLine(" JB.SET_JMEI_SEQ, ")
            p_Sql.AppendLine(" JB.KOUSEI_SUR, ")
            p_Sql.AppendLine(" JB.SET_OYAKO_FL, ")
            p_Sql.AppendLine(" JB.KAZEI_CD, ")
            p_Sql.AppendLine(" JB.ZEIRIT, ")
            p_Sql.AppendLine(" JB.SUR, ")
            p_Sql.AppendLine(" JB.TANI_NM, ")
            p_Sql.AppendLine(" JB.TANKA, ")
            p_Sql.AppendLine(" JB.KIN, ")
            p_Sql.AppendLine(" JB.ZEIOFF, ")
            p_Sql.AppendLine(" JB.ZEI, ")
            p_Sql.AppendLine(" JB.IKKATUZEI, ")
            p_Sql.AppendLine(" JB.GENTANKA, ")
            p_Sql.AppendLine(" JB.GENKA, ")
            p_Sql.AppendLine(" JB.GEN_ZEIOFF, ")
            p_Sql.AppendLine(" JB.GEN_ZEI, ")
            p_Sql.AppendLine(" JB.MEI_START_YMD, ")
            p_Sql.AppendLine(" JB.MEI_END_YMD, ")
            p_Sql.AppendLine(" JB.KIKAN, ")
            p_Sql.AppendLine(" JB.BIKOU, ")
            p_Sql.AppendLine(" JB.BIKOU2, ")
            p_Sql.AppendLine(" JB.SIRSK_CD, ")
            p_Sql.AppendLine(" JB.HDATA_NO, ")
            p_Sql.AppendLine(" JB.HTU_NO, ")
            p_Sql.AppendLine(" JB.CHECK_MK, ")
            p_Sql.AppendLine(" JB.MEI_MEMO, ")
            p_Sql.AppendLine(" JB.TRK_YMD, ")
            p_Sql.AppendLine(" JB.MNT_YMD, ")
            p_Sql.AppendLine(" JB.CHG_YMD, ")
            p_Sql.AppendLine(" JB.INPMAN, ")
            p_Sql.AppendLine(" JB.CNTER, ")
            p_Sql.AppendLine(" DK.DENKU_RM, ")
            p_Sql.AppendLine(" SK.SOUKO_RM, ")
            p_Sql.AppendLine(" SK.SOUKO_KBN, ")
            p_Sql.AppendLine(" HS.HIN_SYU_RM, ")
            p_Sql.AppendLine(" HS.HIN_SYU_BNR, ")
            p_Sql.AppendLine(" SR.SIRSK_RM, ")
            p_Sql.AppendLine(" KH.KAZEI_RM, ")
            p_Sql.AppendLine(" HN.JIGYOU_CD, ")
            p_Sql.AppendLine(" HN.KAZEI_URICD, ")
            p_Sql.AppendLine(" HN.KAZEI_SIRCD, ")
            p_Sql.AppendLine(" HN.HGEN_TNK_NUKI, ")
            p_Sql.AppendLine(" HN.HGEN_TNK_KOMI, ")
            p_Sql.AppendLine(" HN.HGEN_TNK_NUKI_RENT, ")
            p_Sql.AppendLine(" HN.HGEN_TNK_KOMI_RENT, ")
            p_Sql.AppendLine(" HN.MESSON_TNK_NUKI, ")
            p_Sql.AppendLine(" HN.MESSON_TNK_KOMI, ")
            p_Sql.AppendLine(" HN.LEAD_TIME, ")
            p_Sql.AppendLine(" HN.TANI_JUR, ")
            p_Sql.AppendLine(" HN.ZAIKO_YOUHI, ")
            p_Sql.AppendLine(" HN.GENKA_HOU, ")
            p_Sql.AppendLine(" TI.TIKU_NM, ")
            p_Sql.AppendLine(" TI.TAN_CD, ")
            p_Sql.AppendLine(" TK.TOKSK_RM, ")
            p_Sql.AppendLine(" TK.POST_NO, ")
            p_Sql.AppendLine(" TK.ADR1, ")
            p_Sql.AppendLine(" TK.ADR2, ")
            p_Sql.AppendLine(" TK.TELNO, ")
            p_Sql.AppendLine(" TK.EIG_TNT_CD, ")
            p_Sql.AppendLine(" TK.KNG_HSU_FL, ")
            p_Sql.AppendLine(" TK.TAX_HSU_FL, ")
            p_Sql.AppendLine(" TK.CNTER, ")
            p_Sql.AppendLine(" TN.TAN_RM, ")
            p_Sql.AppendLine(" M29_INP.TAN_RM, ")
            p_Sql.AppendLine(" JG.JIGYOU_RM, ")
            p_Sql.AppendLine(" D06_G.RelayCnt_as_MDATA_NO, ")
            p_Sql.AppendLine(" MH.CNTER ")
        End If
        '### 20111014 MOD E N D 集計項目はD07も必要な場合のみ結合する

        p_Sql.AppendLine("ORDER BY ")
        With Me.m_Joken
            ' Default order: slip number, then line number within the slip when lines are read.
            If .OrderBy = "" Then
                p_Sql.AppendLine(" JH.JDATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    p_Sql.AppendLine(" , JB.LINE_NO ASC ")
                End If
            Else
                ' Caller-supplied text from m_Joken.OrderBy, inserted unchanged.
                p_Sql.AppendLine(" " + .OrderBy + " ")
            End If
        End With

        '-- 返却
        Return p_Sql.ToString
    End Function

    ''' <summary>
    ''' ヘッダ部データを構造体にセットする
    ''' </summary>
    ''' <param name="PI_dr">   </param>
    ''' <param name="PO_Struct">   </param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As CLS_D06_Jyu.gtypJyuHd)

        '初期化
        PO_Struct.Initialize()

        ' Initialize has already run above, giving a new empty Bd list and Max_JMEI_SEQ 0. Text
        ' values are trimmed after CStr, so the 9-character padded numbers come back without their
        ' leading spaces.
        With PI_dr

            PO_Struct.KAISYA_CD = CStr(.Item("KAISYA_CD")).Trim
            PO_Struct.JDATA_NO = CInt(.Item("JDATA_NO"))
            PO_Struct.JYU_NO = CStr(.Item("JYU_NO")).Trim
            PO_Struct.MDATA_NO = CInt(.Item("MDATA_NO"))
            PO_Struct.MIT_NO = CStr(.Item("MIT_NO")).Trim

            PO_Struct.SETL_YMD = CStr(.Item("SETL_YMD")).Trim
            PO_Struct.DEN_YMD = CStr(.Item("DEN_YMD")).Trim

            PO_Struct.SIYO_NITTEI = CStr(.Item("SIYO_NITTEI")).Trim
            PO_Struct.START_YMD = CStr(.Item("START_YMD")).Trim
            PO_Struct.KIKAN_END_YMD = CStr(.Item("KIKAN_END_YMD")).Trim

            PO_Struct.HAIT_YMD = CStr(.Item("HAIT_YMD")).Trim
            PO_Struct.HAIT_TIME = CStr(.Item("HAIT_TIME")).Trim
            PO_Struct.HAIT_KBN = CStr(.Item("HAIT_KBN")).Trim
            PO_Struct.HAIT_JOKEN = CStr(.Item("HAIT_JOKEN")).Trim

            PO_Struct.END_YMD = CStr(.Item("END_YMD")).Trim
            PO_Struct.HENK_TIME = CStr(.Item("HENK_TIME")).Trim
            PO_Struct.HENK_KBN = CStr(.Item("HENK_KBN")).Trim
            PO_Struct.HENK_JOKEN = CStr(.Item("HENK_JOKEN")).Trim

            PO_Struct.KIKAN = CStr(.Item("KIKAN")).Trim

            PO_Struct.TIKU_CD = CStr(.Item("TIKU_CD")).Trim
            PO_Struct.TOKSK_TNO = CStr(.Item("TOKSK_TNO")).Trim

            PO_Struct.SEQSK_CD = CStr(.Item("SEQSK_CD")).Trim
            PO_Struct.TOKSK_CD = CStr(.Item("TOKSK_CD")).Trim
            PO_Struct.TOKSK_NM1 = CStr(.Item("TOKSK_NM1")).Trim
            PO_Struct.TOKSK_NM2 = CStr(.Item("TOKSK_NM2")).Trim
            PO_Struct.GOTANTOU = CStr(.Item("GOTANTOU")).Trim

            ' Integer columns are cast to their enum types; no range check is made on the value.
            PO_Struct.SIME_TYPE = DirectCast(CInt(.Item("SIME_TYPE")), FKDef.genmSimeType)
            PO_Struct.GENKAKE_FL = DirectCast(CInt(.Item("GENKAKE_FL")), FKDef.genmGenKakeFl)
            PO_Struct.TAX_PROC_FL = DirectCast(CInt(.Item("TAX_PROC_FL")), FKDef.genmTaxProcFl)

            PO_Struct.TAN_CD = CStr(.Item("TAN_CD")).Trim
            PO_Struct.BUKA_CD = CStr(.Item("BUKA_CD")).Trim
            PO_Struct.JIGYOU_CD = CStr(.Item("JIGYOU_CD")).Trim

            PO_Struct.KENMEI = CStr(.Item("KENMEI")).Trim

            PO_Struct.NOUNYU_CD = CStr(.Item("NOUNYU_CD")).Trim
            PO_Struct.NOUNYU_NM1 = CStr(.Item("NOUNYU_NM1")).Trim
            PO_Struct.NOUNYU_NM2 = CStr(.Item("NOUNYU_NM2")).Trim

            PO_Struct.POST_NO = CStr(.Item("POST_NO")).Trim
            PO_Struct.ADR1 = CStr(.Item("ADR1")).Trim
            PO_Struct.ADR2 = CStr(.Item("ADR2")).Trim
            PO_Struct.TELNO = CStr(.Item("TELNO")).Trim

            PO_Struct.TEKI_CD = CStr(.Item("TEKI_CD")).Trim
            PO_Struct.TEKI_NM1 = CStr(.Item("TEKI_NM1")).Trim
            PO_Struct.TEKI_NM2 = CStr(.Item("TEKI_NM2")).Trim

            PO_Struct.MEMO = CStr(.Item("MEMO")).Trim
            PO_Struct.FILE_PATH = CStr(.Item("FILE_PATH")).Trim

            PO_Struct.TORIHIKI_HOU = CStr(.Item("TORIHIKI_HOU")).Trim
            PO_Struct.SIHARAI_CD = CStr(.Item("SIHARAI_CD")).Trim
            PO_Struct.MOKUTEKI_CD = CStr(.Item("MOKUTEKI_CD")).Trim

            PO_Struct.CHECK_FL = CInt(.Item("CHECK_FL"))
            PO_Struct.DENHA_FL = CInt(.Item("DENHA_FL"))
            PO_Struct.IMPORT_FL = CInt(.Item("IMPORT_FL"))

            ' The three timestamps are reformatted as "yyyy/MM/dd HH:mm:ss" with invariant
            ' culture, so their text does not depend on the machine's regional settings.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.CHG_YMD = CDate(.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)


            PO_Struct.INPMAN = CStr(.Item("INPMAN")).Trim
            PO_Struct.CNTER = CInt(.Item("CNTER"))
            ' -1 here means the estimate header was not found when the slip was read.
            PO_Struct.CNTER_Mit = CInt(.Item("CNTER_Mit"))
            PO_Struct.M27_TAN_CD = CStr(.Item("M27_TAN_CD")).Trim
            PO_Struct.M32_TAN_CD = CStr(.Item("M32_TAN_CD")).Trim
            PO_Struct.KNG_HSU_FL = DirectCast(CInt(.Item("KNG_HSU_FL")), FKDef.genmKngHsuFl)
            PO_Struct.TAX_HSU_FL = DirectCast(CInt(.Item("TAX_HSU_FL")), FKDef.genmTaxHsuFl)
            PO_Struct.CNTER_Tok = CInt(.Item("CNTER_Tok"))

            ' For a slip without an estimate the column is 0, and the field keeps the 0 from
            ' Initialize.
            If PO_Struct.MDATA_NO <> 0 Then

                ' Removes this header itself from the count: a RelayCnt_as_MDATA_NO of 1 means no
                ' other order uses the estimate, so the field becomes 0.
                PO_Struct.OtherRelayCnt_as_MDATA_NO = CInt(.Item("RelayCnt_as_MDATA_NO")) - 1

            End If

            PO_Struct.TIKU_NM = CStr(.Item("TIKU_NM")).Trim

            PO_Struct.TOKSK_RM = CStr(.Item("TOKSK_RM")).Trim
            PO_Struct.M32_POST_NO = CStr(.Item("M32_POST_NO")).Trim
            PO_Struct.M32_ADR1 = CStr(.Item("M32_ADR1")).Trim
            PO_Struct.M32_ADR2 = CStr(.Item("M32_ADR2")).Trim
            PO_Struct.M32_TELNO = CStr(.Item("M32_TELNO")).Trim

            PO_Struct.TAN_RM = CStr(.Item("TAN_RM")).Trim
            PO_Struct.JIGYOU_RM = CStr(.Item("JIGYOU_RM")).Trim

            PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM")).Trim

        End With

    End Sub
    ''' <summary>
    ''' Builds one gtypJyuBd from a line row and appends it to PO_Struct.Bd. PO_Struct must already
    ''' have been initialized by SetToStructHd, since its Bd list is used directly.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As CLS_D06_Jyu.gtypJyuHd)

        ' A new structure per row, so every appended line is independent of the others.
        Dim p_StrBd As CLS_D06_Jyu.gtypJyuBd

        '初期化
        p_StrBd = New CLS_D06_Jyu.gtypJyuBd

        '初期化
        p_StrBd.Initialize()

        With PI_dr

            ' Bd_-prefixed names are the line-table columns aliased in MakeSqlRead to avoid
            ' clashing with header columns.
            p_StrBd.JMEI_SEQ = CInt(.Item("JMEI_SEQ"))
            p_StrBd.LINE_NO = CInt(.Item("LINE_NO"))
            p_StrBd.MDATA_NO = CInt(.Item("Bd_MDATA_NO"))
            p_StrBd.MIT_NO = CStr(.Item("Bd_MIT_NO")).Trim

            p_StrBd.DENKU_CD = CStr(.Item("DENKU_CD")).Trim
            p_StrBd.SYUKKA_FL = DirectCast(CInt(.Item("SYUKKA_FL")), FKDef.genmSyukkaFl)
            p_StrBd.SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim
            p_StrBd.HIN_CD = CStr(.Item("HIN_CD")).Trim
            p_StrBd.HIN_NM1 = CStr(.Item("HIN_NM1")).Trim
            p_StrBd.KIKAKU = CStr(.Item("KIKAKU")).Trim
            p_StrBd.HIN_SYU_CD = CStr(.Item("HIN_SYU_CD")).Trim
            p_StrBd.KOUSEIHIN_FL = DirectCast(CInt(.Item("KOUSEIHIN_FL")), FKDef.genmKouseiHinFl)
            p_StrBd.SET_JMEI_SEQ = CInt(.Item("SET_JMEI_SEQ"))
            p_StrBd.KOUSEI_SUR = CDec(.Item("KOUSEI_SUR"))

            p_StrBd.SET_OYAKO_FL = DirectCast(CInt(.Item("SET_OYAKO_FL")), FKDef.genmSetOyakoFl)


            p_StrBd.KAZEI_CD = CStr(.Item("KAZEI_CD")).Trim
            p_StrBd.ZEIRIT = CInt(.Item("ZEIRIT"))
            p_StrBd.SUR = CDec(.Item("SUR"))
            p_StrBd.TANI_NM = CStr(.Item("TANI_NM")).Trim
            p_StrBd.TANKA = CDec(.Item("TANKA"))
            p_StrBd.KIN = CDec(.Item("KIN"))
            p_StrBd.ZEIOFF = CDec(.Item("ZEIOFF"))
            p_StrBd.ZEI = CDec(.Item("ZEI"))
            p_StrBd.IKKATUZEI = CDec(.Item("IKKATUZEI"))

            p_StrBd.GENTANKA = CDec(.Item("GENTANKA"))
            p_StrBd.GENKA = CDec(.Item("GENKA"))
            p_StrBd.GEN_ZEIOFF = CDec(.Item("GEN_ZEIOFF"))
            p_StrBd.GEN_ZEI = CDec(.Item("GEN_ZEI"))

            p_StrBd.MEI_START_YMD = CStr(.Item("MEI_START_YMD")).Trim
            p_StrBd.MEI_END_YMD = CStr(.Item("MEI_END_YMD")).Trim

            p_StrBd.KIKAN = CStr(.Item("Bd_KIKAN")).Trim

            p_StrBd.BIKOU = CStr(.Item("BIKOU")).Trim
            p_StrBd.BIKOU2 = CStr(.Item("BIKOU2")).Trim

            p_StrBd.SIRSK_CD = CStr(.Item("SIRSK_CD")).Trim
            p_StrBd.HDATA_NO = CInt(.Item("HDATA_NO"))
            p_StrBd.HTU_NO = CStr(.Item("HTU_NO")).Trim
            p_StrBd.CHECK_MK = CInt(.Item("CHECK_MK"))
            p_StrBd.MEI_MEMO = CStr(.Item("MEI_MEMO")).Trim

            p_StrBd.TRK_YMD = CDate(.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            p_StrBd.MNT_YMD = CDate(.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            p_StrBd.CHG_YMD = CDate(.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            p_StrBd.INPMAN = CStr(.Item("Bd_INPMAN")).Trim
            p_StrBd.CNTER = CInt(.Item("Bd_CNTER"))

            ' Reset on every read, so re-saving a loaded slip does not flag estimate lines again
            ' unless the caller sets a value.
            p_StrBd.MMEI_SEQ_for_JyuSumiFlUpd = 0

            p_StrBd.DENKU_RM = CStr(.Item("DENKU_RM")).Trim
            p_StrBd.SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim
            p_StrBd.Sou_SOUKO_KBN = DirectCast(CInt(.Item("Sou_SOUKO_KBN")), FKDef.genmSoukoKbn)
            p_StrBd.HIN_SYU_RM = CStr(.Item("HIN_SYU_RM")).Trim
            p_StrBd.HIN_SYU_BNR = DirectCast(CInt(.Item("HIN_SYU_BNR")), FKDef.genmHinSyuBnr)
            p_StrBd.SIRSK_RM = CStr(.Item("SIRSK_RM")).Trim
            p_StrBd.KAZEI_RM = CStr(.Item("KAZEI_RM")).Trim

            ' Per-line shipment aggregates computed in the query.
            p_StrBd.SyukkaCnt = CInt(.Item("SyukkaCnt"))
            p_StrBd.SyukkaSur = CDec(.Item("SyukkaSur"))
            p_StrBd.SyukkaKin = CDec(.Item("SyukkaKin"))

            p_StrBd.Hin_JIGYOU_CD = CStr(.Item("Hin_JIGYOU_CD")).Trim
            p_StrBd.Hin_KAZEI_URICD = CStr(.Item("Hin_KAZEI_URICD")).Trim
            p_StrBd.Hin_KAZEI_SIRCD = CStr(.Item("Hin_KAZEI_SIRCD")).Trim
            p_StrBd.Hin_HGEN_TNK_NUKI = CDec(.Item("Hin_HGEN_TNK_NUKI"))
            p_StrBd.Hin_HGEN_TNK_NUKI_RENT = CDec(.Item("Hin_HGEN_TNK_NUKI_RENT"))
            p_StrBd.Hin_MESSON_TNK_NUKI = CDec(.Item("Hin_MESSON_TNK_NUKI"))
            p_StrBd.Hin_MESSON_TNK_KOMI = CDec(.Item("Hin_MESSON_TNK_KOMI"))
            p_StrBd.Hin_LEAD_TIME = CInt(.Item("Hin_LEAD_TIME"))
            p_StrBd.Hin_TANI_JUR = CDec(.Item("Hin_TANI_JUR"))
            p_StrBd.Hin_ZAIKO_YOUHI = DirectCast(CInt(.Item("Hin_ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
            p_StrBd.Hin_GENKA_HOU = DirectCast(CInt(.Item("Hin_GENKA_HOU")), FKDef.genmGenkaHou)

        End With

        'このデータJMEI_SEQの最大値を設定する
        If PO_Struct.Max_JMEI_SEQ < p_StrBd.JMEI_SEQ Then
            ' Tracks the highest JMEI_SEQ read since the header was initialized: lines with SEQ 1,
            ' 3, 2 leave it at 3.
            PO_Struct.Max_JMEI_SEQ = p_StrBd.JMEI_SEQ
        End If

        ' A List of structures stores a copy, so later changes to p_StrBd would not reach the
        ' list.
        PO_Struct.Bd.Add(p_StrBd)

    End Sub


#Region "登録処理"

    ''' <summary>
    ''' 登録処理
    ''' </summary>
    ''' <param name="PI_HdList">    (INP)伝票リスト                 </param>
    ''' <param name="PI_MntYmd">    (INP)更新日時                   </param>
    ''' <param name="PI_CanCommit"> (INP)コミットの可否(Commit有:True, False)</param>
    ''' <param name="PO_ErrMsg">    (OUT)エラーメッセージ           </param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    '''  -100 :排他エラー(更新制御で使用)
    '''  -150 :伝票データなし(更新制御で使用)
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of CLS_D06_Jyu.gtypJyuHd), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String) As Integer


        ' Applies each entry of PI_HdList according to its KousinSiji, stopping at the first
        ' failure. Entries are written with PI_CanCommit False, so with True here the whole list
        ' commits or rolls back together. Returns 0, -100 or -150 passed up from an entry, or
        ' -255. The failing entry's message ends up in PO_ErrMsg, and PO_SaiWrnMsg carries a
        ' numbering warning from an insert.
        WriteFromList = -255


        Dim p_Ret As Integer

        Dim p_TranStart As Boolean = False

        Try

            PO_ErrMsg = ""

            ' A Nothing or empty list is a success, and no transaction is opened.
            If PI_HdList Is Nothing Then
                WriteFromList = 0
                Exit Try
            ElseIf PI_HdList.Count = 0 Then
                WriteFromList = 0
                Exit Try
            End If

            ' With PI_CanCommit False the caller owns the transaction and must commit or roll back
            ' itself.
            If PI_CanCommit Then

                'トランザクション開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                p_TranStart = True

            End If

            For p_CurData As Integer = 0 To PI_HdList.Count - 1

                '指示別の更新処理実行
                Select Case PI_HdList(p_CurData).KousinSiji
                    ' Entries marked Skip match no Case and are left untouched.
                    Case CLS_D06_Jyu.enmKouSiji.Add

                        '--- 追加処理
                        p_Ret = Me.InsertOneDenpyo(PI_HdList(p_CurData), _
                                                   PI_MntYmd, _
                                                   False, _
                                                   PO_ErrMsg, _
                                                   PO_SaiWrnMsg)

                        ' Only -100 is passed up from an insert; any other failure keeps the -255
                        ' preset.
                        If p_Ret = -100 Then
                            WriteFromList = p_Ret
                            Exit Try
                        ElseIf p_Ret <> 0 Then
                            Exit Try
                        End If

                    Case CLS_D06_Jyu.enmKouSiji.Upd

                        '--- 更新処理
                        p_Ret = Me.UpdateOneDenpyo(PI_HdList(p_CurData), _
                                                   PI_MntYmd, _
                                                   False, _
                                                   PO_ErrMsg)

                        ' Both counter mismatch (-100) and vanished slip (-150) are passed up for
                        ' updates and deletes.
                        If p_Ret = -100 Or p_Ret = -150 Then
                            WriteFromList = p_Ret
                            Exit Try
                        ElseIf p_Ret <> 0 Then
                            Exit Try
                        End If

                    Case CLS_D06_Jyu.enmKouSiji.Del

                        '--- 削除処理
                        p_Ret = Me.DeleteOneDenpyo(PI_HdList(p_CurData), _
                                                   PI_MntYmd, _
                                                   False, _
                                                   PO_ErrMsg)

                        If p_Ret = -100 Or p_Ret = -150 Then
                            WriteFromList = p_Ret
                            Exit Try
                        ElseIf p_Ret <> 0 Then
                            Exit Try
                        End If


                End Select

            Next

            'コミットする場合
            If PI_CanCommit Then
                '更新確定
                m_Com01.Commit()
                ' Cleared so that Finally does not roll back the committed work.
                p_TranStart = False
            End If

            WriteFromList = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally

            'コミットする場合
            If PI_CanCommit Then
                ' Reached on every early exit and every exception after BeginTrans, undoing all
                ' entries already written in this call.
                If p_TranStart = True Then
                    'ロールバック失敗はエラーとしない
                    m_Com01.RollBack()
                    p_TranStart = False
                End If
            End If

        End Try

    End Function


    ''' <summary>
    ''' データ追加
    ''' </summary>
    ''' <param name="PI_HdStruct">  (INP)伝票                       </param>
    ''' <param name="PI_MntYmd">    (INP)更新日時                   </param>
    ''' <param name="PI_CanCommit"> (INP)コミットの可否(Commit有:True, False)</param>
    ''' <param name="PO_ErrMsg">    (OUT)エラーメッセージ           </param>
    ''' <returns>
    '''    0  :正常終了
    '''  -100 :排他エラー
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' インサート処理と連番の更新処理までを行う
    ''' </remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypJyuHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    ByRef PO_SaiWrnMsg As String _
                                   ) As Integer

        ' Adds one slip: checks the slip date against the configured input range, takes a new
        ' DATA_NO and slip number, locks and flags the linked estimate, inserts the header and its
        ' Add lines, flags estimate lines as ordered, bumps the delivery destination's frequency
        ' and writes logs. JDATA_NO and JYU_NO are written back into PI_HdStruct. Returns 0, -100
        ' when the estimate counter differs from CNTER_Mit, or -255.
        InsertOneDenpyo = -255

        Dim p_Ret As Integer
        Dim p_SaiBan As FK01.typSaiban = Nothing
        Dim p_TranStart As Boolean = False

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            Dim p_HAIT_TIME_KBN As FKDef.genmHaisoDefaultTime = FK01.gunyHAISO_SET_DEFAULT_TIME
            Dim p_Tnt As String
            Select Case FK01.gunyHAISO_SET_DEFAULT_TANTO
                Case FKDef.genmHaisoDefaultTanto.FromMaster

                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        p_Tnt = PI_HdStruct.M27_TAN_CD.Trim
                    Else
                        p_Tnt = PI_HdStruct.M32_TAN_CD.Trim
                    End If

                Case FKDef.genmHaisoDefaultTanto.FromDenpyo

            End Select

            '受注入力可能範囲年月日自による検証
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" _
                AndAlso FK01.gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                ' Reached when a lower limit is configured and the slip date sorts before it. The
                ' comparison is an ordinal string comparison, so both values must share the same
                ' fixed-width digit format. These checks run before any transaction opens, so a
                ' rejected date leaves nothing to roll back.
                PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")" _
                                + "以降の日付のみ入力可能です。"
                Exit Try
            End If

            '受注入力可能範囲年月日至による検証
            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" _
                AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                ' Same check against the upper limit: a slip date sorting after it is rejected
                ' with -255.
                PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")" _
                                + "以下の日付のみ入力可能です。"
                Exit Try
            End If

            ' With PI_CanCommit False all statements below join the caller's transaction.
            If PI_CanCommit Then
                'トランザクション開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                p_TranStart = True
            End If

            '採番データの取得処理
            p_Ret = FK01.FK01_GetSaiban(True, _
                                        "4", _
                                        PI_HdStruct.DEN_YMD, _
                                        p_SaiBan.SAIBANHOU, _
                                        p_SaiBan.DATA_NO, _
                                        p_SaiBan.DEN_NO, _
                                        PO_ErrMsg, _
                                        p_SaiBan.MIN_NO, _
                                        p_SaiBan.MAX_NO)

            ' Numbering runs after the transaction has started. The "4" passed here is the same
            ' DEN_BNR_CD value that Delete_D91_HAISO uses for this slip's delivery rows. p_SaiBan
            ' receives the numbering method, DATA_NO, DEN_NO and the MIN_NO/MAX_NO range.
            If p_Ret <> 0 Then Exit Try

            '=[受注データNo]= 文字列=>整数への型変換を少なくする
            PI_HdStruct.JDATA_NO = p_SaiBan.DATA_NO
            ' DEN_NO becomes the slip number text; it is padded to 9 characters when written.
            PI_HdStruct.JYU_NO = CStr(p_SaiBan.DEN_NO)


            '***************************************************************************
            '* D01_MIT_HDの行ロック（近い場所でロックを行うことによりロックによる待ち時間を最小限にする）
            '
            If PI_HdStruct.MDATA_NO <> 0 Then

                ' Locks the estimate before anything else. UpdateOneDenpyo and DeleteOneDenpyo
                ' also lock D01 before D06, so all three take their locks in the same order.
                p_Ret = Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.MDATA_NO, _
                                        PO_ErrMsg, _
                                        PI_HdStruct.CNTER_Mit)
                ' -100 means the estimate changed after it was read into CNTER_Mit; it is passed
                ' up unchanged.
                If p_Ret = -100 Then
                    InsertOneDenpyo = p_Ret
                    Exit Try
                ElseIf p_Ret <> 0 And p_Ret <> -150 Then
                    ' Any failure other than -150 aborts. -150 (estimate deleted) is tolerated,
                    ' and the order is still saved.
                    Exit Try
                End If


                ' Only an existing estimate gets JYU_RELAY_FL set to Ari; the update also
                ' increments its CNTER.
                If p_Ret <> -150 Then
                    p_Ret = Update_D01_MIT_HD(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.MDATA_NO, _
                                                FKDef.genmJyuRelayFl.Ari, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
                    If p_Ret <> 0 Then
                        Exit Try
                    End If
                End If

            End If


            '***************************************************************************
            '* D06_JYU_HD の更新処理
            '
            p_Ret = Insert_D06_JYU_HD(PI_HdStruct, _
                                      PI_MntYmd, _
                                      PO_ErrMsg)
            ' The header insert precedes the lines. Its TOTAL_KIN and LINE_CNT are computed from
            ' PI_HdStruct.Bd in memory, not from database rows.
            If p_Ret <> 0 Then
                Exit Try
            End If


            '***************************************************************************
            '* D07_JYU_BDの更新処理
            '
            For p_CurData As Integer = 0 To PI_HdStruct.Bd.Count - 1

                '指示別の更新処理実行
                Select Case PI_HdStruct.Bd(p_CurData).KousinSiji
                    ' Only Add lines are inserted. A new slip has no stored lines to update or
                    ' delete, so Upd, Del and Skip lines are ignored here.
                    Case CLS_D06_Jyu.enmKouSiji.Add

                        '--- 追加処理
                        p_Ret = Insert_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.JDATA_NO, _
                                                  PI_HdStruct.JYU_NO, _
                                                  PI_HdStruct, _
                                                  PI_HdStruct.Bd(p_CurData), _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                        If p_Ret <> 0 Then
                            Exit Try
                        End If

                        ' Child lines are skipped; their estimate rows are flagged when the parent
                        ' line is processed.
                        If PI_HdStruct.Bd(p_CurData).SET_OYAKO_FL <> FKDef.genmSetOyakoFl.Ko Then

                            ' 0 means there is no estimate line to flag.
                            If PI_HdStruct.Bd(p_CurData).MMEI_SEQ_for_JyuSumiFlUpd > 0 Then

                                With PI_HdStruct.Bd(p_CurData)

                                    '見積ボディの受注済フラグを更新する
                                    p_Ret = Update_D02_MIT_BD(PI_HdStruct.KAISYA_CD, _
                                                              .MDATA_NO, _
                                                              .MMEI_SEQ_for_JyuSumiFlUpd, _
                                                              FKDef.genmJyuSumiFl.JyutyuZumi, _
                                                              PI_MntYmd, _
                                                              PO_ErrMsg)

                                    If p_Ret <> 0 Then
                                        Exit Try
                                    End If

                                    ' For a parent, every child estimate row whose SET_MMEI_SEQ
                                    ' equals the parent's estimate SEQ is flagged too.
                                    ' Update_D02_MIT_BD_Ko fails when no such row exists.
                                    If PI_HdStruct.Bd(p_CurData).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then

                                        '親の場合は見積ボディの子の受注済フラグも更新する
                                        p_Ret = Update_D02_MIT_BD_Ko(PI_HdStruct.KAISYA_CD, _
                                                                  .MDATA_NO, _
                                                                  .MMEI_SEQ_for_JyuSumiFlUpd, _
                                                                  FKDef.genmJyuSumiFl.JyutyuZumi, _
                                                                  PI_MntYmd, _
                                                                  PO_ErrMsg)
                                        If p_Ret <> 0 Then
                                            Exit Try
                                        End If

                                    End If


                                End With
                            End If

                        End If

                End Select

            Next

            '納入先マスタの頻度更新
            If Trim(PI_HdStruct.NOUNYU_CD) <> "" Then

                ' A blank delivery code skips the frequency update. A code missing from M33
                ' updates nothing and still succeeds.
                p_Ret = Update_M33_NOUNYUSAKI(PI_HdStruct.KAISYA_CD, _
                                              Trim(PI_HdStruct.NOUNYU_CD), _
                                              PI_MntYmd, _
                                              PO_ErrMsg)
                If p_Ret <> 0 Then
                    Exit Try
                End If

            End If

            'D95_HISTORYの更新処理ANDログ追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                'ログ追加処理
                p_Ret = Insert_DR06_JYU_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                               PI_HdStruct.JDATA_NO, _
                                               FKDef.genmLogKbn.Insert, _
                                               PI_MntYmd, _
                                               PO_ErrMsg)

                ' The log rows are copied by INSERT ... SELECT from the D06/D07 rows written
                ' above, so logging must come after the inserts. A log failure aborts and rolls
                ' back the whole slip.
                If p_Ret <> 0 Then
                    Exit Try
                End If

                '明細のテーブルの履歴情報に関してはまとめて追加するだけ
                p_Ret = Insert_DR07_JYU_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                   PI_HdStruct.JDATA_NO, _
                                                   FKDef.genmLogKbn.Insert, _
                                                   PI_MntYmd, _
                                                   PO_ErrMsg)

                If p_Ret <> 0 Then
                    Exit Try
                End If

            End If

            'コミットする場合
            If PI_CanCommit Then
                '更新確定
                m_Com01.Commit()
                ' p_TranStart is cleared after commit so Finally does not roll back.
                p_TranStart = False
            End If

            '採番警告チェック
            'サーバの処理時間の問題で東京と大阪で採番する場合
            '大阪で採番した番号が東京で採番した番号より小さくなる場合がある
            'のでその対応として採番上下限値より50000の範囲にはいったら
            '警告を通知するようにする
            If p_SaiBan.MAX_NO <> 0 Then
                ' A MAX_NO of 0 skips this check. Example: MAX_NO 999999 and DATA_NO 960000 leave
                ' 39999, which is under 50000, so the message shows "39,999". The warning is only
                ' reported; the slip is already saved and 0 is returned.
                If p_SaiBan.MAX_NO - p_SaiBan.DATA_NO < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbNewLine & vbNewLine _
                                    & "伝票分類＝受注のデータNoが、" & vbNewLine _
                                    & "あと " & Format(p_SaiBan.MAX_NO - p_SaiBan.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbNewLine _
                                    & vbNewLine _
                                    & "システム担当者に連絡して下さい。"
                End If
            End If

            Return 0

        Catch ex As Exception

            ' Exceptions leave -255, and Finally rolls back if this method opened the transaction.
            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            'コミットする場合
            If PI_CanCommit Then
                ' Only the transaction this method began is rolled back; a caller's transaction is
                ' left to the caller.
                If p_TranStart = True Then
                    'ロールバック失敗はエラーとしない
                    m_Com01.RollBack()
                    p_TranStart = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' データ更新
    ''' </summary>
    ''' <param name="PI_HdStruct">   (INP)伝票                         </param>
    ''' <param name="PI_MntYmd">     (INP)更新日時                     </param>
    ''' <param name="PI_CanCommit">  (INP)コミットの可否(Commit有:True, False)</param>
    ''' <param name="PO_ErrMsg">     (OUT)エラーメッセージ             </param>
    ''' <returns>
    '''    0  :正常終了
    '''  -100 :排他エラー
    '''  -150 :伝票データなし
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypJyuHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer


        ' Saves changes to an existing slip. Runs the same date checks as insert, then locks and
        ' re-flags the estimate, locks the header against the CNTER read earlier, rewrites the
        ' header, and applies each line's instruction. Returns 0, -100 when the estimate or header
        ' counter changed, -150 when the header no longer exists, or -255.
        UpdateOneDenpyo = -255

        Dim p_Ret As Integer

        Dim p_TranStart As Boolean = False

        Try

            PO_ErrMsg = ""

            Dim p_HAIT_TIME_KBN As FKDef.genmHaisoDefaultTime = FK01.gunyHAISO_SET_DEFAULT_TIME
            Dim p_Tnt As String
            Select Case FK01.gunyHAISO_SET_DEFAULT_TANTO
                Case FKDef.genmHaisoDefaultTanto.FromMaster

                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        p_Tnt = PI_HdStruct.M27_TAN_CD.Trim
                    Else
                        p_Tnt = PI_HdStruct.M32_TAN_CD.Trim
                    End If

                Case FKDef.genmHaisoDefaultTanto.FromDenpyo

            End Select

            '受注入力可能範囲年月日自による検証
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" _
                AndAlso FK01.gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")" _
                                + "以降の日付のみ入力可能です。"
                Exit Try
            End If

            '受注入力可能範囲年月日至による検証
            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" _
                AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")" _
                                + "以下の日付のみ入力可能です。"
                Exit Try
            End If

            ' The transaction opens only after the date checks have passed.
            If PI_CanCommit Then
                'トランザクション開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                p_TranStart = True
            End If

            '***************************************************************************
            '* D01_MIT_HDの行ロック（近い場所でロックを行うことによりロックによる待ち時間を最小限にする）
            '
            If PI_HdStruct.MDATA_NO <> 0 Then

                ' Estimate before header, in the same order as insert and delete.
                p_Ret = Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.MDATA_NO, _
                                        PO_ErrMsg, _
                                        PI_HdStruct.CNTER_Mit)
                If p_Ret = -100 Then
                    UpdateOneDenpyo = p_Ret
                    Exit Try
                ElseIf p_Ret <> 0 And p_Ret <> -150 Then
                    Exit Try
                End If

                If p_Ret <> -150 Then

                    ' The relay flag is always set to Ari on update.
                    p_Ret = Update_D01_MIT_HD(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.MDATA_NO, _
                                                FKDef.genmJyuRelayFl.Ari, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
                    If p_Ret <> 0 Then
                        Exit Try
                    End If

                End If

            End If


            '***************************************************************************
            '* D06_JYU_HD の更新処理
            '
            p_Ret = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.JDATA_NO, _
                                    PO_ErrMsg, _
                                    PI_HdStruct.CNTER)
            ' -150 here means the slip itself was deleted, and it is passed up. For the estimate,
            ' -150 was tolerated above.
            If p_Ret = -100 Or p_Ret = -150 Then
                UpdateOneDenpyo = p_Ret
                Exit Try
            ElseIf p_Ret <> 0 Then
                Exit Try
            End If

            ' The header row is rewritten from PI_HdStruct, with totals recomputed from all
            ' in-memory lines.
            p_Ret = Update_D06_JYU_HD(PI_HdStruct, _
                                      PI_MntYmd, _
                                      PO_ErrMsg)
            If p_Ret <> 0 Then
                Exit Try
            End If


            '***************************************************************************
            '* D07_JYU_BDの更新処理
            '
            For p_CurData As Integer = 0 To PI_HdStruct.Bd.Count - 1

                '指示別の更新処理実行
                Select Case PI_HdStruct.Bd(p_CurData).KousinSiji
                    ' New lines are inserted and their estimate lines flagged, exactly as in
                    ' InsertOneDenpyo.
                    Case CLS_D06_Jyu.enmKouSiji.Add

                        '--- 追加処理
                        p_Ret = Insert_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.JDATA_NO, _
                                                  PI_HdStruct.JYU_NO, _
                                                  PI_HdStruct, _
                                                  PI_HdStruct.Bd(p_CurData), _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                        If p_Ret <> 0 Then
                            Exit Try
                        End If
                        If PI_HdStruct.Bd(p_CurData).SET_OYAKO_FL <> FKDef.genmSetOyakoFl.Ko Then

                            If PI_HdStruct.Bd(p_CurData).MMEI_SEQ_for_JyuSumiFlUpd > 0 Then

                                With PI_HdStruct.Bd(p_CurData)

                                    '見積ボディの受注済フラグを更新する
                                    p_Ret = Update_D02_MIT_BD(PI_HdStruct.KAISYA_CD, _
                                                              .MDATA_NO, _
                                                              .MMEI_SEQ_for_JyuSumiFlUpd, _
                                                              FKDef.genmJyuSumiFl.JyutyuZumi, _
                                                              PI_MntYmd, _
                                                              PO_ErrMsg)

                                    If p_Ret <> 0 Then
                                        Exit Try
                                    End If

                                    If PI_HdStruct.Bd(p_CurData).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then

                                        '親の場合は見積ボディの子の受注済フラグも更新する
                                        p_Ret = Update_D02_MIT_BD_Ko(PI_HdStruct.KAISYA_CD, _
                                                                  .MDATA_NO, _
                                                                  .MMEI_SEQ_for_JyuSumiFlUpd, _
                                                                  FKDef.genmJyuSumiFl.JyutyuZumi, _
                                                                  PI_MntYmd, _
                                                                  PO_ErrMsg)
                                        If p_Ret <> 0 Then
                                            Exit Try
                                        End If
                                    End If

                                End With
                            End If

                        End If
                    ' Updates the stored line keyed by JMEI_SEQ; zero matched rows is an error.
                    Case CLS_D06_Jyu.enmKouSiji.Upd

                        '--- 更新処理
                        p_Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.JDATA_NO, _
                                                  PI_HdStruct.JYU_NO, _
                                                  PI_HdStruct, _
                                                  PI_HdStruct.Bd(p_CurData), _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                        If p_Ret <> 0 Then

                            Exit Try
                        End If

                    ' Deletes only this line, selected by its JMEI_SEQ.
                    Case CLS_D06_Jyu.enmKouSiji.Del
                        '--- 削除処理
                        p_Ret = Delete_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                                   PI_HdStruct.JDATA_NO, _
                                                   PO_ErrMsg, _
                                                   PI_HdStruct.Bd(p_CurData).JMEI_SEQ)
                        If p_Ret <> 0 Then
                            Exit Try
                        End If

                End Select

            Next

            'D95_HISTORYの更新処理ANDログ追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                'ログ追加
                p_Ret = Insert_DR06_JYU_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                               PI_HdStruct.JDATA_NO, _
                                               FKDef.genmLogKbn.Update, _
                                               PI_MntYmd, _
                                               PO_ErrMsg)

                ' Logs are written after the changes, so they record the new state under log kind
                ' Update.
                If p_Ret <> 0 Then
                    Exit Try
                End If

                '明細のテーブルの履歴情報に関してはまとめて追加するだけ
                p_Ret = Insert_DR07_JYU_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                   PI_HdStruct.JDATA_NO, _
                                                   FKDef.genmLogKbn.Update, _
                                                   PI_MntYmd, _
                                                   PO_ErrMsg)

                If p_Ret <> 0 Then
                    Exit Try
                End If

            End If

            'コミットする場合
            If PI_CanCommit Then
                '更新確定
                m_Com01.Commit()
                p_TranStart = False
            End If

            Return 0

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            'コミットする場合
            If PI_CanCommit Then
                ' Undoes every header and line change of this slip when any step failed.
                If p_TranStart = True Then
                    'ロールバック失敗はエラーとしない
                    m_Com01.RollBack()
                    p_TranStart = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' データ削除
    ''' </summary>
    ''' <param name="PI_HdStruct">   (INP)伝票                         </param>
    ''' <param name="PI_MntYmd">     (INP)更新日時                     </param>
    ''' <param name="PI_CanCommit">  (INP)コミットの可否(Commit有:True, False)</param>
    ''' <param name="PO_ErrMsg">     (OUT)エラーメッセージ             </param>
    ''' <returns>
    '''    0  :正常終了
    '''  -100 :排他エラー
    '''  -150 :伝票データなし
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypJyuHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer


        ' Deletes a slip: date checks, estimate lock with the relay flag recalculated, header lock
        ' with CNTER check, logs, then removal of the header, all lines, all shipment rows and the
        ' delivery rows. A slip dated outside the input range cannot be deleted either. Returns 0,
        ' -100, -150 when the header is gone, or -255.
        DeleteOneDenpyo = -255

        Dim p_Ret As Integer
        Dim p_TranStart As Boolean = False

        Try

            PO_ErrMsg = ""

            '受注入力可能範囲年月日自による検証
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" _
                AndAlso FK01.gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")" _
                                + "以降の日付のみ入力可能です。"
                Exit Try
            End If

            '受注入力可能範囲年月日至による検証
            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" _
                AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")" _
                                + "以下の日付のみ入力可能です。"
                Exit Try
            End If

            ' The transaction opens only after the date checks have passed.
            If PI_CanCommit Then
                'トランザクション開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                p_TranStart = True
            End If

            '***************************************************************************
            '* D01_MIT_HDの行ロック（近い場所でロックを行うことによりロックによる待ち時間を最小限にする）
            '
            If PI_HdStruct.MDATA_NO <> 0 Then

                p_Ret = Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.MDATA_NO, _
                                        PO_ErrMsg, _
                                        PI_HdStruct.CNTER_Mit)
                ' The estimate changed after the slip was read; nothing has been deleted yet.
                If p_Ret = -100 Then
                    DeleteOneDenpyo = p_Ret
                    Exit Try
                ElseIf p_Ret <> 0 And p_Ret <> -150 Then
                    Exit Try
                End If

                If p_Ret <> -150 Then

                    Dim p_JuRelayFl As FKDef.genmJyuRelayFl = FKDef.genmJyuRelayFl.Nasi
                    ' While other orders still relay from this estimate, its flag stays Ari;
                    ' otherwise it returns to Nasi. The count used is the one read together with
                    ' the slip.
                    If PI_HdStruct.OtherRelayCnt_as_MDATA_NO > 0 Then
                        p_JuRelayFl = FKDef.genmJyuRelayFl.Ari
                    End If

                    p_Ret = Update_D01_MIT_HD(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.MDATA_NO, _
                                                p_JuRelayFl, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
                    If p_Ret <> 0 Then
                        Exit Try
                    End If

                End If

            End If

            '***************************************************************************
            '* D06_JYU_HDの行ロック
            p_Ret = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.JDATA_NO, _
                                    PO_ErrMsg, _
                                    PI_HdStruct.CNTER)
            ' Same handling as in update: counter mismatch and vanished header are passed up.
            If p_Ret = -100 Or p_Ret = -150 Then
                DeleteOneDenpyo = p_Ret
                Exit Try
            ElseIf p_Ret <> 0 Then
                Exit Try
            End If


            'D95_HISTORYの更新処理ANDログ追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                'ログ追加
                p_Ret = Insert_DR06_JYU_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                               PI_HdStruct.JDATA_NO, _
                                               FKDef.genmLogKbn.Delete, _
                                               PI_MntYmd, _
                                               PO_ErrMsg)

                ' Logs come before the deletes because they copy the rows that are about to be
                ' removed. They are tagged Delete, with the logged-in user as INPMAN.
                If p_Ret <> 0 Then
                    Exit Try
                End If

                '明細のテーブルの履歴情報に関してはまとめて追加するだけ
                p_Ret = Insert_DR07_JYU_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                   PI_HdStruct.JDATA_NO, _
                                                   FKDef.genmLogKbn.Delete, _
                                                   PI_MntYmd, _
                                                   PO_ErrMsg)

                If p_Ret <> 0 Then
                    Exit Try
                End If

            End If

            'D06_JYU_HDの削除
            p_Ret = Delete_D06_JYU_HD(PI_HdStruct.KAISYA_CD, _
                                      PI_HdStruct.JDATA_NO, _
                                      PO_ErrMsg)
            ' The header delete follows the lock, which has already confirmed the row exists.
            If p_Ret <> 0 Then
                Exit Try
            End If

            'D07_JYU_BDの削除
            p_Ret = Delete_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                      PI_HdStruct.JDATA_NO, _
                                      PO_ErrMsg)
            ' No JMEI_SEQ argument is given, so the -1 default deletes every line of the slip.
            If p_Ret <> 0 Then
                Exit Try
            End If

            'D08_JYU_SYUKKAの削除
            p_Ret = Delete_D08_JYU_SYUKKA_All(PI_HdStruct.KAISYA_CD, _
                                              PI_HdStruct.JDATA_NO, _
                                              PO_ErrMsg)
            ' Removes the shipment rows of all lines of the slip.
            If p_Ret <> 0 Then
                Exit Try
            End If


            '配送データの削除（非伝票データ）
            p_Ret = Delete_D91_HAISO(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.JDATA_NO, _
                                     PO_ErrMsg)
            ' Removes the slip's delivery data rows.
            If p_Ret <> 0 Then
                Exit Try
            End If


            'コミットする場合
            If PI_CanCommit Then
                '更新確定
                m_Com01.Commit()
                p_TranStart = False
            End If

            DeleteOneDenpyo = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            'コミットする場合
            If PI_CanCommit Then
                If p_TranStart = True Then
                    'ロールバック失敗はエラーとしない
                    m_Com01.RollBack()
                    p_TranStart = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    '''  D01_MIT_HD　行ロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd"></param>
    ''' <param name="PI_MDataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PI_OldCnter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Lock_D01_MIT_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_MDataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        ' Takes an update lock on the estimate header row and optionally compares its counter.
        ' Returns 0, -100 on counter mismatch, -150 when the row does not exist, and -255 on a
        ' lock conflict or any other failure. The lock lasts only as long as the surrounding
        ' transaction, so this must be called after BeginTrans.
        Lock_D01_MIT_HD = -255

        Dim p_Sql As String
        Dim r As Com01Def.Com01Err
        Dim p_Ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '読込用SQL作成(UPDLOCKオプションを使用)
            p_Sql = ""
            ' UPDLOCK is a SQL Server table hint. The read takes an update lock on the row that
            ' other sessions' UPDLOCK reads and updates must wait for, held until the transaction
            ' ends.
            p_Sql &= "SELECT CNTER FROM D01_MIT_HD WITH (UPDLOCK) "
            p_Sql &= "WHERE "
            p_Sql &= " MDATA_NO = " & PI_MDataNo & " AND "
            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '-- 読込実行
            p_Ds = New DataSet
            r = m_Com01.ExecuteAdapter(p_Sql, p_Ds, "")
            ' A lock conflict reported by the helper ends with -255 and a message, not with -100.
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                            & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                Exit Try
            ElseIf r = Com01Def.Com01Err.Inv Then
                ' Inv from the helper means no matching row.
                Lock_D01_MIT_HD = -150
                PO_ErrMsg = "対象の見積データは他端末もしくは自端末により削除されています。" _
                            & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の見積データのロックに失敗しました。" _
                            & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                Exit Try
            Else
                'ロックの成功
            End If


            '必要な場合、排他エラーチェック
            If PI_OldCnter <> -1 Then
                ' Rows(0) exists here because an empty result has already returned -150. A counter
                ' read as 4 that is now 5 gives -100.
                If CInt(p_Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    Lock_D01_MIT_HD = -100
                    PO_ErrMsg = "対象の見積データに対して他端末もしくは自端末から更新処理が行われています。" _
                                & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Try
                End If
            End If

            Lock_D01_MIT_HD = 0


            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally

            Try
                If p_Ds IsNot Nothing Then
                    p_Ds.Dispose()
                    p_Ds = Nothing
                End If
            Catch ex As Exception
                '廃棄失敗はエラーとしない
            End Try

        End Try

    End Function

    ''' <summary>
    ''' D01_MIT_HD 見積進捗データ更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">     (INP)会社コード </param>
    ''' <param name="PI_MDataNo">      (INP)見積データ№   </param>
    ''' <param name="PI_JyuRelayFl">   (INP)受発注リレーフラグ </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時       </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Update_D01_MIT_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_MDataNo As Integer, _
                                      ByVal PI_JyuRelayFl As FKDef.genmJyuRelayFl, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Sets JYU_RELAY_FL on the estimate header. Also stamps MNT_YMD, CHG_YMD and INPMAN (the
        ' logged-in user from FK01.gstrInpMan) and adds 1 to CNTER. Zero updated rows counts as an
        ' error.
        Update_D01_MIT_HD = -255

        Dim p_Sql As String
        Dim p_Cnt As Integer
        Dim r As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '更新用SQL作成
            p_Sql = ""
            p_Sql &= "UPDATE D01_MIT_HD SET "
            p_Sql &= " JYU_RELAY_FL = " & PI_JyuRelayFl & ", "
            p_Sql &= " MNT_YMD = '" & PI_MntYmd & "', "
            p_Sql &= " CHG_YMD = '" & PI_MntYmd & "', "
            p_Sql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            ' Incrementing CNTER makes any other client holding the earlier value get -100 at its
            ' next Lock_D01_MIT_HD.
            p_Sql &= " CNTER = (CNTER + 1) "
            p_Sql &= "WHERE "
            p_Sql &= " MDATA_NO = " & PI_MDataNo & " AND "
            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "見積データヘッダの更新に失敗しました。" _
                            & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                Exit Try
            Else
                ' The row vanished between lock and update; this is returned as -255.
                If p_Cnt = 0 Then
                    '更新件数 0件
                    PO_ErrMsg = "更新データがありませんでした。" _
                                & vbNewLine & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Try
                End If
            End If

            Update_D01_MIT_HD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D02_MIT_BD 見積ボディ受注済フラグ更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">     (INP)会社コード </param>
    ''' <param name="PI_MDataNo">      (INP)見積データ№   </param>
    ''' <param name="PI_MMeiSeq">      (INP)見積明細SEQ    </param>
    ''' <param name="PI_JyuSumiFl">    (INP)受注済フラグ   </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時       </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Update_D02_MIT_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_MDataNo As Integer, _
                                      ByVal PI_MMeiSeq As Integer, _
                                      ByVal PI_JyuSumiFl As FKDef.genmJyuSumiFl, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Sets JYU_SUMI_FL on one estimate line, identified by MDATA_NO and MMEI_SEQ, and stamps
        ' times, user and counter. Zero rows gives -255, so an MMEI_SEQ that does not exist in
        ' that estimate aborts the save.
        Update_D02_MIT_BD = -255

        Dim p_Sql As String
        Dim p_Cnt As Integer
        Dim r As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '更新用SQL作成
            p_Sql = ""
            p_Sql &= "UPDATE D02_MIT_BD SET "
            p_Sql &= " JYU_SUMI_FL = " & PI_JyuSumiFl & ", "
            p_Sql &= " MNT_YMD = '" & PI_MntYmd & "', "
            p_Sql &= " CHG_YMD = '" & PI_MntYmd & "', "
            p_Sql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            p_Sql &= " CNTER = (CNTER + 1) "
            p_Sql &= "WHERE "
            p_Sql &= " MDATA_NO = " & PI_MDataNo & " AND "
            ' MMEI_SEQ is the estimate's line key, supplied from the order line's
            ' MMEI_SEQ_for_JyuSumiFlUpd.
            p_Sql &= " MMEI_SEQ = " & PI_MMeiSeq & " AND "
            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_MMeiSeq & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "見積データボディの更新に失敗しました。" _
                            & vbNewLine & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_MMeiSeq & "])"
                Exit Try
            Else
                If p_Cnt = 0 Then
                    '更新件数 0件
                    PO_ErrMsg = "更新データがありませんでした。" _
                                & vbNewLine & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_MMeiSeq & "])"
                    Exit Try
                End If
            End If

            Update_D02_MIT_BD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D02_MIT_BD 見積ボディ(セット子)受注済フラグ更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">     (INP)会社コード </param>
    ''' <param name="PI_MDataNo">      (INP)見積データ№   </param>
    ''' <param name="PI_MMeiSeq">      (INP)セット品見積明細SEQ    </param>
    ''' <param name="PI_JyuSumiFl">    (INP)受注済フラグ   </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時       </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Update_D02_MIT_BD_Ko(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_MDataNo As Integer, _
                                      ByVal PI_MMeiSeq As Integer, _
                                      ByVal PI_JyuSumiFl As FKDef.genmJyuSumiFl, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Same flag update for all child lines of a set: rows marked Ko whose SET_MMEI_SEQ is the
        ' parent's estimate SEQ. Zero rows counts as an error, so a parent with no child rows in
        ' D02 aborts the save.
        Update_D02_MIT_BD_Ko = -255

        Dim p_Sql As String
        Dim p_Cnt As Integer
        Dim r As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '更新用SQL作成
            p_Sql = ""
            p_Sql &= "UPDATE D02_MIT_BD SET "
            p_Sql &= " JYU_SUMI_FL = " & PI_JyuSumiFl & ", "
            p_Sql &= " MNT_YMD = '" & PI_MntYmd & "', "
            p_Sql &= " CHG_YMD = '" & PI_MntYmd & "', "
            p_Sql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            p_Sql &= " CNTER = (CNTER + 1) "
            p_Sql &= "WHERE "
            p_Sql &= " MDATA_NO = " & PI_MDataNo & " AND "
            ' Ko is appended as its integer value.
            p_Sql &= " SET_OYAKO_FL = " & FKDef.genmSetOyakoFl.Ko & " AND "
            p_Sql &= " SET_MMEI_SEQ = " & PI_MMeiSeq & " AND "
            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(見積データボディ　データNo[" & PI_MDataNo & "]　セット品見積明細SEQ[" & PI_MMeiSeq & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "見積データボディの更新に失敗しました。" _
                            & vbNewLine & "(見積データボディ　データNo[" & PI_MDataNo & "]　セット品見積明細SEQ[" & PI_MMeiSeq & "])"
                Exit Try
            Else
                If p_Cnt = 0 Then
                    '更新件数 0件
                    PO_ErrMsg = "更新データがありませんでした。" _
                                & vbNewLine & "(見積データボディ　データNo[" & PI_MDataNo & "]　セット品見積明細SEQ[" & PI_MMeiSeq & "])"
                    Exit Try
                End If
            End If

            Update_D02_MIT_BD_Ko = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D06_JYU_HD 行ロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd"></param>
    ''' <param name="PI_JDataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PI_OldCnter">Dataset保存時のカウント値</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -100 :排他エラー
    '''  -150 :データなし
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_JDataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1 _
                                   ) As Integer


        ' Header counterpart of Lock_D01_MIT_HD: takes an update lock on the D06 row and compares
        ' the counter, with the same result codes. PI_OldCnter -1 skips the comparison.
        Lock_D06_JYU_HD = -255

        Dim p_Sql As String
        Dim r As Com01Def.Com01Err
        Dim p_Ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '読込用SQL作成(UPDLOCKオプションを使用)
            p_Sql = ""
            ' The same UPDLOCK hint as for the estimate; the lock is held until the caller's
            ' transaction ends.
            p_Sql &= "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            p_Sql &= "WHERE "
            p_Sql &= " JDATA_NO = " & PI_JDataNo & " AND "
            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '-- 読込実行
            p_Ds = New DataSet
            r = m_Com01.ExecuteAdapter(p_Sql, p_Ds, "")
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Try
            ElseIf r = Com01Def.Com01Err.Inv Then
                ' The slip was deleted after it was read.
                Lock_D06_JYU_HD = -150
                PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の受注データのロックに失敗しました。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Try
            Else
                'ロックの成功
            End If

            If PI_OldCnter <> -1 Then
                ' Example: a slip read with CNTER 7 that another session has since saved holds 8,
                ' so this returns -100 with a message.
                If CInt(p_Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    Lock_D06_JYU_HD = -100
                    PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末により更新処理が行われています。" _
                                & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try
                End If
            End If

            Lock_D06_JYU_HD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally

            Try
                If p_Ds IsNot Nothing Then
                    p_Ds.Dispose()
                    p_Ds = Nothing
                End If
            Catch ex As Exception
                '廃棄失敗はエラーとしない
            End Try

        End Try

    End Function

    ''' <summary>
    ''' D06_JYU_HD データの追加処理
    ''' </summary>
    ''' <param name="PI_HdStruct">     (INP)伝票ヘッダ      </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時        </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Insert_D06_JYU_HD(ByRef PI_HdStruct As gtypJyuHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Inserts the header row from PI_HdStruct. Numbers are embedded as literals and text goes
        ' through Com06_ForSql. TOTAL_KIN and LINE_CNT are computed from the in-memory lines.
        ' MNT_PG_ID is 'C22', MNT_PC_NM is the terminal name, all three timestamps take PI_MntYmd,
        ' and CNTER starts at 0. A duplicate key is reported separately.
        Insert_D06_JYU_HD = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As New System.Text.StringBuilder(1000)

        Try

            PO_ErrMsg = ""

            '登録用SQL作成
            p_Sql.Length = 0
            p_Sql.AppendLine("INSERT INTO D06_JYU_HD (")
            p_Sql.AppendLine(" KAISYA_CD, ")
            p_Sql.AppendLine(" JDATA_NO, ")
            p_Sql.AppendLine(" JYU_NO, ")
            p_Sql.AppendLine(" MDATA_NO, ")
            p_Sql.AppendLine(" MIT_NO, ")
            p_Sql.AppendLine(" SETL_YMD, ")
            p_Sql.AppendLine(" DEN_YMD, ")

            p_Sql.AppendLine(" SIYO_NITTEI, ")
            p_Sql.AppendLine(" START_YMD, ")
            p_Sql.AppendLine(" KIKAN_END_YMD, ")

            p_Sql.AppendLine(" HAIT_YMD, ")
            p_Sql.AppendLine(" HAIT_TIME, ")
            p_Sql.AppendLine(" HAIT_KBN, ")
            p_Sql.AppendLine(" HAIT_JOKEN, ")

            p_Sql.AppendLine(" END_YMD, ")
            p_Sql.AppendLine(" HENK_TIME, ")
            p_Sql.AppendLine(" HENK_KBN, ")
            p_Sql.AppendLine(" HENK_JOKEN, ")

            p_Sql.AppendLine(" KIKAN, ")
            p_Sql.AppendLine(" TIKU_CD, ")
            p_Sql.AppendLine(" TOKSK_TNO, ")

            p_Sql.AppendLine(" SEQSK_CD, ")
            p_Sql.AppendLine(" TOKSK_CD, ")
            p_Sql.AppendLine(" TOKSK_NM1, ")
            p_Sql.AppendLine(" TOKSK_NM2, ")
            p_Sql.AppendLine(" GOTANTOU, ")
            p_Sql.AppendLine(" SIME_TYPE, ")
            p_Sql.AppendLine(" GENKAKE_FL, ")
            p_Sql.AppendLine(" TAX_PROC_FL, ")

            p_Sql.AppendLine(" TAN_CD, ")
            p_Sql.AppendLine(" BUKA_CD, ")
            p_Sql.AppendLine(" JIGYOU_CD, ")

            p_Sql.AppendLine(" KENMEI, ")

            p_Sql.AppendLine(" NOUNYU_CD, ")
            p_Sql.AppendLine(" NOUNYU_NM1, ")
            p_Sql.AppendLine(" NOUNYU_NM2, ")

            p_Sql.AppendLine(" POST_NO, ")
            p_Sql.AppendLine(" ADR1, ")
            p_Sql.AppendLine(" ADR2, ")
            p_Sql.AppendLine(" TELNO, ")

            p_Sql.AppendLine(" TEKI_CD, ")
            p_Sql.AppendLine(" TEKI_NM1, ")
            p_Sql.AppendLine(" TEKI_NM2, ")

            p_Sql.AppendLine(" MEMO, ")

            p_Sql.AppendLine(" FILE_PATH, ")

            p_Sql.AppendLine(" TORIHIKI_HOU , ")
            p_Sql.AppendLine(" SIHARAI_CD , ")
            p_Sql.AppendLine(" MOKUTEKI_CD , ")

            p_Sql.AppendLine(" CHECK_FL, ")
            p_Sql.AppendLine(" DENHA_FL, ")
            p_Sql.AppendLine(" IMPORT_FL, ")
            p_Sql.AppendLine(" TOTAL_KIN, ")
            p_Sql.AppendLine(" LINE_CNT, ")
            p_Sql.AppendLine(" MNT_PG_ID, ")
            p_Sql.AppendLine(" MNT_PC_NM, ")

            p_Sql.AppendLine(" TRK_YMD, ")
            p_Sql.AppendLine(" MNT_YMD, ")
            p_Sql.AppendLine(" CHG_YMD, ")

            p_Sql.AppendLine(" INPMAN, ")
            p_Sql.AppendLine(" CNTER ")

            p_Sql.AppendLine(") VALUES (")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "', ")
            p_Sql.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")
            ' Padded to 9 characters, the width the search ranges and readers assume.
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" " & PI_HdStruct.MDATA_NO & ", ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")

            ' N'' literals keep free-text values Unicode; code fields use plain literals.
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.SIYO_NITTEI, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.START_YMD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KIKAN_END_YMD, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_TIME, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_KBN, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.HAIT_JOKEN, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.END_YMD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HENK_TIME, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HENK_KBN, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.HENK_JOKEN, False) & "', ")

            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.KIKAN, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SEQSK_CD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            p_Sql.AppendLine(" " & CInt(PI_HdStruct.SIME_TYPE) & ", ")
            p_Sql.AppendLine(" " & CInt(PI_HdStruct.GENKAKE_FL) & ", ")
            p_Sql.AppendLine(" " & CInt(PI_HdStruct.TAX_PROC_FL) & ", ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")

            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_CD, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")

            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")

            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")

            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TORIHIKI_HOU, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SIHARAI_CD, False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.MOKUTEKI_CD, False) & "', ")

            p_Sql.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            p_Sql.AppendLine(" " & PI_HdStruct.DENHA_FL & ", ")
            p_Sql.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")

            ' p_TotalKin starts at 0, the default of an unassigned Decimal.
            Dim p_CntUriAri As Integer = 0
            Dim p_TotalKin As Decimal
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Lines marked Del or DelChk contribute to neither total.
                If PI_HdStruct.Bd(i).KousinSiji <> CLS_D06_Jyu.enmKouSiji.Del Then
                    '仕様変更 ※伝票修正時と同じに合わせる為
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        ' Example: lines with ZEIOFF 1000 and 2000 and IKKATUZEI 0 and 300 give a
                        ' TOTAL_KIN of 3300.
                        p_TotalKin = p_TotalKin + PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI  ''#### 20111007 ADD 上代＝税抜き＋一括税額
                    End If
                    '行数でカウントするのは売上行のみとする
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        ' A line counts toward LINE_CNT when its DENKU_CD is "991" or "992", or
                        ' when its LINE_NO is below FK01.gunyTAX_LAST_LINE_NO. With a threshold of
                        ' 900, lines at 1 and 2, a "991" line at 950 and another line at 960 count
                        ' as 3.
                        If PI_HdStruct.Bd(i).DENKU_CD = "991" _
                            Or PI_HdStruct.Bd(i).DENKU_CD = "992" Then
                            p_CntUriAri = p_CntUriAri + 1
                        ElseIf PI_HdStruct.Bd(i).LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                            p_CntUriAri = p_CntUriAri + 1
                        End If
                    End If
                End If
            Next
            p_Sql.AppendLine(" " & CStr(p_TotalKin) & ", ")
            p_Sql.AppendLine(" " & CStr(p_CntUriAri) & ", ")

            ' Fixed program id recorded on every row written by this class.
            p_Sql.AppendLine(" 'C22', ")
            p_Sql.AppendLine(" '" & FK01.gstrTanmatuName & "', ")

            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' New rows start at counter 0; each update adds 1.
            p_Sql.AppendLine(" " & 0 & " ")
            p_Sql.AppendLine(") ")

            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql.ToString, p_Cnt)
            ' Another session inserted the same key first.
            If r = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                Exit Try
            ElseIf r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データヘッダの追加に失敗しました。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                Exit Try
            Else
            End If

            Insert_D06_JYU_HD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D06_JYU_HD データの更新処理
    ''' </summary>
    ''' <param name="PI_HdStruct">     (INP)伝票ヘッダ      </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時        </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Update_D06_JYU_HD(ByRef PI_HdStruct As gtypJyuHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Rewrites the header row matched by JDATA_NO and KAISYA_CD. The key, TRK_YMD and
        ' IMPORT_FL keep their stored values. Totals are recomputed as in Insert_D06_JYU_HD, and
        ' CNTER is incremented. Zero updated rows returns -255. Callers lock the row and check
        ' CNTER first.
        Update_D06_JYU_HD = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As New System.Text.StringBuilder(1000)

        Try

            PO_ErrMsg = ""

            '登録用SQL作成
            p_Sql.Length = 0
            p_Sql.AppendLine("UPDATE D06_JYU_HD SET ")

            p_Sql.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" MDATA_NO = " & PI_HdStruct.MDATA_NO & ", ")
            p_Sql.AppendLine(" MIT_NO = '" & Com06.Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" SETL_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            p_Sql.AppendLine(" DEN_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")

            p_Sql.AppendLine(" SIYO_NITTEI = N'" & Com06.Com06_ForSql(PI_HdStruct.SIYO_NITTEI, False) & "', ")
            p_Sql.AppendLine(" START_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.START_YMD, False) & "', ")
            p_Sql.AppendLine(" KIKAN_END_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.KIKAN_END_YMD, False) & "', ")

            p_Sql.AppendLine(" HAIT_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ")
            p_Sql.AppendLine(" HAIT_TIME = '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_TIME, False) & "', ")
            p_Sql.AppendLine(" HAIT_KBN = '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_KBN, False) & "', ")
            p_Sql.AppendLine(" HAIT_JOKEN = N'" & Com06.Com06_ForSql(PI_HdStruct.HAIT_JOKEN, False) & "', ")

            p_Sql.AppendLine(" END_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.END_YMD, False) & "', ")
            p_Sql.AppendLine(" HENK_TIME = '" & Com06.Com06_ForSql(PI_HdStruct.HENK_TIME, False) & "', ")
            p_Sql.AppendLine(" HENK_KBN = '" & Com06.Com06_ForSql(PI_HdStruct.HENK_KBN, False) & "', ")
            p_Sql.AppendLine(" HENK_JOKEN = N'" & Com06.Com06_ForSql(PI_HdStruct.HENK_JOKEN, False) & "', ")

            p_Sql.AppendLine(" KIKAN = N'" & Com06.Com06_ForSql(PI_HdStruct.KIKAN, False) & "', ")
            p_Sql.AppendLine(" TIKU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ")
            p_Sql.AppendLine(" TOKSK_TNO = N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")

            p_Sql.AppendLine(" SEQSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SEQSK_CD, False) & "', ")
            p_Sql.AppendLine(" TOKSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ")
            p_Sql.AppendLine(" TOKSK_NM1 = N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            p_Sql.AppendLine(" TOKSK_NM2 = N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            p_Sql.AppendLine(" GOTANTOU = N'" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            p_Sql.AppendLine(" SIME_TYPE = " & CInt(PI_HdStruct.SIME_TYPE) & ", ")
            p_Sql.AppendLine(" GENKAKE_FL = " & CInt(PI_HdStruct.GENKAKE_FL) & ", ")
            p_Sql.AppendLine(" TAX_PROC_FL = " & CInt(PI_HdStruct.TAX_PROC_FL) & ", ")

            p_Sql.AppendLine(" TAN_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            p_Sql.AppendLine(" BUKA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            p_Sql.AppendLine(" JIGYOU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")

            p_Sql.AppendLine(" KENMEI = N'" & Com06.Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")

            p_Sql.AppendLine(" NOUNYU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_CD, False) & "', ")
            p_Sql.AppendLine(" NOUNYU_NM1 = N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            p_Sql.AppendLine(" NOUNYU_NM2 = N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")

            p_Sql.AppendLine(" POST_NO = N'" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            p_Sql.AppendLine(" ADR1 = N'" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            p_Sql.AppendLine(" ADR2 = N'" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            p_Sql.AppendLine(" TELNO = N'" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")

            p_Sql.AppendLine(" TEKI_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            p_Sql.AppendLine(" TEKI_NM1 = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            p_Sql.AppendLine(" TEKI_NM2 = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")

            p_Sql.AppendLine(" MEMO = N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")

            p_Sql.AppendLine(" FILE_PATH = '" & Com06.Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")

            p_Sql.AppendLine(" TORIHIKI_HOU = N'" & Com06.Com06_ForSql(PI_HdStruct.TORIHIKI_HOU, False) & "', ")
            p_Sql.AppendLine(" SIHARAI_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SIHARAI_CD, False) & "', ")
            p_Sql.AppendLine(" MOKUTEKI_CD = '" & Com06.Com06_ForSql(PI_HdStruct.MOKUTEKI_CD, False) & "', ")

            p_Sql.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            p_Sql.AppendLine(" DENHA_FL = " & PI_HdStruct.DENHA_FL & ", ")

            ' Same totals rule as on insert, so a re-saved slip gets the TOTAL_KIN and LINE_CNT
            ' its lines imply.
            Dim p_CntUriAri As Integer = 0
            Dim p_TotalKin As Decimal
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> CLS_D06_Jyu.enmKouSiji.Del Then
                    '仕様変更 ※伝票修正時と同じに合わせる為
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        p_TotalKin = p_TotalKin + PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI  ''#### 20111007 ADD 上代＝税抜き＋一括税額
                    End If
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        '行数でカウントするのは売上行のみとする
                        If PI_HdStruct.Bd(i).DENKU_CD = "991" _
                            Or PI_HdStruct.Bd(i).DENKU_CD = "992" Then
                            p_CntUriAri = p_CntUriAri + 1
                        ElseIf PI_HdStruct.Bd(i).LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                            p_CntUriAri = p_CntUriAri + 1
                        End If
                    End If
                End If
            Next
            p_Sql.AppendLine(" TOTAL_KIN = " & CStr(p_TotalKin) & ", ")
            p_Sql.AppendLine(" LINE_CNT = " & CStr(p_CntUriAri) & ", ")

            p_Sql.AppendLine(" MNT_PG_ID = 'C22', ")
            p_Sql.AppendLine(" MNT_PC_NM = '" & FK01.gstrTanmatuName & "', ")

            p_Sql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")

            p_Sql.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            p_Sql.AppendLine(" CNTER = (CNTER + 1) ")

            p_Sql.AppendLine("WHERE ")
            ' Matched by key only; the counter comparison has already happened in Lock_D06_JYU_HD.
            p_Sql.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & " AND ")

            p_Sql.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql.ToString, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データヘッダの更新に失敗しました。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                Exit Try
            Else
                ' The row disappeared after the lock.
                If p_Cnt = 0 Then
                    '更新件数 0件
                    PO_ErrMsg = "更新データがありませんでした。" _
                                & vbNewLine & "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                    Exit Try
                End If
            End If

            Update_D06_JYU_HD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D06_JYU_HD データの削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd"></param>
    ''' <param name="PI_JDataNo"></param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Delete_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Deletes the header row. A zero row count is not an error; DeleteOneDenpyo has already
        ' confirmed the row under lock.
        Delete_D06_JYU_HD = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As String

        Try

            PO_ErrMsg = ""

            '削除用SQL作成
            p_Sql = ""
            p_Sql &= "DELETE FROM D06_JYU_HD "
            p_Sql &= "WHERE "
            p_Sql &= " JDATA_NO = " & PI_JDataNo & " AND "

            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データヘッダの更新に失敗しました。" _
                            & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Try
            Else
            End If

            Delete_D06_JYU_HD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' D07_JYU_BD データの追加処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">     (INP)会社コード                  </param>
    ''' <param name="PI_JDataNo">      (INP)受注データNo    </param>
    ''' <param name="PI_JyuNo">        (INP)受注番号        </param>
    ''' <param name="PI_HdStruct">     (INP)伝票ヘッダ      </param>
    ''' <param name="PI_BdStruct">     (INP)伝票ボディ      </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時        </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Insert_D07_JYU_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByVal PI_JyuNo As String, _
                                      ByRef PI_HdStruct As gtypJyuHd, _
                                      ByRef PI_BdStruct As gtypJyuBd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Inserts one line row. KAISYA_CD, JDATA_NO and JYU_NO come from the arguments, not from
        ' PI_BdStruct; PI_HdStruct supplies only the rental dates. The line's joined display
        ' fields are not stored.
        Insert_D07_JYU_BD = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As New System.Text.StringBuilder(1000)

        Try

            PO_ErrMsg = ""

            '登録用SQL作成
            p_Sql.Length = 0
            p_Sql.AppendLine("INSERT INTO D07_JYU_BD (")
            p_Sql.AppendLine(" KAISYA_CD, ")
            p_Sql.AppendLine(" JDATA_NO, ")
            p_Sql.AppendLine(" JYU_NO, ")
            p_Sql.AppendLine(" JMEI_SEQ, ")
            p_Sql.AppendLine(" LINE_NO, ")
            p_Sql.AppendLine(" MDATA_NO, ")
            p_Sql.AppendLine(" MIT_NO, ")
            p_Sql.AppendLine(" DENKU_CD, ")
            p_Sql.AppendLine(" SYUKKA_FL, ")
            p_Sql.AppendLine(" SOUKO_CD, ")

            p_Sql.AppendLine(" HIN_CD, ")
            p_Sql.AppendLine(" HIN_NM1, ")
            p_Sql.AppendLine(" KIKAKU, ")

            p_Sql.AppendLine(" HIN_SYU_CD, ")
            p_Sql.AppendLine(" KOUSEIHIN_FL, ")
            p_Sql.AppendLine(" SET_JMEI_SEQ, ")
            p_Sql.AppendLine(" KOUSEI_SUR, ")

            p_Sql.AppendLine(" SET_OYAKO_FL, ")

            p_Sql.AppendLine(" KAZEI_CD, ")
            p_Sql.AppendLine(" ZEIRIT, ")

            p_Sql.AppendLine(" SUR, ")
            p_Sql.AppendLine(" TANI_NM, ")
            p_Sql.AppendLine(" TANKA, ")
            p_Sql.AppendLine(" KIN, ")
            p_Sql.AppendLine(" ZEIOFF, ")
            p_Sql.AppendLine(" ZEI, ")
            p_Sql.AppendLine(" IKKATUZEI, ")

            p_Sql.AppendLine(" GENTANKA, ")
            p_Sql.AppendLine(" GENKA, ")
            p_Sql.AppendLine(" GEN_ZEIOFF, ")
            p_Sql.AppendLine(" GEN_ZEI, ")

            p_Sql.AppendLine(" MEI_START_YMD, ")
            p_Sql.AppendLine(" MEI_END_YMD, ")

            p_Sql.AppendLine(" KIKAN, ")

            p_Sql.AppendLine(" BIKOU, ")
            p_Sql.AppendLine(" BIKOU2, ")

            p_Sql.AppendLine(" SIRSK_CD, ")
            p_Sql.AppendLine(" HDATA_NO, ")
            p_Sql.AppendLine(" HTU_NO, ")
            p_Sql.AppendLine(" CHECK_MK, ")
            p_Sql.AppendLine(" MEI_MEMO, ")

            p_Sql.AppendLine(" MNT_PG_ID, ")
            p_Sql.AppendLine(" MNT_PC_NM, ")

            p_Sql.AppendLine(" TRK_YMD, ")
            p_Sql.AppendLine(" MNT_YMD, ")
            p_Sql.AppendLine(" CHG_YMD, ")

            p_Sql.AppendLine(" INPMAN, ")
            p_Sql.AppendLine(" CNTER ")

            p_Sql.AppendLine(") VALUES (")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "', ")
            p_Sql.AppendLine(" " & PI_JDataNo & ", ")
            ' The slip number is padded to 9 characters, as in the header.
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_JyuNo.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.MDATA_NO & ", ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            p_Sql.AppendLine(" " & CInt(PI_BdStruct.SYUKKA_FL) & ", ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            p_Sql.AppendLine(" " & CInt(PI_BdStruct.KOUSEIHIN_FL) & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.SET_JMEI_SEQ & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.KOUSEI_SUR & ", ")

            p_Sql.AppendLine(" " & CInt(PI_BdStruct.SET_OYAKO_FL) & ", ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            p_Sql.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")

            p_Sql.AppendLine(" " & PI_BdStruct.SUR & ", ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            p_Sql.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.KIN & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")

            p_Sql.AppendLine(" " & PI_BdStruct.GENTANKA & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.GENKA & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.GEN_ZEIOFF & ", ")
            p_Sql.AppendLine(" " & PI_BdStruct.GEN_ZEI & ", ")

            ' Rent_Ikkatu lines store the header's START_YMD and END_YMD; all other lines get
            ' empty dates, whatever the line structure held.
            If PI_BdStruct.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.START_YMD, False) & "', ")
                p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.END_YMD, False) & "', ")
            Else
                p_Sql.AppendLine(" '', ")
                p_Sql.AppendLine(" '', ")
            End If
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAN, False) & "', ")

            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SIRSK_CD, False) & "', ")
            p_Sql.AppendLine(" " & PI_BdStruct.HDATA_NO & ", ")
            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HTU_NO, False) & "', ")
            p_Sql.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            p_Sql.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.MEI_MEMO, False) & "', ")

            p_Sql.AppendLine(" 'C22', ")
            p_Sql.AppendLine(" '" & FK01.gstrTanmatuName & "', ")

            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")

            p_Sql.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' New line rows start at counter 0.
            p_Sql.AppendLine(" " & 0 & " ")
            p_Sql.AppendLine(") ")

            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql.ToString, p_Cnt)
            If r = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                Exit Try
            ElseIf r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データボディの追加に失敗しました。" _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                Exit Try
            Else
            End If

            Insert_D07_JYU_BD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D07_JYU_BD データの更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">     (INP)会社コード                  </param>
    ''' <param name="PI_JDataNo">      (INP)受注データNo    </param>
    ''' <param name="PI_JyuNo">        (INP)受注番号        </param>
    ''' <param name="PI_HdStruct">     (INP)伝票ヘッダ      </param>
    ''' <param name="PI_BdStruct">     (INP)伝票ボディ      </param>
    ''' <param name="PI_MntYmd">       (INP)更新日時        </param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByVal PI_JyuNo As String, _
                                      ByRef PI_HdStruct As gtypJyuHd, _
                                      ByRef PI_BdStruct As gtypJyuBd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer


        ' Rewrites one line matched by JDATA_NO, JMEI_SEQ and KAISYA_CD, incrementing its CNTER
        ' without comparing it first. Zero matched rows returns -255.
        Update_D07_JYU_BD = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As New System.Text.StringBuilder(1000)

        Try

            PO_ErrMsg = ""

            '更新用SQL作成
            p_Sql.Length = 0
            p_Sql.AppendLine("UPDATE D07_JYU_BD SET ")

            p_Sql.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_JyuNo.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            p_Sql.AppendLine(" MDATA_NO = " & PI_BdStruct.MDATA_NO & ", ")
            p_Sql.AppendLine(" MIT_NO = '" & Com06.Com06_ForSql(PI_BdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            p_Sql.AppendLine(" DENKU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            p_Sql.AppendLine(" SYUKKA_FL = " & CInt(PI_BdStruct.SYUKKA_FL) & ", ")
            p_Sql.AppendLine(" SOUKO_CD = '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")

            p_Sql.AppendLine(" HIN_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            p_Sql.AppendLine(" HIN_NM1 = N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            p_Sql.AppendLine(" KIKAKU = N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            p_Sql.AppendLine(" HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            p_Sql.AppendLine(" KOUSEIHIN_FL = " & CInt(PI_BdStruct.KOUSEIHIN_FL) & ", ")
            p_Sql.AppendLine(" SET_JMEI_SEQ = " & PI_BdStruct.SET_JMEI_SEQ & ", ")
            p_Sql.AppendLine(" KOUSEI_SUR = " & PI_BdStruct.KOUSEI_SUR & ", ")

            p_Sql.AppendLine(" SET_OYAKO_FL = " & CInt(PI_BdStruct.SET_OYAKO_FL) & ", ")

            p_Sql.AppendLine(" KAZEI_CD = '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            p_Sql.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")

            p_Sql.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            p_Sql.AppendLine(" TANI_NM = N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            p_Sql.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            p_Sql.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            p_Sql.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            p_Sql.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            p_Sql.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")

            p_Sql.AppendLine(" GENTANKA = " & PI_BdStruct.GENTANKA & ", ")
            p_Sql.AppendLine(" GENKA = " & PI_BdStruct.GENKA & ", ")
            p_Sql.AppendLine(" GEN_ZEIOFF = " & PI_BdStruct.GEN_ZEIOFF & ", ")
            p_Sql.AppendLine(" GEN_ZEI = " & PI_BdStruct.GEN_ZEI & ", ")

            ' Same date rule as in Insert_D07_JYU_BD.
            If PI_BdStruct.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu Then

                p_Sql.AppendLine(" MEI_START_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.START_YMD, False) & "', ")
                p_Sql.AppendLine(" MEI_END_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.END_YMD, False) & "', ")

            Else

                p_Sql.AppendLine(" MEI_START_YMD = '', ")
                p_Sql.AppendLine(" MEI_END_YMD = '', ")

            End If

            p_Sql.AppendLine(" KIKAN = N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAN, False) & "', ")

            p_Sql.AppendLine(" BIKOU = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            p_Sql.AppendLine(" BIKOU2 = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")

            p_Sql.AppendLine(" SIRSK_CD = '" & Com06.Com06_ForSql(PI_BdStruct.SIRSK_CD, False) & "', ")
            p_Sql.AppendLine(" HDATA_NO = " & PI_BdStruct.HDATA_NO & ", ")
            p_Sql.AppendLine(" HTU_NO = '" & Com06.Com06_ForSql(PI_BdStruct.HTU_NO, False) & "', ")
            p_Sql.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            p_Sql.AppendLine(" MEI_MEMO = N'" & Com06.Com06_ForSql(PI_BdStruct.MEI_MEMO, False) & "', ")

            p_Sql.AppendLine(" MNT_PG_ID = 'C22', ")
            p_Sql.AppendLine(" MNT_PC_NM = '" & FK01.gstrTanmatuName & "', ")

            p_Sql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")

            p_Sql.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            p_Sql.AppendLine(" CNTER = (CNTER + 1) ")

            p_Sql.AppendLine("WHERE ")
            ' JMEI_SEQ selects the line, so it must be the value read from the database.
            p_Sql.AppendLine(" JDATA_NO = " & PI_JDataNo & " AND ")
            p_Sql.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & " AND ")
            p_Sql.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' ")


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql.ToString, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データボディの更新に失敗しました。" _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                Exit Try
            Else
                ' The line no longer exists.
                If p_Cnt = 0 Then
                    '更新件数 0件
                    PO_ErrMsg = "更新データがありませんでした。" _
                                & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                    Exit Try
                End If
            End If

            Update_D07_JYU_BD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' D07_JYU_BD データの削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_JMeiSeq">明細SEQ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Delete_D07_JYU_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByRef PO_ErrMsg As String, _
                                      Optional PI_JMeiSeq As Integer = -1) As Integer


        ' Deletes one line when PI_JMeiSeq is given, or every line of the slip with the -1
        ' default. Zero deleted rows still returns 0.
        Delete_D07_JYU_BD = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As String

        Try

            PO_ErrMsg = ""

            '削除用SQL作成
            p_Sql = ""
            p_Sql &= "DELETE FROM D07_JYU_BD "
            p_Sql &= "WHERE "
            p_Sql &= " JDATA_NO = " & PI_JDataNo & " AND "
            ' -1 drops the JMEI_SEQ condition, widening the delete to all lines of the slip.
            If PI_JMeiSeq <> -1 Then
                p_Sql &= " JMEI_SEQ = " & PI_JMeiSeq & " AND "
            End If

            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                ' The message names the single line, or all lines when no SEQ was given.
                If PI_JMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て])"
                End If
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データボディの更新に失敗しました。"
                If PI_JMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg _
                            & vbNewLine & "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て])"
                End If
                Exit Try
            Else
            End If

            Delete_D07_JYU_BD = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D08_JYU_SYUKKA 削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd"></param>
    ''' <param name="PI_JDataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Delete_D08_JYU_SYUKKA_All(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_JDataNo As Integer, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Deletes all D08 shipment rows of the slip; zero rows still returns 0.
        Delete_D08_JYU_SYUKKA_All = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As String

        Try

            PO_ErrMsg = ""

            '削除用SQL作成
            p_Sql = ""
            p_Sql &= "DELETE FROM D08_JYU_SYUKKA "
            p_Sql &= "WHERE "
            p_Sql &= " JDATA_NO = " & PI_JDataNo & " AND "

            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbNewLine & "(受注出荷履歴　データNo[" & PI_JDataNo & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注出荷履歴の更新に失敗しました。" _
                            & vbNewLine & "(受注出荷履歴　データNo[" & PI_JDataNo & "])"
                Exit Try
            Else
            End If

            Delete_D08_JYU_SYUKKA_All = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' DR06_JYU_HDログ登録処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Insert_DR06_JYU_HD_LOG(ByVal PI_KaisyaCd As String, _
                                           ByVal PI_JDataNo As Integer, _
                                           ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                           ByVal PI_MntYmd As String, _
                                           ByRef PO_ErrMsg As String) As Integer


        ' Copies the current D06 row into DR06_JYU_HD_LOG with INSERT ... SELECT, so the header
        ' must still exist. LOG_FL gets PI_LogKbn and MNT_YMD/CHG_YMD get PI_MntYmd, while
        ' TRK_YMD, TOTAL_KIN, LINE_CNT and CNTER are copied. A missing header copies nothing and
        ' still returns 0.
        Insert_DR06_JYU_HD_LOG = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As New System.Text.StringBuilder(1000)

        Try

            PO_ErrMsg = ""

            '登録用SQL作成
            p_Sql.Length = 0
            p_Sql.AppendLine("INSERT INTO DR06_JYU_HD_LOG (")
            p_Sql.AppendLine(" KAISYA_CD, ")
            p_Sql.AppendLine(" JDATA_NO, ")
            p_Sql.AppendLine(" JYU_NO, ")
            p_Sql.AppendLine(" MDATA_NO, ")
            p_Sql.AppendLine(" MIT_NO, ")
            p_Sql.AppendLine(" SETL_YMD, ")
            p_Sql.AppendLine(" DEN_YMD, ")
            p_Sql.AppendLine(" SIYO_NITTEI, ")
            p_Sql.AppendLine(" START_YMD, ")
            p_Sql.AppendLine(" KIKAN_END_YMD, ")

            p_Sql.AppendLine(" HAIT_YMD, ")
            p_Sql.AppendLine(" HAIT_TIME, ")
            p_Sql.AppendLine(" HAIT_KBN, ")
            p_Sql.AppendLine(" HAIT_JOKEN, ")
            p_Sql.AppendLine(" END_YMD, ")
            p_Sql.AppendLine(" HENK_TIME, ")
            p_Sql.AppendLine(" HENK_KBN, ")
            p_Sql.AppendLine(" HENK_JOKEN, ")

            p_Sql.AppendLine(" KIKAN, ")
            p_Sql.AppendLine(" TIKU_CD, ")
            p_Sql.AppendLine(" TOKSK_TNO, ")

            p_Sql.AppendLine(" SEQSK_CD, ")
            p_Sql.AppendLine(" TOKSK_CD, ")
            p_Sql.AppendLine(" TOKSK_NM1, ")
            p_Sql.AppendLine(" TOKSK_NM2, ")
            p_Sql.AppendLine(" GOTANTOU, ")
            p_Sql.AppendLine(" SIME_TYPE, ")
            p_Sql.AppendLine(" GENKAKE_FL, ")
            p_Sql.AppendLine(" TAX_PROC_FL, ")

            p_Sql.AppendLine(" TAN_CD, ")
            p_Sql.AppendLine(" BUKA_CD, ")
            p_Sql.AppendLine(" JIGYOU_CD, ")

            p_Sql.AppendLine(" KENMEI, ")

            p_Sql.AppendLine(" NOUNYU_CD, ")
            p_Sql.AppendLine(" NOUNYU_NM1, ")
            p_Sql.AppendLine(" NOUNYU_NM2, ")

            p_Sql.AppendLine(" POST_NO, ")
            p_Sql.AppendLine(" ADR1, ")
            p_Sql.AppendLine(" ADR2, ")
            p_Sql.AppendLine(" TELNO, ")

            p_Sql.AppendLine(" TEKI_CD, ")
            p_Sql.AppendLine(" TEKI_NM1, ")
            p_Sql.AppendLine(" TEKI_NM2, ")

            p_Sql.AppendLine(" MEMO, ")

            p_Sql.AppendLine(" FILE_PATH, ")


            p_Sql.AppendLine(" TORIHIKI_HOU, ")
            p_Sql.AppendLine(" SIHARAI_CD, ")
            p_Sql.AppendLine(" MOKUTEKI_CD, ")

            p_Sql.AppendLine(" CHECK_FL, ")
            p_Sql.AppendLine(" DENHA_FL, ")
            p_Sql.AppendLine(" IMPORT_FL, ")
            p_Sql.AppendLine(" LOG_FL, ")
            p_Sql.AppendLine(" TOTAL_KIN, ")
            p_Sql.AppendLine(" LINE_CNT, ")
            p_Sql.AppendLine(" MNT_PG_ID, ")
            p_Sql.AppendLine(" MNT_PC_NM, ")

            p_Sql.AppendLine(" TRK_YMD, ")
            p_Sql.AppendLine(" MNT_YMD, ")
            p_Sql.AppendLine(" CHG_YMD, ")

            p_Sql.AppendLine(" INPMAN, ")
            p_Sql.AppendLine(" CNTER ")

            p_Sql.AppendLine(") ")

            p_Sql.AppendLine("SELECT ")
            p_Sql.AppendLine(" JH.KAISYA_CD, ")
            p_Sql.AppendLine(" JH.JDATA_NO, ")
            p_Sql.AppendLine(" JH.JYU_NO, ")
            p_Sql.AppendLine(" JH.MDATA_NO, ")
            p_Sql.AppendLine(" JH.MIT_NO, ")
            p_Sql.AppendLine(" JH.SETL_YMD, ")
            p_Sql.AppendLine(" JH.DEN_YMD, ")

            p_Sql.AppendLine(" JH.SIYO_NITTEI, ")
            p_Sql.AppendLine(" JH.START_YMD, ")
            p_Sql.AppendLine(" JH.KIKAN_END_YMD, ")

            p_Sql.AppendLine(" JH.HAIT_YMD, ")
            p_Sql.AppendLine(" JH.HAIT_TIME, ")
            p_Sql.AppendLine(" JH.HAIT_KBN, ")
            p_Sql.AppendLine(" JH.HAIT_JOKEN, ")

            p_Sql.AppendLine(" JH.END_YMD, ")
            p_Sql.AppendLine(" JH.HENK_TIME, ")
            p_Sql.AppendLine(" JH.HENK_KBN, ")
            p_Sql.AppendLine(" JH.HENK_JOKEN, ")

            p_Sql.AppendLine(" JH.KIKAN, ")
            p_Sql.AppendLine(" JH.TIKU_CD, ")
            p_Sql.AppendLine(" JH.TOKSK_TNO, ")

            p_Sql.AppendLine(" JH.SEQSK_CD, ")
            p_Sql.AppendLine(" JH.TOKSK_CD, ")
            p_Sql.AppendLine(" JH.TOKSK_NM1, ")
            p_Sql.AppendLine(" JH.TOKSK_NM2, ")
            p_Sql.AppendLine(" JH.GOTANTOU, ")
            p_Sql.AppendLine(" JH.SIME_TYPE, ")
            p_Sql.AppendLine(" JH.GENKAKE_FL, ")
            p_Sql.AppendLine(" JH.TAX_PROC_FL, ")

            p_Sql.AppendLine(" JH.TAN_CD, ")
            p_Sql.AppendLine(" JH.BUKA_CD, ")
            p_Sql.AppendLine(" JH.JIGYOU_CD, ")

            p_Sql.AppendLine(" JH.KENMEI, ")

            p_Sql.AppendLine(" JH.NOUNYU_CD, ")
            p_Sql.AppendLine(" JH.NOUNYU_NM1, ")
            p_Sql.AppendLine(" JH.NOUNYU_NM2, ")

            p_Sql.AppendLine(" JH.POST_NO, ")
            p_Sql.AppendLine(" JH.ADR1, ")
            p_Sql.AppendLine(" JH.ADR2, ")
            p_Sql.AppendLine(" JH.TELNO, ")

            p_Sql.AppendLine(" JH.TEKI_CD, ")
            p_Sql.AppendLine(" JH.TEKI_NM1, ")
            p_Sql.AppendLine(" JH.TEKI_NM2, ")

            p_Sql.AppendLine(" JH.MEMO, ")

            p_Sql.AppendLine(" JH.FILE_PATH, ")

            p_Sql.AppendLine(" JH.TORIHIKI_HOU, ")
            p_Sql.AppendLine(" JH.SIHARAI_CD, ")
            p_Sql.AppendLine(" JH.MOKUTEKI_CD, ")

            p_Sql.AppendLine(" JH.CHECK_FL, ")
            p_Sql.AppendLine(" JH.DENHA_FL, ")
            p_Sql.AppendLine(" IMPORT_FL, ")
            ' The log kind enum value is written as a quoted literal.
            p_Sql.AppendLine(" '" & PI_LogKbn & "', ")
            p_Sql.AppendLine(" JH.TOTAL_KIN, ")
            p_Sql.AppendLine(" JH.LINE_CNT, ")
            p_Sql.AppendLine(" 'C22', ")
            p_Sql.AppendLine(" '" & FK01.gstrTanmatuName & "', ")

            p_Sql.AppendLine(" JH.TRK_YMD, ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")

            ' For Delete the logged-in user is recorded; for Insert and Update the row's own
            ' INPMAN is kept.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                p_Sql.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                p_Sql.AppendLine(" JH.INPMAN, ")
            End If

            p_Sql.AppendLine(" JH.CNTER ")

            p_Sql.AppendLine("FROM ")
            p_Sql.AppendLine(" D06_JYU_HD AS JH ")
            p_Sql.AppendLine("WHERE ")
            p_Sql.AppendLine(" JH.JDATA_NO = " & PI_JDataNo & " AND ")
            p_Sql.AppendLine(" JH.KAISYA_CD = '" & PI_KaisyaCd & "' ")


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql.ToString, p_Cnt)
            If r = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbNewLine & "(受注履歴データヘッダ　データNo[" & PI_JDataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            ElseIf r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbNewLine & "(受注履歴データヘッダ　データNo[" & PI_JDataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注履歴データヘッダの追加に失敗しました。" _
                            & vbNewLine & "(受注履歴データヘッダ　データNo[" & PI_JDataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            Else
            End If

            Insert_DR06_JYU_HD_LOG = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' DR07_JYU_BD_LOG登録処理（全て）
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Insert_DR07_JYU_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_JDataNo As Integer, _
                                               ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer


        ' Same copy for every D07 line of the slip into DR07_JYU_BD_LOG. Here MNT_PG_ID and
        ' MNT_PC_NM come from the line rows themselves. A slip without lines copies nothing and
        ' returns 0.
        Insert_DR07_JYU_BD_LOG_All = -255

        Dim r As Com01Def.Com01Err
        Dim p_Cnt As Integer
        Dim p_Sql As New System.Text.StringBuilder(1000)

        Try

            PO_ErrMsg = ""

            '登録用SQL作成
            p_Sql.Length = 0
            p_Sql.AppendLine("INSERT INTO DR07_JYU_BD_LOG (")
            p_Sql.AppendLine(" KAISYA_CD, ")
            p_Sql.AppendLine(" JDATA_NO, ")
            p_Sql.AppendLine(" JYU_NO, ")
            p_Sql.AppendLine(" JMEI_SEQ, ")
            p_Sql.AppendLine(" LINE_NO, ")
            p_Sql.AppendLine(" MDATA_NO, ")
            p_Sql.AppendLine(" MIT_NO, ")
            p_Sql.AppendLine(" DENKU_CD, ")
            p_Sql.AppendLine(" SYUKKA_FL, ")
            p_Sql.AppendLine(" SOUKO_CD, ")

            p_Sql.AppendLine(" HIN_CD, ")
            p_Sql.AppendLine(" HIN_NM1, ")
            p_Sql.AppendLine(" KIKAKU, ")

            p_Sql.AppendLine(" HIN_SYU_CD, ")
            p_Sql.AppendLine(" KOUSEIHIN_FL, ")
            p_Sql.AppendLine(" SET_JMEI_SEQ, ")
            p_Sql.AppendLine(" KOUSEI_SUR, ")

            p_Sql.AppendLine(" SET_OYAKO_FL, ")

            p_Sql.AppendLine(" KAZEI_CD, ")
            p_Sql.AppendLine(" ZEIRIT, ")

            p_Sql.AppendLine(" SUR, ")
            p_Sql.AppendLine(" TANI_NM, ")
            p_Sql.AppendLine(" TANKA, ")
            p_Sql.AppendLine(" KIN, ")
            p_Sql.AppendLine(" ZEIOFF, ")
            p_Sql.AppendLine(" ZEI, ")
            p_Sql.AppendLine(" IKKATUZEI, ")

            p_Sql.AppendLine(" GENTANKA, ")
            p_Sql.AppendLine(" GENKA, ")
            p_Sql.AppendLine(" GEN_ZEIOFF, ")
            p_Sql.AppendLine(" GEN_ZEI, ")

            p_Sql.AppendLine(" MEI_START_YMD, ")
            p_Sql.AppendLine(" MEI_END_YMD, ")

            p_Sql.AppendLine(" KIKAN, ")

            p_Sql.AppendLine(" BIKOU, ")
            p_Sql.AppendLine(" BIKOU2, ")

            p_Sql.AppendLine(" SIRSK_CD, ")
            p_Sql.AppendLine(" HDATA_NO, ")
            p_Sql.AppendLine(" HTU_NO, ")
            p_Sql.AppendLine(" CHECK_MK, ")
            p_Sql.AppendLine(" MEI_MEMO, ")

            p_Sql.AppendLine(" MNT_PG_ID, ")
            p_Sql.AppendLine(" MNT_PC_NM, ")

            p_Sql.AppendLine(" TRK_YMD, ")
            p_Sql.AppendLine(" MNT_YMD, ")
            p_Sql.AppendLine(" CHG_YMD, ")

            p_Sql.AppendLine(" INPMAN, ")
            p_Sql.AppendLine(" CNTER ")

            p_Sql.AppendLine(") ")

            p_Sql.AppendLine("SELECT ")
            p_Sql.AppendLine(" JB.KAISYA_CD, ")
            p_Sql.AppendLine(" JB.JDATA_NO, ")
            p_Sql.AppendLine(" JB.JYU_NO, ")
            p_Sql.AppendLine(" JB.JMEI_SEQ, ")
            p_Sql.AppendLine(" JB.LINE_NO, ")
            p_Sql.AppendLine(" JB.MDATA_NO, ")
            p_Sql.AppendLine(" JB.MIT_NO, ")
            p_Sql.AppendLine(" JB.DENKU_CD, ")
            p_Sql.AppendLine(" JB.SYUKKA_FL, ")
            p_Sql.AppendLine(" JB.SOUKO_CD, ")

            p_Sql.AppendLine(" JB.HIN_CD, ")
            p_Sql.AppendLine(" JB.HIN_NM1, ")
            p_Sql.AppendLine(" JB.KIKAKU, ")

            p_Sql.AppendLine(" JB.HIN_SYU_CD, ")
            p_Sql.AppendLine(" JB.KOUSEIHIN_FL, ")
            p_Sql.AppendLine(" JB.SET_JMEI_SEQ, ")
            p_Sql.AppendLine(" JB.KOUSEI_SUR, ")

            p_Sql.AppendLine(" JB.SET_OYAKO_FL, ")

            p_Sql.AppendLine(" JB.KAZEI_CD, ")
            p_Sql.AppendLine(" JB.ZEIRIT, ")

            p_Sql.AppendLine(" JB.SUR, ")
            p_Sql.AppendLine(" JB.TANI_NM, ")
            p_Sql.AppendLine(" JB.TANKA, ")
            p_Sql.AppendLine(" JB.KIN, ")
            p_Sql.AppendLine(" JB.ZEIOFF, ")
            p_Sql.AppendLine(" JB.ZEI, ")
            p_Sql.AppendLine(" JB.IKKATUZEI, ")

            p_Sql.AppendLine(" JB.GENTANKA, ")
            p_Sql.AppendLine(" JB.GENKA, ")
            p_Sql.AppendLine(" JB.GEN_ZEIOFF, ")
            p_Sql.AppendLine(" JB.GEN_ZEI, ")

            p_Sql.AppendLine(" JB.MEI_START_YMD, ")
            p_Sql.AppendLine(" JB.MEI_END_YMD, ")

            p_Sql.AppendLine(" JB.KIKAN, ")

            p_Sql.AppendLine(" JB.BIKOU, ")
            p_Sql.AppendLine(" JB.BIKOU2, ")

            p_Sql.AppendLine(" JB.SIRSK_CD, ")
            p_Sql.AppendLine(" JB.HDATA_NO, ")
            p_Sql.AppendLine(" JB.HTU_NO, ")
            p_Sql.AppendLine(" JB.CHECK_MK, ")
            p_Sql.AppendLine(" JB.MEI_MEMO, ")

            p_Sql.AppendLine(" JB.MNT_PG_ID, ")
            p_Sql.AppendLine(" JB.MNT_PC_NM, ")

            p_Sql.AppendLine(" JB.TRK_YMD, ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")
            p_Sql.AppendLine(" '" & PI_MntYmd & "', ")

            ' Same INPMAN rule as in the header log.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                p_Sql.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                p_Sql.AppendLine(" JB.INPMAN, ")
            End If

            p_Sql.AppendLine(" JB.CNTER ")

            p_Sql.AppendLine("FROM ")
            p_Sql.AppendLine(" D07_JYU_BD AS JB ")
            p_Sql.AppendLine("WHERE ")
            p_Sql.AppendLine(" JB.JDATA_NO = " & PI_JDataNo & " AND ")
            p_Sql.AppendLine(" JB.KAISYA_CD = '" & PI_KaisyaCd & "' ")


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql.ToString, p_Cnt)
            If r = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbNewLine & "(受注履歴データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            ElseIf r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbNewLine & "(受注履歴データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注履歴データボディの追加に失敗しました。" _
                            & vbNewLine & "(受注履歴データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            Else
            End If

            Insert_DR07_JYU_BD_LOG_All = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D91_HAISO 削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Delete_D91_HAISO(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_JDataNo As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer


        ' Deletes the slip's D91_HAISO rows, where DATA_NO is the JDATA_NO and DEN_BNR_CD is '4'
        ' (the value passed to FK01_GetSaiban on insert). Zero rows still returns 0.
        Delete_D91_HAISO = -255

        Dim p_Sql As String
        Dim p_Cnt As Integer
        Dim r As Com01Def.Com01Err


        Try

            PO_ErrMsg = ""

            '削除用SQL作成
            p_Sql = ""
            p_Sql &= "DELETE FROM D91_HAISO "
            p_Sql &= "WHERE "
            p_Sql &= " DEN_BNR_CD = '4' AND "

            p_Sql &= " DATA_NO = " & PI_JDataNo & " AND "
            p_Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg _
                            & vbNewLine & "(配送データ(受注)　データNo[" & PI_JDataNo & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "配送データの削除に失敗しました。"
                PO_ErrMsg = PO_ErrMsg _
                            & vbNewLine & "(配送データ(受注)　データNo[" & PI_JDataNo & "])"
                Exit Try
            Else
            End If

            Delete_D91_HAISO = 0


            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' M33_NOUNYUSAKI 納入先マスタのHINDO 更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_NounyuCd">納入先コード</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''    0  :正常終了
    '''  -255 :エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Update_M33_NOUNYUSAKI(ByVal PI_KaisyaCd As String, _
                                          ByVal PI_NounyuCd As String, _
                                          ByVal PI_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer

        ' Adds 1 to HINDO and CNTER of the delivery destination. Zero updated rows still returns
        ' 0, so a code missing from M33 does not fail the save.
        Update_M33_NOUNYUSAKI = -255

        Dim p_Sql As String
        Dim p_Cnt As Integer
        Dim r As Com01Def.Com01Err


        Try

            PO_ErrMsg = ""

            '更新用SQL作成
            p_Sql = ""
            p_Sql &= "UPDATE M33_NOUNYUSAKI SET "
            ' Incremented in SQL, so concurrent saves each add 1 without reading the value first.
            p_Sql &= " HINDO = (HINDO + 1), "
            p_Sql &= " CNTER = (CNTER + 1) "
            p_Sql &= "WHERE "
            p_Sql &= " NOUNYU_CD = '" & Com06.Com06_ForSql(PI_NounyuCd, False) & "' AND "
            p_Sql &= " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "


            '-- 更新実行
            r = Me.m_Com01.RunSql(p_Sql, p_Cnt)
            If r = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                             & vbNewLine & "(納入先マスタ　納入先コード[" & PI_NounyuCd & "])"
                Exit Try
            ElseIf r <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "納入先マスタの更新に失敗しました。" _
                             & vbNewLine & "(納入先マスタ　納入先コード[" & PI_NounyuCd & "])"
                Exit Try
            Else
            End If

            Update_M33_NOUNYUSAKI = 0


            Exit Try

        Catch ex As Exception

            Dim st As New StackFrame(0)
            '汎用エラー内容設定
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        End Try

    End Function

#End Region

#End Region

#Region "メンバー"

    ''' <summary>
    ''' Search conditions for GetDenpyoLst and MakeSqlRead, initialized in the constructor. Callers
    ''' set it before GetDenpyoLst; GetOneDenpyo overwrites it.
    ''' </summary>
    Public m_Joken As gtypSearch

#End Region
End Class
