' Declares the private delegates, enums and structures of form FRM_D11_001, which inherits
' FRM_COM01_001: screen modes, line record states, line totals, key dates, per-line working
' records and the fldId column numbering of the line grid. Results of the background save travel
' in typBgKousinInfo, whose TaskType and Result take bgKousinType and bgKousinResult values.
' Launch requests travel in typBgKickInfo, typed by bgKickType. typDoujiHtuSir nests supplier
' entries (typDoujiHtuSir_Hd), each holding slip entries (typDoujiHtuSir_Bd). Structures that own
' a List must have Initialize called first, and several Initialize methods set values that differ
' from a plain New: empty strings, -1 or -255 markers, named enum members and an Err result.
Option Explicit On
Imports MiteRio.LornefenConfig
Imports MiteRio.FKCom
Imports MiteRio.FKDat
Imports MiteRio.FkSpr.AcqVal
Imports MiteRio.FrmComLib
Imports MiteRio.RecAppLib
Imports MiteRio.FkSpr.SprLib.Col
Imports Spd = MiteRio.FkSpr.SprLib
Imports MiteRio.FkSpr.SprLib.Itm

Imports MiteRio.FKDef
Imports MiteRio.FKDef.enmComFkbn
Imports MiteRio.FKDef.enmComHjn
Imports MiteRio.FKDef.enmComMei
Imports MiteRio.FKDef.enmComUtc

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "デリゲート定義"
    ''' <summary>
    ''' Both delegate types take sender ByRef, so a handler can replace the object the caller's
    ''' variable refers to; although their signatures are identical, they are distinct types, and an
    ''' instance of one is not an instance of the other.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
#End Region

#Region "EnumType定義"

    '-------------------------------------------------------------------------------
    '関数名: bgKousinResult
    '         
    '機能:    自動保存処理を実行した結果／自動保存処理実行前の事前エラーチェック結果
    '         を表すユーザー定義型
    '
    '-------------------------------------------------------------------------------
    Private Enum bgKousinResult
        '-------------------------------------------------------------------------------
        'ﾒﾝﾊﾞｰ名: Ok = 0
        '機  能  : 自動保存処理を実行結果がＯＫ(正常に完了)、あるいは、自動保存処理実行前
        '          の事前エラーチェック結果が保存ＯＫであることを表す
        '-------------------------------------------------------------------------------
        Ok = 0
        '-------------------------------------------------------------------------------
        'ﾒﾝﾊﾞｰ名: Warikomi = 1
        '機  能  : 自動保存処理を実行結果が割り込みが発生したことを表す
        '-------------------------------------------------------------------------------
        Warikomi = 1
        '-------------------------------------------------------------------------------
        'ﾒﾝﾊﾞｰ名: Err = 2
        '機  能  : 自動保存処理を実行結果がエラーであることを表す(エラーの場合はmg_typBgKousinInfo
        '          に保存対象レコードの処理区分／メッセージが格納されている)
        '-------------------------------------------------------------------------------
        Err = 2
        '-------------------------------------------------------------------------------
        'ﾒﾝﾊﾞｰ名: OkMikakutei = 3
        '機  能  : 保存はできたが未確定（OK と同じ後処理）
        '-------------------------------------------------------------------------------
        OkMikakutei = 3
    End Enum

    '-------------------------------------------------------------------------------
    '関数名: bgKousinType
    '         
    '機能:    処理対象となっているレコードの状態を表すユーザー定義型
    '
    '-------------------------------------------------------------------------------
    Private Enum bgKousinType
        ''' <summary>
        ''' Empty is 0, so a bgKousinType field left at its language default already reads Empty,
        ''' the same value typBgKousinInfo.Initialize assigns.
        ''' </summary>
        Empty = 0                       '処理区分を持たない(自動保存処理前に失われている状態)
        DataInsert = 1                  '新規追加されたレコード
        DataUpdate = 2                  '通常のレコード(追加／削除ではない)
        ''' <summary>
        ''' Each IkkatuZei variant is numbered right after its plain counterpart: 2 and 3 for
        ''' updates, 4 and 5 for deletes.
        ''' </summary>
        DataUpdate_IkkatuZei = 3        '通常のレコード(追加／削除ではない)に対して一括税額変更が行われ、
        '                               品名レコードについても自動保存が実行されている状態
        DataDelete = 4                  '削除対象となっているレコード
        DataDelete_IkkatuZei = 5        '一括税額変更処理の自動削除による品名レコードの削除
    End Enum

    ''' <summary>
    ''' None is 0, so a DoujiSirType field that was never assigned reads as an empty line.
    ''' </summary>
    Private Enum DoujiSirType
        None = 0                                '空行
        DoujiSir = 1                            '【非表示】同時仕入
        DoujiHtuSir = 2                         '【非表示】同時発注仕入
        DoujiEditSir = 3                        '既に登録済みの仕入(画面上、編集可能)
        DoujiDeleteSir = 4                      '削除指定された仕入
    End Enum

    '-------------------------------------------------------------------------------
    '関数名: MyMode
    '機能:    画面の動作モードを表すユーザー定義型
    '-------------------------------------------------------------------------------
    Private Enum MyMode
        ''' <summary>
        ''' InitErr is 0, so a MyMode field that was never assigned reads as the
        ''' initialization-error mode rather than any add, edit or delete mode.
        ''' </summary>
        InitErr = 0
        Add_1 = 1
        Edit_1 = 2
        Delete_1 = 3
        ''' <summary>
        ''' The second series repeats Add, Edit, Delete in the same order, three higher than the
        ''' first: Add_2 = Add_1 + 3 = 4, Delete_2 = Delete_1 + 3 = 6.
        ''' </summary>
        Add_2 = 4
        Edit_2 = 5
        Delete_2 = 6
    End Enum
#End Region

#Region "構造体定義(Private) ====================================================="

    '-------------------------------------------------------------------------------
    '構造体名: typBdTotal
    '機能:     明細の集計値を保持するための構造体
    '-------------------------------------------------------------------------------
    Private Structure typBdTotal
        ''' <summary>
        ''' Totals are held in a value type, so assigning a typBdTotal copies all nine figures, and
        ''' changes to the copy do not reach the original.
        ''' </summary>
        Dim LineCnt As Integer
        Dim GENKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim KIN_Rental As Decimal
        Dim KIN_Hanbai As Decimal
        Dim KIN_Other As Decimal
        Dim JUR As Decimal

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機能  : 未定義の状態に初期化
        '-------------------------------------------------------------------------------
        Sub Initialize()
            ' Zeroing each of the nine fields gives the same state as New typBdTotal, but lets an
            ' existing variable be reset in place.
            LineCnt = 0
            GENKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            KIN_Rental = 0
            KIN_Hanbai = 0
            KIN_Other = 0
            JUR = 0

        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    '構造体名: typTarget
    '機能:     現在カーソル位置に該当する売上レコードを特定するための情報を保持するための
    '          構造体
    '-------------------------------------------------------------------------------
    Private Structure typTarget
        ''' <summary>
        ''' Two record numbers are kept side by side, and Initialize resets both to 0.
        ''' </summary>
        Dim DATA_NO As Integer
        Dim JDATA_NO As Integer
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim SIME_TYPE As FKDef.genmSimeType
        Dim MEMO As String

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機能  : 未定義の状態に初期化
        '-------------------------------------------------------------------------------
        Sub Initialize()
            DATA_NO = 0
            JDATA_NO = 0
            ' Initialize picks named enum members (Kake, SeiqSoto, Tuki) instead of numeric 0, so
            ' its result can differ from a plain New typTarget, whose enum fields hold 0.
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            SIME_TYPE = FKDef.genmSimeType.Tuki
            ' MEMO becomes an empty string, whereas a plain New leaves it Nothing; string members
            ' such as Length can be called on it only after Initialize.
            MEMO = ""

        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    '構造体名: typKjnDate
    '機能:     各種キー日付を保持するための構造体
    '-------------------------------------------------------------------------------
    Private Structure typKjnDate
        ''' <summary>
        ''' Initialize does not touch StartUpSysYmd, so a value stored here at start-up survives
        ''' every later reset of the other five dates.
        ''' </summary>
        Dim StartUpSysYmd As String         'プログラム起動時のシステム日付
        Dim TaxKjnYmd As String             '売上入力日付
        Dim GenkaKjnYmd As String           '売上原価入力日付
        Dim ZaikoKjnYmd As String           '残高入力日付
        Dim DefaultDenYmd As String         '伝票日付(新規値)
        Dim StartYmd As String              '画面表示月の開始日

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機能  : 未定義の状態に初期化
        '-------------------------------------------------------------------------------
        Sub Initialize()
            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
            StartYmd = ""

        End Sub
    End Structure

    '------------------------------------------------------------------------------------------
    '構造体名: typPreVal
    '機能:     画面再表示の要否判定で使用される前回表示時の売上日付／原価日付／残高日付を保持する構造体
    '------------------------------------------------------------------------------------------
    Private Structure typPreVal
        ''' <summary>
        ''' Holds four of the dates also kept in typKjnDate, under the same names; StartUpSysYmd and
        ''' DefaultDenYmd have no counterpart here.
        ''' </summary>
        Dim TaxKjnYmd As String         '売上入力日付
        Dim GenkaKjnYmd As String       '売上原価入力日付
        Dim ZaikoKjnYmd As String       '残高入力日付
        Dim StartYmd As String          '画面表示月の開始日

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機能  : 未定義の状態に初期化する
        '-------------------------------------------------------------------------------
        Sub Initialize()
            ' All four become empty strings, so after Initialize none of them equals any non-empty
            ' date string.
            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            StartYmd = ""

        End Sub
    End Structure


    '-------------------------------------------------------------------------------
    '構造体名: typNounyuKnskInitJoken
    '機能:     納入先検索での初期検索条件初期化
    '-------------------------------------------------------------------------------
    Private Structure typNounyuKnskInitJoken
        ''' <summary>
        ''' Initialize sets JigyouCd and TokskCd to empty strings rather than leaving them Nothing.
        ''' </summary>
        Dim JigyouCd As String
        Dim TokskCd As String

        Sub Initialize()
            JigyouCd = ""
            TokskCd = ""

        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    '構造体名: typHinKnskInitJoken
    '機能:     品名検索での初期検索条件初期化
    '-------------------------------------------------------------------------------
    Private Structure typHinKnskInitJoken
        ''' <summary>
        ''' Has the same two fields as typNounyuKnskInitJoken, but is a separate type, so a value of
        ''' one cannot be assigned to a variable of the other even when their contents match.
        ''' </summary>
        Dim JigyouCd As String
        Dim TokskCd As String

        Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure


    '-------------------------------------------------------------------------------
    '構造体名: typKikanTnkOneHin
    '機能:     品名CD毎に管理する期間単価情報管理変数配列の一品目
    '-------------------------------------------------------------------------------
    Private Structure typKikanTnkOneHin
        ''' <summary>
        ''' KikanTnkLst is Nothing until Initialize runs, so adding CLS_M61_KikanTnk.gtypKikanTnk
        ''' entries before then throws NullReferenceException.
        ''' </summary>
        Dim HIN_CD As String
        Dim KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk)

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機  能: このデータを使用する前に行う必要のある初期化
        '-------------------------------------------------------------------------------
        Public Sub Initialize()
            HIN_CD = ""
            ' The structure holds only a reference to the list, so copying a typKikanTnkOneHin
            ' shares one list between the copies; calling Initialize on a copy gives that copy a
            ' new list and leaves the other untouched.
            KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
            KikanTnkLst.Clear()

        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    '構造体名: typMeiJLineNoInput
    '機能:     内部状態として管理しているJLINE_NOの明細格納情報を保持するための構造体
    '          JLINE_NO毎にこの構造体のレコードが１レコード存在している
    '          この構造体の情報は自動保存処理を実行した場合にクリアされる
    '-------------------------------------------------------------------------------
    Private Structure typMeiJLineNoInput
        '-------------------------------------------------------------------------------
        '注意事項:
        '       各処理区分でのレコードの保持状態は以下のとおりであることに注意
        '       (伝票／仕入情報が保持されている状態を「端末上でデータが生存
        '       している状態（または、端末上データありの状態)」と表現している)
        '
        '       Empty(空レコード)の場合、
        '       * Hd_****は既知の情報(固有情報)
        '       * Hin_****は未知の情報(Hd_***をキーとしたDB展開に依る復元情報)
        '       * その他の項目は端末上データは生存していない(空状態)
        '
        '       DataInsert/Updateの場合、
        '       * Hd_***、Hin_***は完全な情報であり、いつでもファイルに書き込める状態にある
        '       * その他の項目の一部／すべてでデータが生存している
        '
        '-------------------------------------------------------------------------------
        Dim Hd_JDATA_NO As Integer              '売上No
        Dim Hd_JYU_NO As String
        Dim Hd_START_YMD As String              '開始年月日
        Dim Hd_CNTER As Integer                 'カウンター

        '-------------------------------------------------------------------------------
        '項目名: JMEI_SEQ
        '内容　:
        '品名画面用のJMEI_SEQの元となる値。
        'レコードコンパイル時のJMEI_SEQ格納先
        '-------------------------------------------------------------------------------
        Dim JMEI_SEQ As Integer                 '明細SEQ

        Dim LINE_NO As Integer                  '表示行No
        Dim DENKU_CD As String
        Dim SYUKKA_FL As FKDef.genmSyukkaFl     '出荷FL
        Dim SOUKO_CD As String                  '倉庫CD
        Dim HIN_CD As String                    '品名CD
        Dim HIN_NM1 As String                   '品名
        Dim KIKAKU As String                    '規格
        Dim HIN_SYU_CD As String                '品種CD
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr  '品種分類
        Dim KOUSEIHIN_FL As FKDef.genmKouseiHinFl '構成品フラグ
        Dim SET_JMEI_SEQ As Integer             'セット親旗なら空白、セットの子旗なら親のJMEI_SEQを記録
        Dim KOUSEI_SUR As Decimal               '構成数
        Dim SET_OYAKO_FL As FKDef.genmSetOyakoFl
        Dim KAZEI_CD As String                  '課税CD
        Dim ZEIRIT As Integer                   '税率
        Dim SUR As Decimal                      '数量
        Dim TANI_NM As String                   '単位
        Dim TANKA As Decimal                    '単価
        Dim KIN As Decimal                      '金額
        Dim ZEIOFF As Decimal                   '外税額
        Dim ZEI As Decimal                      '税込額
        Dim IKKATUZEI As Decimal                '一括税込額
        Dim GENTANKA As Decimal                 '原単価
        Dim GENKA As Decimal                    '原価
        Dim GEN_ZEIOFF As Decimal               '原価外税額
        Dim GEN_ZEI As Decimal                  '原価税込額
        Dim MEI_START_YMD As String             '開始年月日
        Dim MEI_END_YMD As String               '終了年月日
        Dim KIKAN As String                     '期間
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim SIRSK_CD As String                  '仕入先CD

        '-------------------------------------------------------------------------------
        '機能: 仕入連動先のデータ番号
        '値域：1～99999
        '-------------------------------------------------------------------------------
        Dim HDATA_NO As Integer
        Dim HTU_NO As String                    '手書伝票NO
        Dim CHECK_MK As Integer                 'CHECK_MK

        Dim DENKU_RM As String
        Dim SOUKO_RM As String
        Dim Sou_SOUKO_KBN As FKDef.genmSoukoKbn

        Dim HIN_SYU_RM As String
        Dim SIRSK_RM As String
        Dim KAZEI_RM As String

        '用途　：行削除時の確認メッセージで利用されるメッセージ項目値
        '値域　：実質0～99999999
        Dim SyukkaCnt As Integer                'SyukkaCnt
        Dim SyukkaSur As Decimal                'SyukkaSur
        Dim SyukkaKin As Decimal                'SyukkaKin

        '品名マスタに登録された下記項目は「売上レコード上に持っていないが、
        'DBから取得可能」な情報。
        Dim Hin_JIGYOU_CD As String                 'この情報は既知項目(売上レコードはセットを保有している)

        ''' <summary>
        ''' These two tax codes from the master are kept apart from the line's own KAZEI_CD, and
        ''' Initialize empties all three.
        ''' </summary>
        Dim Hin_KAZEI_URICD As String
        Dim Hin_KAZEI_SIRCD As String

        ''' <summary>
        ''' The master price fields are Decimal, so the NUKI and KOMI pairs hold exact decimal
        ''' amounts without floating-point rounding.
        ''' </summary>
        Dim Hin_HGEN_TNK_NUKI As Decimal
        Dim Hin_HGEN_TNK_KOMI As Decimal
        Dim Hin_HGEN_TNK_NUKI_RENT As Decimal
        Dim Hin_MESSON_TNK_NUKI As Decimal
        Dim Hin_MESSON_TNK_KOMI As Decimal
        Dim Hin_LEAD_TIME As Integer
        Dim Hin_TANI_JUR As Decimal
        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou

        '-------------------------------------------------------------------------------
        '関数名: Initialize()
        '機  能: このデータを使用する前に行う必要のある初期化
        '-------------------------------------------------------------------------------
        Public Sub Initialize()
            Hd_JDATA_NO = 0
            Hd_JYU_NO = ""
            Hd_START_YMD = ""
            ' Hd_CNTER starts at -1 rather than 0, so an initialized record's counter differs from
            ' any counter of 0 or more.
            Hd_CNTER = -1

            JMEI_SEQ = 0                '初期状態の品名JMEI_SEQはオール0(値は0固定)

            LINE_NO = 0
            DENKU_CD = ""
            ' Enum fields are reset to named members (Mi, Hanbai, Ippan, Nasi, Jisya, NotNeed,
            ' StandardCost) instead of numeric 0, so Initialize and a plain New can give different
            ' values for them.
            SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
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
            ' HDATA_NO becomes 0, which lies outside its stated range of 1 to 99999, so 0 can be
            ' told apart from any real linked data number.
            HDATA_NO = 0
            HTU_NO = ""
            CHECK_MK = 0

            DENKU_RM = ""
            SOUKO_RM = ""
            Sou_SOUKO_KBN = FKDef.genmSoukoKbn.Jisya
            HIN_SYU_RM = ""
            SIRSK_RM = ""
            KAZEI_RM = ""

            ' The three counters used in the line-delete message restart at 0, so a record reset
            ' here reports no shipments until they are filled again.
            SyukkaCnt = 0
            SyukkaSur = 0
            SyukkaKin = 0

            Hin_JIGYOU_CD = ""

            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""

            Hin_HGEN_TNK_NUKI = 0
            Hin_HGEN_TNK_KOMI = 0
            Hin_HGEN_TNK_NUKI_RENT = 0
            Hin_MESSON_TNK_NUKI = 0
            Hin_MESSON_TNK_KOMI = 0
            Hin_LEAD_TIME = 0
            Hin_TANI_JUR = 0
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost

        End Sub
    End Structure

    ''' <summary>
    ''' The values run 0 to 3 in declaration order, fixed here independently of how genmTaxProcFl
    ''' numbers its own members.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3
    End Enum

#Region "画面FORMのActivate時に発生する動作関連"
    '-------------------------------------------------------------------------------
    '関数名: typDoujiSir
    '機能:     同時仕入情報を管理するための構造体
    '-------------------------------------------------------------------------------
    Private Structure typDoujiSir
        ''' <summary>
        ''' Has no Initialize, so a new instance leaves SIRSK_CD and SIRSK_RM as Nothing and
        ''' SIR_DATA_NO as 0.
        ''' </summary>
        Dim SIRSK_CD As String
        Dim SIRSK_RM As String
        Dim SIR_DATA_NO As Integer
    End Structure

    '-------------------------------------------------------------------------------
    '構造体名: typDoujiHtuSir_Bd
    '機能:     仕入先別の手書伝票番号単位の未入力の仕入伝票数を保持する構造体
    '-------------------------------------------------------------------------------
    Private Structure typDoujiHtuSir_Bd
        ''' <summary>
        ''' Being a value type stored in HtuLst, reading an element yields a copy, so changing
        ''' MinyuuCnt takes a read, a change and a write back into the list.
        ''' </summary>
        Dim HDATA_NO As Integer
        Dim HTU_NO As String
        Dim MinyuuCnt As Integer

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機  能: このデータを使用する前に行うべき初期化
        '-------------------------------------------------------------------------------
        Sub Initialize()
            HDATA_NO = 0                    'データ番号
            HTU_NO = ""                     '伝票番号
            MinyuuCnt = 0                   '未入力明細数
        End Sub
    End Structure

    ''' <summary>
    ''' HtuLst is Nothing until Initialize runs, so Initialize must come before any Add.
    ''' </summary>
    Private Structure typDoujiHtuSir_Hd
        Dim SIRSK_CD As String
        Dim SIRSK_RM As String
        Dim HtuLst As List(Of typDoujiHtuSir_Bd)

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機  能: このデータを使用する前に行うべき初期化
        '-------------------------------------------------------------------------------
        Sub Initialize()
            SIRSK_CD = ""
            SIRSK_RM = ""
            ' A copied typDoujiHtuSir_Hd keeps the same HtuLst reference as the original, so
            ' entries added through either copy appear in both.
            HtuLst = New List(Of typDoujiHtuSir_Bd)
            HtuLst.Clear()
        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    '構造体名: typDoujiHtuSir
    '
    '機能:     一覧区分時に複数の発注伝票×複数仕入の完納処理対象となり
    '          に存在する「未入力」の仕入情報を保持するための構造体
    '-------------------------------------------------------------------------------
    Private Structure typDoujiHtuSir
        ''' <summary>
        ''' TotalCnt_HtuLst is a separate counter that the structure does not compute from Sirsk;
        ''' Initialize zeroes it while giving Sirsk a new empty list, so both start from nothing
        ''' together.
        ''' </summary>
        Dim TotalCnt_HtuLst As Integer
        Dim Sirsk As List(Of typDoujiHtuSir_Hd)

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機  能: このデータを使用する前に行うべき初期化
        '-------------------------------------------------------------------------------
        Sub Initialize()
            TotalCnt_HtuLst = 0
            Sirsk = New List(Of typDoujiHtuSir_Hd)
            Sirsk.Clear()
        End Sub
    End Structure
#End Region

#Region "画面FORMのBgForegroundAfterTaskイベントに関連する構造体"
#Region "【bg_Tasksメソッドのバックグラウンドタスクに関連する構造体】"
    '-------------------------------------------------------------------------------
    '構造体名: typBgKousinInfo
    '機能:     自動保存処理の結果情報をメインスレッドに戻すための構造体
    '-------------------------------------------------------------------------------
    Private Structure typBgKousinInfo
        '-------------------------------------------------------------------------------
        '項目名: TaskType
        '内容　:
        '自動保存処理の種別(追加、変更、一括税額変更etc)
        '-------------------------------------------------------------------------------
        Dim TaskType As bgKousinType

        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String            '自動保存処理の結果エラー、または、割り込みが発生した
        'ことを表すメッセージ
        Dim SaiWrnMsg As String         '再計算警告が発生している場合の警告メッセージ
        Dim DenNoMsg As String          '人間が伝票番号を入力した場合に確定後の伝票番号を通知
        'するメッセージ

        Dim FocusRow As Integer         '上記処理の完了後、フォーカス設定を行うGrid(SprMei)の
        Dim FocusCol As Integer         '行／列／コントロール(主に仕入画面への遷移時、もしくは、伝票番
        Dim FocusCtl As Control         '号重複時に使用)

        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機能  : 未定義の状態に初期化
        '-------------------------------------------------------------------------------
        Public Sub Initialize()
            ' TaskType Empty equals the enum default, but the fields below get values that differ
            ' from a plain New.
            TaskType = bgKousinType.Empty   '自動保存処理種別を未定義の状態とする
            MntYmd = ""
            ' Result starts as Err, not Ok, so a typBgKousinInfo that the background save never
            ' filled in reads as a failure rather than a success.
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            ' Row and column of -1, with FocusCtl Nothing, give a focus target distinct from row 0
            ' and column 0 of SprMei.
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing

        End Sub
    End Structure
#End Region

#Region "【bg_Kicksメソッドのバックグラウンドタスクに関連する構造体】"
#Region "【bg_Kicksメソッドのバックグラウンドタスクに関連する Enum】"


    '-------------------------------------------------------------------------------
    '関数名: bgKickType
    '         
    '機能:    「請求書」「納品書」「仕入控」のバックグラウンドタスクを
    '         キックすることを表すユーザー定義型
    '-------------------------------------------------------------------------------
    Private Enum bgKickType
        ''' <summary>
        ''' Empty is 0, matching both the enum default and what typBgKickInfo.Initialize assigns to
        ''' TaskType.
        ''' </summary>
        Empty = 0       'キック指定をかけていない｢空状態｣である
        KickYoteiLst = 1      '品名予定一覧起動をキック指定している
        KickNhn = 2     '納品書起動をキック指定している
        KickDeleteSir = 3   '仕入の一括行削除後処理をキック指定している
        KickSir_AddEdtRelay = 4 '仕入登録時の連結保守指定をキック指定している
        Mst_NoWait = 5  '依頼事項のないマスタのタスク起動をキック指定している
        '-------------------------------------------------------------------------------
    End Enum

    ''' <summary>
    ''' Ok is 0, so a bgKickResult that was never assigned reads Ok, and only Err = 1 marks a
    ''' failure.
    ''' </summary>
    Private Enum bgKickResult
        '-------------------------------------------------------------------------------
        'ﾒﾝﾊﾞｰ名: Ok = 0
        '機  能  : キックフラグが指定されたタスク起動が完了またはキック必要な条件が
        '        満たされていないことを表す
        '-------------------------------------------------------------------------------
        Ok = 0

        Err = 1
    End Enum

#End Region

    '-------------------------------------------------------------------------------
    '構造体名: typBgKickInfo
    '機能:     自動起動するタスクの情報をメインスレッドに戻すための構造体
    '-------------------------------------------------------------------------------
    Private Structure typBgKickInfo
        '-------------------------------------------------------------------------------
        '項目名：TaskType
        '内容　：
        '現在起動を依頼しているタスクが何かを示す項目
        '-------------------------------------------------------------------------------
        Dim TaskType As bgKickType
        Dim TargetPgId As String    '起動プログラムID
        Dim ExeFullPath As String   '起動ファイルの格納先パス
        Dim ExeCmdLine As String    '起動時に渡すコマンドライン文字列

        Dim DoujiSirIdx As Integer            'Eventが現在処理している同時仕入情報配列の添字
        Dim DoujiHtuSirIdx As Integer         '処理を担当する複数発注仕入情報を示す配列出力
        Dim DoujiEditSirIdx As Integer        '【登録済操作】このEventが現在処理している同時仕入情報(編集)配列の添字
        Dim DoujiDeleteSirIdx As Integer      '【削除対象操作】このEventが現在処理している同時仕入情報(編集)配列の添字
        Dim DoujiSir_Sumi As Boolean
        Dim DoujiHtuSir_Sumi As Boolean
        Dim DoujiEditSir_Sumi As Boolean        '【登録済操作】同時仕入処理が完了している場合、True
        Dim IsEntryOk As Boolean                'Eventが同時仕入等による遷移先に登録完了した場合、True
        Dim IsKickOk As Boolean
        Dim ErrMsg As String                    'キック時の基幹統制エラー発生時、その内容を表すエラー内容


        '-------------------------------------------------------------------------------
        '関数名: Initialize
        '機能  : 未定義の状態に初期化
        '-------------------------------------------------------------------------------
        Public Sub Initialize()
            '自動保存処理種別を未定義の状態とする
            TaskType = bgKickType.Empty
            ' Program ID, executable path and command line start as empty strings, not Nothing.
            TargetPgId = ""
            ExeFullPath = ""
            ExeCmdLine = ""

            ' All four index fields start at -255, below any list index, so an unset index differs
            ' from a valid index of 0.
            DoujiSirIdx = -255
            DoujiHtuSirIdx = -255
            DoujiEditSirIdx = -255
            DoujiDeleteSirIdx = -255

            ' Initialize leaves DoujiSir_Sumi, DoujiHtuSir_Sumi and DoujiEditSir_Sumi unchanged,
            ' so a reused instance keeps their previous values; only a new instance starts them
            ' False.
            IsEntryOk = False
            IsKickOk = False

            ErrMsg = ""

        End Sub
    End Structure

#End Region

#End Region

#Region "内部定数(Spread) building時に参照する定数"
    '-------------------------------------------------------------------------------
    '画面内保守①一覧表部のカラムID ↑一覧項目変更時にはここを変更してください
    '-------------------------------------------------------------------------------
    Private Enum fldId
        '↓固定項目群////////////////////////////////////////////////////////////////
        DelChk              '削除
        ''' <summary>
        ''' Column IDs are numbered from DelChk = 0 in declaration order, so JYU_NO is 1 and
        ''' JLINE_NO is 2; inserting or moving a member renumbers every column after it.
        ''' </summary>
        JYU_NO              '受付№
        JLINE_NO            '行№

        DENKU_RM
        HIN_CD              '品名CD
        HIN_NM1             '品名
        KIKAKU              '規格

        SOUKO_RM            '倉庫CD

        HIN_SYU_RM          '品種
        SUR                 '売上数量
        TANI_NM             '単位
        MEI_END_YMD         '期間
        GENTANKA            '原単価
        GENKA               '原価
        TANKA               '売上単価
        KIN                 '売上金額
        BIKOU               '備考
        BIKOU2              '備考２
        SIRSK_RM            '仕入先
        SET_FL              'ｾｯﾄ
        KOUSEI_SUR          '構成数
        KIKAN               '期間
        KAZEI_RM            '課税
        CHECK_MK            'ﾁｪｯｸﾏｰｸ
        MEI_SYUKKA_KENPIN_FL
        HENK_YMD_Max
        HENK_SUR_Total

        ''' <summary>
        ''' Count_Dsp resolves to 27, the count of members declared before it; MEI_SEQ is then set
        ''' equal to it, so both share 27 and numbering resumes from there.
        ''' </summary>
        Count_Dsp

        ' ToolTip表示項目群↓非表示項目群////////////////////////////////////////
        'ToolTip表示項目群
        MEI_SEQ = Count_Dsp

        'DB直接操作項目群　
        JDATA_NO            '売上Ｎｏ　※Grid上にはないが必要
        ''' <summary>
        ''' JDATA_NO, JCNTER and JMEI_SEQ take 28, 29 and 30.
        ''' </summary>
        JCNTER              '販売区に画面起動し更新する毎に＋１　※Grid上にはないが必要
        JMEI_SEQ            '売上明細SEQ　※Grid上にはないが必要

        '非表示項目
        DENKU_CD
        SOUKO_CD            '倉庫CD
        Sou_SOUKO_KBN       '倉庫区分
        KAZEI_CD            '課税CD
        ZEIRIT              '税率
        ZEIOFF              '外税額
        ZEI                 '税込額
        GEN_ZEIOFF          '原価外税額
        GEN_ZEI             '原価税込額

        HIN_SYU_CD          '品種CD
        HIN_SYU_BNR         '品種分類

        SIRSK_CD            '仕入CD
        SIR_DATA_NO         '仕入データ№
        SYUKKA_FL           '出荷FL
        ''' <summary>
        ''' SyukkaCnt_Other through SyukkaKin_Other take 45 to 47 and match by name the SyukkaCnt,
        ''' SyukkaSur and SyukkaKin fields of typMeiJLineNoInput.
        ''' </summary>
        SyukkaCnt_Other     '登録済操作時の削除指定時に当該品名の出荷済件数を調査して取得した結果件数
        'DB直接操作項目群
        SyukkaSur_Other     '登録済操作時の削除指定時に当該品名の出荷済数量の総計を算出した値
        SyukkaKin_Other     '登録済操作時の削除指定時に当該品名の出荷済数量の総計を算出した値

        JyuSur
        JyuKin
        HENK_YMD_Min

        '品名マスター参照復元項目群
        Hin_JIGYOU_CD       '事業所CD
        ''' <summary>
        ''' The master-derived columns run from Hin_JIGYOU_CD at 51 to Hin_GENKA_HOU at 57; only
        ''' some of typMeiJLineNoInput's Hin_ fields have a column here.
        ''' </summary>
        Hin_TANI_JUR        '単位重量
        Hin_HGEN_TNK_NUKI_RENT
        Hin_MESSON_TNK_NUKI
        Hin_MESSON_TNK_KOMI
        Hin_ZAIKO_YOUHI
        Hin_GENKA_HOU

        'ｾｯﾄ子品の場合,親品の情報
        SET_OYAKO_FL    'セット親子フラグ
        ''' <summary>
        ''' The parent-item columns for set children take 59 to 64, after SET_OYAKO_FL at 58.
        ''' </summary>
        SET_OYA_DENKU_CD
        SET_OYA_SUR
        SET_OYA_HIN_SYU_CD
        SET_OYA_HIN_SYU_BNR
        SET_OYA_MEI_SEQ
        SET_OYA_MEI_KEY

        ''' <summary>
        ''' The three cost-price columns take 65, 66 and 67.
        ''' </summary>
        GenTnk_Standard
        GenTnk_LastSir
        GenTnk_SoukoAvg

        ''' <summary>
        ''' Count_All comes out at 68, one past GenTnk_SoukoAvg, so it equals the total number of
        ''' column IDs including the hidden ones, as long as new members go above it.
        ''' </summary>
        Count_All
    End Enum

    '-------------------------------------------------------------------------------
    '構造体名: typZaikoChecked
    '機能: 一覧入力動作で品名を参照して在庫確認している場合に利用
    '-------------------------------------------------------------------------------
    Private Structure typZaikoChecked
        ''' <summary>
        ''' Has no Initialize, so a new instance holds SOUKO_CD, SOUKO_RM and HIN_CD as Nothing.
        ''' </summary>
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_CD As String

    End Structure

#End Region

    ''' <summary>
    ''' Every permission flag is False on a new instance, so nothing is allowed until the flags are
    ''' set.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure
#End Region

End Class
