' Declares the record structures used to hold a header with its list of detail lines, a
' search-parameter set, private helpers and two enums, plus two routines that run single UPDATE
' statements through m_Com01. Each structure has an Initialize that puts every field it resets
' into a known starting state, and the header and detail types add a Clone. The header owns its
' detail lines through the Bd list, and header Clone deep-copies that list so a copy and its
' source can be edited apart. Both update routines build SQL by string concatenation, doubling
' single quotes in their text parameters, and report failure through a -255 return plus a message
' out-parameter.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CLS_D11_Uri

#Region "構造体定義（売上データ）"
    ''' <summary>
    ''' Header record. The plain fields mirror database columns, the M32_/M09_ and CNTER_ fields
    ''' carry values read from related tables, and Bd holds the detail lines. Because this is a
    ''' Structure, assigning it copies every field but the Bd list is shared by reference, so use
    ''' Clone when an independent copy is needed.
    ''' </summary>
    Public Structure gtypUriHd
        Dim KAISYA_CD As String               '会社コード
        Dim DATA_NO As Integer                  'データ番号
        Dim SETL_YMD As String                '決算年月
        Dim MON_SIMYMD As String                '月締日
        Dim DEN_YMD As String                 '伝票日付
        Dim SIYO_NITTEI As String             '使用日程
        Dim START_YMD As String               '開始日
        Dim KIKAN_END_YMD As String           '期間終了日
        Dim HAIT_YMD As String                '配達日
        Dim HAIT_TIME As String               '配達時間
        Dim HAIT_KBN As String                '配達時間区分
        Dim HAIT_JOKEN As String              '配達時間条件
        Dim END_YMD As String                 '終了日
        Dim HENK_TIME As String               '返却時間
        Dim HENK_KBN As String                '返却時間区分
        Dim HENK_JOKEN As String              '返却時間条件
        Dim KIKAN As String                   '期間
        Dim TIKU_CD As String                 '地区コード
        Dim DEN_NO As Integer                   '伝票№（99999999=自動採番）
        Dim SEQSK_CD As String                '請求先コード
        Dim TOKSK_CD As String                '得意先コード
        Dim TOKSK_NM1 As String               '得意先名1
        Dim TOKSK_NM2 As String               '得意先名2
        Dim UNSOU_CD As String                '運送業者コード
        Dim SOUFU_CD As String                '送付書コード
        Dim KOSUU As Integer                    '個数
        Dim MAISUU As Integer                   '枚数
        Dim GOTANTOU As String                '御担当
        Dim SIME_TYPE As FKDef.genmSimeType         '締処理タイプ
        Dim GENKAKE_FL As FKDef.genmGenKakeFl       '現金/掛売フラグ
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl      '消費税処理区分
        Dim JDATA_NO As Integer                 'データ№
        Dim JYU_NO As String                  '受注№
        Dim TOKSK_TNO As String               '得意先担№
        Dim TAN_CD As String                  '担当者コード
        Dim BUKA_CD As String                 '部課コード
        Dim JIGYOU_CD As String               '事業所コード
        Dim KENMEI As String                  '件名
        Dim NOUNYU_CD As String               '納入先コード
        Dim NOUNYU_NM1 As String              '納入先名1
        Dim NOUNYU_NM2 As String              '納入先名2
        Dim POST_NO As String                 '郵便番号
        Dim ADR1 As String                    '住所1
        Dim ADR2 As String                    '住所2
        Dim TELNO As String                   '電話番号
        Dim SIME_YMD As String                '締処理日付
        Dim KAISYU_YMD As String              '回収予定日
        Dim KEIJO_FL As FKDef.genmKeijoFl           '計上フラグ
        Dim TEKI_CD As String                 '摘要コード
        Dim TEKI_NM1 As String                '摘要名1
        Dim TEKI_NM2 As String                '摘要名2
        Dim MEMO As String                    'メモ
        Dim TORIHIKI_HOU As String            '取引方法
        Dim SIHARAI_CD As String              '支払コード
        Dim MOKUTEKI_CD As String             '目的コード
        Dim CHECK_FL As Integer                 'チェックフラグ
        Dim DEN_FL As Integer                   '伝票発行フラグ
        Dim OKURI_FL As Integer                 '送付書発行フラグ
        Dim RABEL_FL As Integer                 'ラベル発行不要フラグ
        Dim BATCH_JYU_RELAY_FL As Integer       'バッチ受注連動フラグ
        Dim TENSO_FL As FKDef.genmTensoFl           '転送ステータス=かんたん決算
        Dim SEIQ_FL As Integer                  '請求発行済フラグ
        Dim SYUKKA_KENPIN_FL As FKDef.genmSyukkaKenpinFl '出荷検品フラグ
        Dim IMPORT_FL As Integer                'インポートフラグ
        Dim TRK_YMD As String                 '登録年月日
        Dim MNT_YMD As String                 '最終変更年月日
        Dim CHG_YMD As String                 '最終変更年月日
        Dim INPMAN As String                  '入力者ID
        Dim CNTER As Integer                    'カウンタ
        Dim CNTER_Jyu As Integer                '受注CNTER

        Dim M27_TAN_CD As String        '（M27：受注日計情報）担当者コード
        Dim M32_TAN_CD As String        '顧客マスタの担当者コード

        Dim KNG_HSU_FL As FKDef.genmKngHsuFl        '[M09_KAISYA]金額端数処理区分
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl        '[M09_KAISYA]消費税端数処理区分
        Dim CNTER_Tok As Integer        '（M32）得意先カウンタ

        ''' <summary>
        ''' Reference-type member: a plain assignment of the header leaves both copies pointing at
        ''' one list. It is Nothing until Initialize runs, and Clone reads Bd.Count, so Initialize
        ''' must be called before Clone.
        ''' </summary>
        Dim Bd As List(Of gtypUriBd)    '明細レコード
        ''' <summary>
        ''' Holds a pending action as an enmKouSiji value. Initialize resets it to Skip, which is
        ''' also the enum's zero value, so a header that was never initialized reads Skip too.
        ''' </summary>
        Dim KousinSiji As enmKouSiji

        '表示用(WK)
        Dim TIKU_NM As String               '地区コード
        Dim TOKSK_RM As String              '得意先略名         <D02_TOKUI>
        Dim M32_POST_NO As String                   '郵便番号  M32_TOKSK.(POST_NO1 + POST_NO2)          M32_TOKSK
        Dim M32_ADR1 As String                      '住所1     M32_TOKSK.ADR1                               M32_TOKSK
        Dim M32_ADR2 As String                      '住所2     M32_TOKSK.ADR2                               M32_TOKSK
        Dim M32_TELNO As String             'M32_TOKSK.TEL_NO 
        Dim TAN_RM As String                '担当者略名         <M27_TANTO>
        Dim JIGYOU_RM As String             '事業所略名         <M08_JIGYO>
        Dim INPMAN_RM As String             '入力者略名         <M25_USER>

        '受注情報更新用
        Dim Max_MEI_SEQ As Integer      '最大[No.]：M31_JYUTYU.[明細_SEQ]

        ''' <summary>
        ''' Holds one of the enmAutoMakeKaisyuYotei choices. Initialize sets it to None (0), the
        ''' same as the field's default value.
        ''' </summary>
        Dim AutoMake_KaisyuYoteiData As enmAutoMakeKaisyuYotei
        ''' <summary>
        ''' Decimal amount that sits beside AutoMake_KaisyuYoteiData. Initialize assigns Nothing,
        ''' which for a Decimal is 0D, not a missing value.
        ''' </summary>
        Dim GokeiKin_for_KaisyuYoteiData As Decimal

        '売上情報更新時の関連レコード作成時のDefault値を渡すためのデータ
        Dim KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu
        ''' <summary>
        ''' Resets every header field to its starting value. Strings become "", numbers 0 and the
        ''' counter fields -1, and each FKDef enum field gets a fixed member. Bd gets a new empty
        ''' list, so calling this on a header that shares a list with another copy detaches it
        ''' without clearing the other copy's lines.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
            Me.DEN_YMD = ""
            Me.SIYO_NITTEI = ""
            Me.START_YMD = ""
            Me.KIKAN_END_YMD = ""
            Me.HAIT_YMD = ""
            Me.HAIT_TIME = ""
            Me.HAIT_KBN = ""
            Me.HAIT_JOKEN = ""
            Me.END_YMD = ""
            Me.HENK_TIME = ""
            Me.HENK_KBN = ""
            Me.HENK_JOKEN = ""
            Me.KIKAN = ""
            Me.TIKU_CD = ""
            Me.DEN_NO = 0
            Me.SEQSK_CD = ""
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.UNSOU_CD = ""
            Me.SOUFU_CD = ""
            Me.KOSUU = 0
            Me.MAISUU = 0
            Me.GOTANTOU = ""
            Me.SIME_TYPE = FKDef.genmSimeType.Tuki
            Me.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.TOKSK_TNO = ""
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.KENMEI = ""
            Me.NOUNYU_CD = ""
            Me.NOUNYU_NM1 = ""
            Me.NOUNYU_NM2 = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
            Me.SIME_YMD = ""
            Me.KAISYU_YMD = ""
            Me.KEIJO_FL = FKDef.genmKeijoFl.Mi
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            Me.MEMO = ""
            Me.TORIHIKI_HOU = ""
            Me.SIHARAI_CD = ""
            Me.MOKUTEKI_CD = ""
            Me.CHECK_FL = 0
            Me.DEN_FL = 0
            Me.OKURI_FL = 0
            Me.RABEL_FL = 0
            Me.BATCH_JYU_RELAY_FL = 0
            Me.TENSO_FL = FKDef.genmTensoFl.Mi
            Me.SEIQ_FL = 0
            Me.SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.Mi
            Me.IMPORT_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' CNTER, CNTER_Jyu and CNTER_Tok start at -1 rather than 0. That keeps a freshly
            ' initialized record apart from one whose counter was loaded as 0.
            Me.CNTER = -1
            Me.CNTER_Jyu = -1

            Me.M27_TAN_CD = ""
            Me.M32_TAN_CD = ""
            Me.KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            Me.TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Me.CNTER_Tok = -1

            ' A new list is allocated here. The following Clear acts on the new list, so it has no
            ' effect on any list held before.
            Me.Bd = New List(Of gtypUriBd)
            Me.Bd.Clear()

            Me.KousinSiji = enmKouSiji.Skip

            '表示用(WK)
            Me.TIKU_NM = ""
            Me.TOKSK_RM = ""
            Me.M32_POST_NO = ""
            Me.M32_ADR1 = ""
            Me.M32_ADR2 = ""
            Me.M32_TELNO = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""

            'ＤＢアップデート用
            Me.Max_MEI_SEQ = 0              '最大[No.]：M31_JYUTYU.[明細_SEQ]

            Me.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.None
            ' Nothing assigned to a Decimal field stores 0D.
            Me.GokeiKin_for_KaisyuYoteiData = Nothing

            ' KaisyuMstRec is a structure field of Me, so this call resets the header's own nested
            ' record in place rather than a temporary copy.
            KaisyuMstRec.Initialize()

        End Sub

        ''' <summary>
        ''' Returns a copy whose Bd is a new list of cloned detail lines. It also replaces the
        ''' source's own Bd with a second fresh list of clones. Example: with three lines in Bd, six
        ''' detail Clone calls run, and the source and the copy each end up with three lines of
        ''' their own. Any other variable still holding the old list keeps it unchanged.
        ''' </summary>
        Public Function Clone() As gtypUriHd
            ' MemberwiseClone boxes this structure and copies the box, so S receives every field
            ' value, but S.Bd still points at the source's list until it is reassigned below.
            Dim S As gtypUriHd = CType(Me.MemberwiseClone, gtypUriHd)
            Dim WK_Bd As List(Of gtypUriBd) = New List(Of gtypUriBd)
            Dim WK_S_Bd As List(Of gtypUriBd) = New List(Of gtypUriBd)

            ' Each detail is cloned twice so the two headers never share a line. Each clone goes
            ' into its own list, WK_Bd for the source and WK_S_Bd for the copy.
            For i As Integer = 0 To Me.Bd.Count - 1
                WK_Bd.Add(Me.Bd(i).Clone)
                WK_S_Bd.Add(Me.Bd(i).Clone)
            Next
            ' In a Structure method, Me refers to the caller's variable, so this assignment swaps
            ' the caller's list. When Clone is called on a value that is itself a temporary copy,
            ' such as one read from a property, only that temporary's list is replaced.
            Me.Bd = WK_Bd
            S.Bd = WK_S_Bd

            Return S
        End Function
    End Structure


    ''' <summary>
    ''' One detail line of the header. Every field is a string, a number, a Boolean or an FKDef
    ''' type, and none is a list, so Clone needs only a memberwise copy. The fields after CNTER hold
    ''' related-table values such as order quantities, shipment totals, return totals, master names
    ''' and cost prices.
    ''' </summary>
    Public Structure gtypUriBd
        Dim DelChk As Boolean            '削除チェック

        Dim MEI_SEQ As Integer           '明細_SEQ = D01_URIBI.MEI_SEQ
        Dim LINE_NO As Integer           'iLNO　= D01_URIBI.LINE_NO
        Dim DENKU_CD As String           '伝区コード = D01_URIBI.DENKU_CD
        Dim JDATA_NO As Integer          'データNo = D01_URIBI.JDATA_NO
        Dim JYU_NO As String             '受注NO = D01_URIBI.JYU_NO
        Dim CNTER_Jyu As Integer         '[M31_Jyutyu]CNTER
        Dim JMEI_SEQ As Integer          '受注明細SEQ = D01_URIBI.JMEI_SEQ
        Dim JLINE_NO As Integer          '受注LINE_NO = D01_URIBI.JLINE_NO
        Dim SOUKO_CD As String           '倉庫コード = D01_URIBI.SOUKO_CD
        Dim HIN_CD As String             '品名コード　= D01_URIBI.HIN_CD
        Dim HIN_NM1 As String            '品名名１ = D01_URIBI.HIN_NM1
        Dim KIKAKU As String              '規格 = D01_URIBI.KIKAKU
        Dim HIN_SYU_CD As String         '品種コード = D01_URIBI.HIN_SYU_CD
        Dim KOUSEIHIN_FL As FKDef.genmKouseiHinFl         '構成品フラグ = D01_URIBI.KOUSEIHIN_FL
        Dim SET_MEI_SEQ As Integer       'セット明細SEQ = D01_URIBI.SET_MEI_SEQ
        Dim KOUSEI_SUR As Decimal        '構成数量 = D01_URIBI.KOUSEI_SUR
        Dim SET_OYAKO_FL As FKDef.genmSetOyakoFl      'セット親子区分 = D01_URIBI.SET_OYAKO_FL
        Dim KAZEI_CD As String           '課税区分 = D01_URIBI.KAZEI_CD
        Dim ZEIRIT As Integer            '税率 = D01_URIBI.ZEIRIT

        Dim SUR As Decimal               '数量 = D01_URIBI.SUR
        Dim TANI_NM As String            '単位名 = D01_URIBI.TANI_NM
        Dim TANKA As Decimal             '単価 = D01_URIBI.TANKA
        Dim KIN As Decimal               '金額
        Dim ZEIOFF As Decimal               '金額
        Dim ZEI As Decimal                '消費税 = D01_URIBI.ZEI
        Dim IKKATUZEI As Decimal         '一括税計算額 = D01_URIBI.IKKATUZEI
        Dim GENTANKA As Decimal          '原単価 = D01_URIBI.GENTANKA
        Dim GENKA As Decimal             '原価
        Dim GEN_ZEIOFF As Decimal             '原価
        Dim GEN_ZEI As Decimal             '原価

        Dim MEI_START_YMD As String      '明細期間開始日 = D01_URIBI.MEI_START_YMD
        Dim MEI_END_YMD As String        '明細期間終了日 = D01_URIBI.MEI_END_YMD
        Dim KIKAN As String              '期間 = D01_URIBI.KIKAN
        Dim BIKOU As String              '備考 = D01_URIBI.BIKOU
        Dim BIKOU2 As String             '備考２ = D01_URIBI.BIKOU2

        Dim SIRSK_CD As String           '仕入先コード = D01_URIBI.SIRSK_CD
        Dim SIR_DATA_NO As Integer       '仕入データNo = D01_URIBI.SIR_DATA_NO
        Dim CHECK_MK As Integer          '削除 = D01_URIBI.CHECK_MK
        Dim MEI_SYUKKA_KENPIN_FL As FKDef.genmSyukkaKenpinFl  '明細出荷検品フラグ = D01_URIBI.MEI_SYUKKA_KENPIN_FL
        Dim TRK_YMD As String                         '登録年月日
        Dim MNT_YMD As String            '最終変更年月日　D01_URIBI.MNT_YMD
        Dim CHG_YMD As String            '最終変更年月日 = D01_URIBI.CHG_YMD
        Dim INPMAN As String             '入力者ID = D01_URIBI.INPMAN
        Dim CNTER As Integer             'カウンタ = D01_URIBI.CNTER

        Dim JyuSur As Decimal    '[M32_TOKSK].受注数量
        Dim JyuKin As Decimal    '[M32_TOKSK].受注金額
        Dim SYUKKA_FL As FKDef.genmSyukkaFl  '[M31_Jyutyu].出荷状況(出荷_F01)
        Dim SyukkaCnt_Other As Integer        '[M32_TOKSK].出荷件数(出荷)
        Dim SyukkaSur_Other As Decimal        '[M32_TOKSK].出荷数量(出荷)
        Dim SyukkaKin_Other As Decimal        '[M32_TOKSK].出荷数量売上(出荷)

        ''' <summary>
        ''' Only the existing comment describes when this is filled. Initialize resets it to "" as
        ''' the last step.
        ''' </summary>
        Dim SetOyaDenkuCd As String       'LoadPGのみ:セット親の伝区コード

        ''' <summary>
        ''' HENK_YMD_Min, HENK_YMD_Max and HENK_SUR_Total have no counterpart on the header.
        ''' Initialize resets them to "", "" and 0D.
        ''' </summary>
        Dim HENK_YMD_Min As String
        Dim HENK_YMD_Max As String
        Dim HENK_SUR_Total As Decimal

        Dim TANKA_UPD_FL As FKDef.genmTankaUpdFl '単価更新フラグ

        ''' <summary>
        ''' Pending action for this line, separate from the header's own KousinSiji. Initialize
        ''' resets it to Skip.
        ''' </summary>
        Dim KousinSiji As enmKouSiji

        'Hinm用(WK)
        Dim DENKU_RM As String      '伝区略名           <D10_DENKU>
        Dim SOUKO_RM As String      '倉庫略名           <M09_SOUKO>

        Dim Sou_JIGYOU_CD As String             '倉庫マスタの事業所コード [M09_SOUKO]
        Dim Sou_SOUKO_KBN As FKDef.genmSoukoKbn             '倉庫区分 [M09_Souko]

        Dim HIN_SYU_RM As String    '品種略名           <M05_HINSYU>
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr      '品種分類           <M05_HINSYU>
        Dim SIRSK_RM As String      '仕入先略名         <M33_SIRSAKI>
        Dim KAZEI_RM As String      '課税略名           <M07_ZEI>
        Dim Hin_JIGYOU_CD As String             '品目マスタの事業所コード [M14_HIN]
        Dim Hin_KAZEI_URICD As String           '[M14_Hin]課税区分(売上)
        Dim Hin_KAZEI_SIRCD As String           '[M14_Hin]課税区分(仕入)

        Dim Hin_HGEN_TNK_NUKI As Decimal          '品目マスタの販売原価単価 [M14_Hin]
        Dim Hin_HGEN_TNK_NUKI_RENT As Decimal     '品目マスタの販売原価単価[M14_Hin]
        Dim Hin_MESSON_TNK_NUKI As Decimal        '[M14_Hin]名称売上原価単価
        Dim Hin_MESSON_TNK_KOMI As Decimal        '[M14_Hin]名称仕入原価単価(リース以外)
        Dim Hin_TANI_JUR As Decimal               '[M14_Hin]単位重量
        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi       '[M14_Hin]在庫要否
        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou          '[M14_Hin]原価方法

        Dim GenTnk_Standard As Decimal            '[M14_Hin].原価単価_標準
        Dim GenTnk_LastSir As Decimal             '[M14_Hin].原価単価_最終仕入
        Dim GenTnk_SoukoAvg As Decimal            '[M14_Hin].原価単価_倉庫平均

        ''' <summary>
        ''' Resets all detail fields: strings to "", integers to 0, counters to -1, and Decimals
        ''' through Nothing, which stores 0D. Each FKDef enum field gets a fixed member, for example
        ''' MEI_SYUKKA_KENPIN_FL gets NotNeed and Hin_GENKA_HOU gets StandardCost. No field here is
        ''' a reference type, so unlike the header there is nothing to allocate.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False

            Me.MEI_SEQ = 0                                        '明細_SEQ = D01_URIBI.MEI_SEQ
            Me.LINE_NO = 0                                        'LINE_NO = D01_URIBI.LINE_NO
            Me.DENKU_CD = ""                                      '伝区コード = D01_URIBI.DENKU_CD
            Me.JDATA_NO = 0                                       'データNo = D01_URIBI.JDATA_NO
            Me.JYU_NO = ""                                        '伝票NO = D01_URIBI.JYU_NO
            ' CNTER_Jyu and CNTER start at -1, matching the header's counters, so an initialized
            ' line is not confused with one loaded with counter 0.
            Me.CNTER_Jyu = -1                                    '[M31_Jyutyu]CNTER
            Me.JMEI_SEQ = 0                                       '受注明細SEQ = D01_URIBI.JMEI_SEQ
            Me.JLINE_NO = 0                                       '受注LINE_NO = D01_URIBI.JLINE_NO
            Me.SOUKO_CD = ""                                      '倉庫コード = D01_URIBI.SOUKO_CD
            Me.HIN_CD = ""                                        '品名コード = D01_URIBI.HIN_CD
            Me.HIN_NM1 = ""                                       '品名名１ = D01_URIBI.HIN_NM1
            Me.KIKAKU = ""                                         '規格 = D01_URIBI.KIKAKU
            Me.HIN_SYU_CD = ""                                    '品種コード = D01_URIBI.HIN_SYU_CD
            Me.KOUSEIHIN_FL = FKDef.genmKouseiHinFl.Ippan         '構成品フラグ = D01_URIBI.KOUSEIHIN_FL
            Me.SET_MEI_SEQ = 0                                    'セット明細SEQ = D01_URIBI.SET_MEI_SEQ
            ' KOUSEI_SUR, SUR, TANKA and the other Decimal fields set to Nothing all hold 0D
            ' afterwards, so 0 is the only empty marker for amounts and quantities.
            Me.KOUSEI_SUR = Nothing                               '構成数量 = D01_URIBI.KOUSEI_SUR
            Me.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi           'セット親子区分 = D01_URIBI.SET_OYAKO_FL
            Me.KAZEI_CD = ""                                      '課税区分 = D01_URIBI.KAZEI_CD
            Me.ZEIRIT = 0                                         '税率 = D01_URIBI.ZEIRIT

            Me.SUR = Nothing                                      '数量 = D01_URIBI.SUR
            Me.TANI_NM = ""                                       '単位名 = D01_URIBI.TANI_NM
            Me.TANKA = Nothing                                    '単価 = D01_URIBI.TANKA

            Me.KIN = Nothing                                      '金額 = D01_URIBI.KIN
            Me.ZEIOFF = Nothing
            Me.ZEI = Nothing                                      '消費税 = D01_URIBI.ZEI
            Me.IKKATUZEI = Nothing                                '一括税計算額 = D01_URIBI.IKKATUZEI
            Me.GENTANKA = Nothing                                 '原単価 = D01_URIBI.GENTANKA
            Me.GENKA = Nothing                                    '原価
            Me.GEN_ZEIOFF = Nothing                                    '原価
            Me.GEN_ZEI = Nothing                                    '原価

            Me.MEI_START_YMD = ""                                 '明細期間開始日 = D01_URIBI.MEI_START_YMD
            Me.MEI_END_YMD = ""                                   '明細期間終了日 = D01_URIBI.MEI_END_YMD
            Me.KIKAN = ""                                         '期間 = D01_URIBI.KIKAN
            Me.BIKOU = ""                                         '備考 = D01_URIBI.BIKOU
            Me.BIKOU2 = ""                                        '備考２ = D01_URIBI.BIKOU2

            Me.SIRSK_CD = ""                                      '仕入先コード = D01_URIBI.SIRSK_CD
            Me.SIR_DATA_NO = 0                                    '仕入データNo = D01_URIBI.SIR_DATA_NO
            Me.CHECK_MK = 0                                       '削除 = D01_URIBI.CHECK_MK
            Me.MEI_SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.NotNeed    '明細出荷検品フラグ = D01_URIBI.MEI_SYUKKA_KENPIN_FL
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""                                     '最終変更年月日　D01_URIBI.MNT_YMD
            Me.CHG_YMD = ""                                       '最終変更年月日 = D01_URIBI.CHG_YMD
            Me.INPMAN = ""                                        '入力者ID = D01_URIBI.INPMAN
            Me.CNTER = -1                                         'カウンタ = D01_URIBI.CNTER

            Me.JyuSur = Nothing    '[M32_TOKSK].受注数量
            Me.JyuKin = Nothing    '[M32_TOKSK].受注金額
            Me.SYUKKA_FL = FKDef.genmSyukkaFl.Mi  '[M32_TOKSK].出荷状況(出荷_F01)
            Me.SyukkaCnt_Other = 0        '[M32_TOKSK].出荷件数(出荷)
            Me.SyukkaSur_Other = Nothing        '[M32_TOKSK].出荷数量(出荷)
            Me.SyukkaKin_Other = Nothing        '[M32_TOKSK].出荷数量売上(出荷)

            Me.HENK_YMD_Min = ""
            Me.HENK_YMD_Max = ""
            Me.HENK_SUR_Total = Nothing

            Me.TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi

            Me.KousinSiji = enmKouSiji.Skip

            'Hinm用(WK)
            Me.DENKU_RM = ""                                     '伝区略名           <D10_DENKU>
            Me.SOUKO_RM = ""                                     '倉庫略名           <M09_SOUKO>

            Me.Sou_JIGYOU_CD = ""                                '[M09_SOUKO]事業所コード
            Me.Sou_SOUKO_KBN = FKDef.genmSoukoKbn.Jisya         '倉庫区分 [M09_SOUko]

            Me.HIN_SYU_RM = ""                                   '品種略名           <M05_HINSYU>
            Me.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai                      '品種分類           <M05_HINSYU>
            Me.SIRSK_RM = ""                                     '仕入先略名         <M33_SIRSAKI>
            Me.KAZEI_RM = ""                                     '課税略名           <M07_ZEI>

            Me.Hin_JIGYOU_CD = ""                                '品目マスタの事業所コード [M14_Hin]
            Me.Hin_KAZEI_URICD = ""                              '[M14_Hin]課税区分(売上)
            Me.Hin_KAZEI_SIRCD = ""                              '[M14_Hin]課税区分(仕入)
            Me.Hin_HGEN_TNK_NUKI = Nothing                         '[M14_Hin]販売原価単価
            Me.Hin_HGEN_TNK_NUKI_RENT = Nothing                    '[M14_Hin]販売原価単価(リース)
            Me.Hin_MESSON_TNK_NUKI = Nothing                       '[M14_Hin]名称売上原価単価
            Me.Hin_MESSON_TNK_KOMI = Nothing                       '[M14_Hin]名称仕入原価単価
            Me.Hin_TANI_JUR = Nothing                       '[M14_Hin]単位重量
            Me.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed               '[M14_Hin]在庫要否
            Me.Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost               '[M14_Hin]原価方法

            Me.GenTnk_Standard = Nothing                             '[M14_Hin].原価単価_標準
            Me.GenTnk_LastSir = Nothing                             '[M14_Hin].原価単価_最終仕入
            Me.GenTnk_SoukoAvg = Nothing                             '[M14_Hin].原価単価_倉庫平均

            'LoadPGのみ:セット親の伝区コード
            Me.SetOyaDenkuCd = ""
        End Sub

        ''' <summary>
        ''' A boxed memberwise copy is enough here because the structure has no list or other
        ''' mutable reference field, so the returned line shares no editable data with the source.
        ''' </summary>
        Public Function Clone() As gtypUriBd
            Dim S As gtypUriBd = CType(Me.MemberwiseClone, gtypUriBd)
            Return S
        End Function
    End Structure

#End Region

#Region "構造体定義（検索用パラメータ）"
    ''' <summary>
    ''' Search criteria, mostly as from/to pairs. Inside a Structure, Dim fields such as DataNo_Fr
    ''' are Public just like the fields marked Public, so every field here can be set by callers.
    ''' </summary>
    Public Structure gtypSearch
        Dim DataNo_Fr As Integer
        Dim DataNo_To As Integer

        Public DenNo_Fr As String
        Public DenNo_To As String
        Public GenkakeFl As FKDef.genmGenKakeFl

        Dim JDataNo_Fr As Integer
        Dim JDataNo_To As Integer

        Public JyuNo_Fr As String
        Public JyuNo_To As String
        Public SeqskCd As String
        Public TokskCd_Fr As String
        Public TokskCd_To As String
        Public TanCd As String
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        ''' <summary>
        ''' SimeType, KeijoFl and ImportFl are plain Integers rather than enum types. Initialize
        ''' sets each to -1, which keeps that unset state apart from any enum member numbered 0 or
        ''' higher.
        ''' </summary>
        Public SimeType As Integer
        Public SimeYmd_Fr As String
        Public SimeYmd_To As String
        Public KaisyuYmd_Fr As String
        Public KaisyuYmd_To As String
        Public KeijoFl As Integer
        Public ImportFl As Integer
        Public Trk_Ymd_Fr As String
        Public Trk_Ymd_To As String
        Public Inpman As String
        Public JigyouCd As String
        Public OrderBy As String

        ''' <summary>
        ''' Clears the criteria: numeric ranges to 0, text to "", GenkakeFl to the None member, and
        ''' the three integer flags to -1.
        ''' </summary>
        Public Sub Initialize()
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.DenNo_Fr = ""
            Me.DenNo_To = ""
            ' GenkakeFl uses the None member of FKDef.genmGenKakeFl, while gtypUriHd.Initialize
            ' uses Kake for its GENKAKE_FL.
            Me.GenkakeFl = FKDef.genmGenKakeFl.None
            Me.JDataNo_Fr = 0
            Me.JDataNo_To = 0
            Me.JyuNo_Fr = ""
            Me.JyuNo_To = ""
            Me.SeqskCd = ""
            Me.TokskCd_Fr = ""
            Me.TokskCd_To = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.SimeType = -1
            Me.SimeYmd_Fr = ""
            Me.SimeYmd_To = ""
            Me.KeijoFl = -1
            Me.ImportFl = -1
            Me.Trk_Ymd_Fr = ""
            Me.Trk_Ymd_To = ""
            Me.Inpman = ""
            Me.JigyouCd = ""
            Me.OrderBy = ""
        End Sub
    End Structure

#End Region

#Region "構造体定義（Private）"
    '売上データ更新時、受注データの[M31]DBアップデートのためのデータ
    Private Structure typJyuUpd
        ''' <summary>
        ''' Private holder pairing a JDATA_NO and CNTER with a list of JMEI_SEQ values. The existing
        ''' comment ties it to updating M31 order rows.
        ''' </summary>
        Dim JDATA_NO As Integer
        Dim CNTER As Integer
        ''' <summary>
        ''' List member: copying the structure shares this list. Initialize must run before items
        ''' are added, because until then the list is Nothing.
        ''' </summary>
        Dim JMEI_SEQ As List(Of Integer)
        ''' <summary>
        ''' Sets CNTER to -1 like the other record types, and gives JMEI_SEQ a new empty list. The
        ''' following Clear acts only on that new list.
        ''' </summary>
        Public Sub Initialize()
            Me.JDATA_NO = 0
            Me.CNTER = -1
            Me.JMEI_SEQ = New List(Of Integer)
            Me.JMEI_SEQ.Clear()
        End Sub
    End Structure

    '回収予定 -----------------------------------------
    Private Structure typKaisyuYotei
        ''' <summary>
        ''' Fields of the private typKaisyuYotei structure, holding one row's worth of values tied
        ''' to a billing party and dates as the existing comments describe. KAISYU_KIN and SEIQ_ZAN
        ''' are Decimals, reset to 0 by Initialize.
        ''' </summary>
        Dim KAISYA_CD As String           '会社コード
        Dim SEQSK_CD As String            '請求先コード
        Dim DATA_NO As Integer               'データNo
        Dim SIME_YMD As String            '締年月
        Dim KAISYU_YMD As String          '回収予定日
        Dim KAISYU_SYU_FL As FKDef.genmKaisyuSyuFl '回収種類(現金/振込)
        Dim KAISYU_KIN As Decimal           '回収予定金額
        Dim SEIQ_ZAN As Decimal             '請求残

        ''' <summary>
        ''' Resets strings to "", DATA_NO and both amounts to 0, and KAISYU_SYU_FL to the Nasi
        ''' member of FKDef.genmKaisyuSyuFl.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.SEQSK_CD = ""
            Me.DATA_NO = 0
            Me.SIME_YMD = ""
            Me.KAISYU_YMD = ""
            Me.KAISYU_SYU_FL = FKDef.genmKaisyuSyuFl.Nasi
            Me.KAISYU_KIN = 0
            Me.SEIQ_ZAN = 0
        End Sub
    End Structure


#End Region
    ''' <summary>
    ''' Public record keyed by KAISYA_CD and HENK_DATA_NO, with OYA_HENK_DATA_NO and DATA_NO plus
    ''' MEI_SEQ linking it to other rows. It also holds a date string and a Decimal quantity.
    ''' </summary>
    Public Structure gtypUriHenkyak
        Dim KAISYA_CD As String
        Dim HENK_DATA_NO As Integer
        Dim OYA_HENK_DATA_NO As Integer
        Dim DATA_NO As Integer
        Dim MEI_SEQ As Integer
        Dim HENK_YMD As String
        Dim HENK_SUR As Decimal

        ''' <summary>
        ''' Resets the integer keys to 0, strings to "", and HENK_SUR through Nothing to 0D.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.HENK_DATA_NO = 0
            Me.OYA_HENK_DATA_NO = 0
            Me.DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.HENK_YMD = ""
            Me.HENK_SUR = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' Public record whose fields include an item code, a warehouse, slip codes and the
    ''' URI_DATA_NO, MEI_SEQ and HENK_DATA_NO links. TUISEKI_SYORI_FL records which kind of
    ''' processing the row came from.
    ''' </summary>
    Public Structure gtypR32HinTuiseki
        Dim KAISYA_CD As String
        Dim TUISEKI_DATA_NO As Integer
        Dim TUISEKI_SYORI_FL As FKDef.genmTuisekiSyoriFl
        Dim HIN_CD As String
        Dim TUISEKI_CD As String
        Dim INOUT_YMD As String
        Dim SOUKO_CD As String
        Dim DEN_BNR_CD As String
        Dim DENKU_CD As String
        Dim URI_DATA_NO As Integer
        Dim MEI_SEQ As Integer
        Dim HENK_DATA_NO As Integer

        ''' <summary>
        ''' Resets keys to 0 and strings to "". TUISEKI_SYORI_FL defaults to the Syukka member
        ''' rather than a neutral value, so callers building another kind of row must set it
        ''' explicitly.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.TUISEKI_DATA_NO = 0
            Me.TUISEKI_SYORI_FL = FKDef.genmTuisekiSyoriFl.Syukka
            Me.HIN_CD = ""
            Me.TUISEKI_CD = ""
            Me.INOUT_YMD = ""
            Me.SOUKO_CD = ""
            Me.DEN_BNR_CD = ""
            Me.DENKU_CD = ""
            Me.URI_DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.HENK_DATA_NO = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Only None is given a value, so the members number 0, 1, 2 and 3 in declaration order.
    ''' Changing their order changes any stored or compared integer.
    ''' </summary>
    Public Enum enmAutoMakeKaisyuYotei
        None = 0
        DeleteOnly
        ReMake
        ReMake_Custum
    End Enum

    ''' <summary>
    ''' Del is -1 and Skip is 0, so Skip is the default of any unset field of this type. Add is 1
    ''' and Upd is 2.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

#Region "売上更新時に関連する他レコードの更新（Public）"
    ''' <summary>
    ''' Sets SIME_GO_HENKO_FL to 1 on M32_TOKSK rows that match the given SEQSK_CD and SEIQ_SIM_YMD
    ''' for the current FK01.gstrKaiCd. It returns 0 on success and -255 with PO_ErrMsg filled on
    ''' any failure. PI_MntYmd is accepted but not used in the SQL.
    ''' </summary>
    Public Function Update_M32_TOKSK_SimegoOnly(ByVal PI_SeqskCd As String, ByVal PI_SimeYmd As String, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so that every Exit Function and the Catch path return failure. Only the
        ' final assignment after a good RunSql changes the result to 0.
        Update_M32_TOKSK_SimegoOnly = -255

        Try
            PO_ErrMsg = ""

            Dim rc As Com01Def.Com01Err
            Dim sSql As String

            '更新(M32_TOKSK:得意先マスタ)
            sSql = ""
            ' The statement is built by concatenation, so each quoted value must stay wrapped in
            ' single quotes with internal quotes doubled.
            sSql = sSql & "UPDATE M32_TOKSK SET "

            sSql = sSql & " SIME_GO_HENKO_FL = 1 "

            '請求先コード、締年月日
            sSql = sSql & "WHERE "
            ' Doubling quotes keeps a value inside its literal. For example a code O'K is sent as
            ' 'O''K'.
            sSql = sSql & " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
            sSql = sSql & " SEIQ_SIM_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND "
            ' The company code comes from the shared FK01.gstrKaiCd, not from a parameter, and is
            ' inserted without quote doubling.
            sSql = sSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' RunSql returns a Com01Def.Com01Err status, and this code checks only that status,
            ' not how many rows changed.
            rc = Me.m_Com01.RunSql(sSql, 0)
            ' LockErr gets its own message, which says the row is being processed elsewhere. Any
            ' other status that is not OK gets a generic update-failed message, and both include
            ' the billing code.
            If rc = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbNewLine & "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Function
            ElseIf rc <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "得意先マスタの更新に失敗しました。" & vbNewLine & "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Function
            End If

            ' Reached only when RunSql returned OK.
            Update_M32_TOKSK_SimegoOnly = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class's type name and the method name. The return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function


    '納入先マスタ：頻度、カウンタ
    Private Function Update_M33_NOUNYUSAKI(ByVal PI_KaisyaCd As String, ByVal PI_NounyuCd As String, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Increments HINDO and CNTER by 1 on the M33_NOUNYUSAKI row for the given company and
        ' delivery code. The same -255 and 0 return and PO_ErrMsg scheme applies as in
        ' Update_M32_TOKSK_SimegoOnly. PI_MntYmd is not used in the SQL.
        Update_M33_NOUNYUSAKI = -255

        Try
            PO_ErrMsg = ""

            Dim rc As Com01Def.Com01Err
            Dim sSql As String

            '更新(納入先マスタ)
            sSql = ""
            sSql = sSql & "UPDATE M33_NOUNYUSAKI SET "

            ' Both counters are incremented inside the UPDATE rather than read, changed and
            ' written back, so the database applies the +1 to the current column values. Example:
            ' HINDO 4 and CNTER 7 become 5 and 8.
            sSql = sSql & " HINDO = (HINDO + 1), "
            sSql = sSql & " CNTER = (CNTER + 1) "

            sSql = sSql & "WHERE "
            ' Unlike the M32 routine, the company code here comes from the PI_KaisyaCd parameter
            ' and is quote-doubled like the delivery code.
            sSql = sSql & " NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND "
            sSql = sSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' The status is handled as in the M32 routine: LockErr and other non-OK results each
            ' set their own message, which includes the delivery code, and leave -255.
            rc = Me.m_Com01.RunSql(sSql, 0)
            If rc = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbNewLine & "(納入先マスタ　納入先コード[" & PI_NounyuCd & "])"
                Exit Function
            ElseIf rc <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "納入先マスタの更新に失敗しました。" & vbNewLine & "(納入先マスタ　納入先コード[" & PI_NounyuCd & "])"
                Exit Function
            End If

            ' Success is reported only after RunSql returns OK.
            Update_M33_NOUNYUSAKI = 0

        Catch ex As Exception
            ' On an exception the message carries ex.Message followed by this method's declaring
            ' type and name, and the function still returns -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

    End Function

#End Region
End Class
