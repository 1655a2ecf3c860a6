Option Strict On

Imports System.Text
Imports FKCom

''' <summary>
''' Reads and writes purchase-order slips, each a D21_HTU_HD header row with D22_HTU_BD line rows,
''' through the Com01 object given to the constructor. Reads build one SQL string from the public
''' m_Joken search conditions and copy the joined rows into gtypHtuHd structures, each holding a Bd
''' list of gtypHtuBd lines. Writes follow each structure's KousinSiji value: WriteFromList
''' dispatches to InsertOneDenpyo, UpdateOneDenpyo or DeleteOneDenpyo. These validate the slip, lock
''' rows by their CNTER counters, write the header, lines, linked order rows and optional history
''' rows. A method opens, commits and rolls back its own transaction only when its PI_CanCommit
''' argument is True.
''' </summary>
Public Class CLS_D21_Htu
    '************************************************************************************************
    '*
    '*  クラス名        :   発注データクラス
    '*
    '*  スーパークラス  :   なし
    '*
    '*  サブクラス      :   なし
    '*
    '*  機能概要        :   発注データの操作を行う
    '*
    '*  (作成) Ver1.0   :   20/03/16
    '*
    '************************************************************************************************

    '定数定義---------------------------------------------------------------------------

    Private Const C_CLASS_NAME As String = "CLS_D21_Htu"    'クラス名

    'メンバー変数の定義-----------------------------------------------------------------
    Private m_Com01 As Com01
    'データ操作用メンバー
    Public m_Joken As gtypSearch

    '取得用構造体 -----------------------------------------
    Public Structure gtypHtuHd
        ''' <summary>
        ''' Header of one slip. It holds the D21_HTU_HD columns, then lookup values joined from
        ''' other tables, then the Bd line list. SetToStructHd fills it from a query row, and
        ''' Insert_D21_HTU_HD and Update_D21_HTU_HD write the D21 part back. Lookup and aggregate
        ''' fields are only read and are never written by this class.
        ''' </summary>
        Public KAISYA_CD As String
        ''' <summary>
        ''' With KAISYA_CD this is the slip's key in every WHERE clause of the write methods.
        ''' InsertOneDenpyo overwrites it with the data number drawn from FK01_GetSaiban, so any
        ''' value the caller sets before an insert is discarded.
        ''' </summary>
        Public HDATA_NO As Integer
        ''' <summary>
        ''' Slip number, trimmed when read. Every write pads it on the left to 9 characters, so
        ''' "123" is stored as six spaces followed by "123". Because of this padding, the string
        ''' range filters in MakeSqlRead order digit-only numbers by their numeric value.
        ''' </summary>
        Public HTU_NO As String
        ''' <summary>
        ''' Linked sales-order data number, or 0 when the slip has no linked order. The insert and
        ''' update reject a header unless this field and JYU_NO agree: both set, or 0 together with
        ''' a blank JYU_NO.
        ''' </summary>
        Public JDATA_NO As Integer
        ''' <summary>
        ''' Linked sales-order number, trimmed in memory and padded to 9 characters on every write,
        ''' the same as HTU_NO. The consistency checks call Trim on it, so it must not be Nothing;
        ''' Initialize sets it to an empty string.
        ''' </summary>
        Public JYU_NO As String
        Public SETL_YMD As String
        ''' <summary>
        ''' Slip date. The insert, update and delete compare it as a string against
        ''' FK01.gunyINP_MIN_YMD_JYUHTU and FK01.gunyINP_MAX_YMD_JYUHTU. It must therefore use the
        ''' same fixed-width layout as those settings, or the string order will not follow the
        ''' calendar order.
        ''' </summary>
        Public DEN_YMD As String
        Public SIYO_NITTEI As String
        Public START_YMD As String
        Public HAIT_YMD As String
        Public HAIT_TIME As String
        Public HAIT_KBN As String
        Public HAIT_JOKEN As String
        Public END_YMD As String
        Public HENK_TIME As String
        Public HENK_KBN As String
        Public HENK_JOKEN As String
        Public KIKAN As String
        Public TIKU_CD As String
        Public SIHSK_CD As String
        Public SIRSK_CD As String
        Public GOTANTOU As String
        ''' <summary>
        ''' Enum fields such as this one are read with CType from the numeric column. They are
        ''' written back with CStr, which yields the enum's underlying number, so the column always
        ''' holds the numeric code and never the member name.
        ''' </summary>
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public KENMEI As String
        ''' <summary>
        ''' When this is non-blank on an insert, InsertOneDenpyo adds one to HINDO of the
        ''' M34_CHOKUSOSAKI row with the trimmed code. Updates and deletes leave that counter
        ''' unchanged.
        ''' </summary>
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        ''' <summary>
        ''' Status code written as its number. The HtuState search condition compares against this
        ''' column, and Initialize defaults it to Hatyu.
        ''' </summary>
        Public HTU_STATE As FKDef.genmHtuState
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public FILE_PATH As String
        Public IMPORT_FL As Integer
        Public TORIHIKI_HOU As String
        Public CHECK_FL As Integer
        Public DENHA_FL As Integer
        ''' <summary>
        ''' TRK_YMD, MNT_YMD and CHG_YMD hold text in yyyy/MM/dd HH:mm:ss form after a read. The
        ''' insert writes PI_MntYmd into all three columns instead of these values. The header
        ''' update writes only MNT_YMD and CHG_YMD, which leaves the stored TRK_YMD unchanged.
        ''' </summary>
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        ''' <summary>
        ''' Input user code, written as given by the header insert and update. INPMAN_RM holds its
        ''' short name, read through a second join to M29_TANTO.
        ''' </summary>
        Public INPMAN As String
        ''' <summary>
        ''' Row counter read from D21_HTU_HD. UpdateOneDenpyo and DeleteOneDenpyo pass it to
        ''' Lock_D21_HTU_HD, which returns -100 if the stored counter has changed since the read.
        ''' Initialize sets it to -1, which skips that comparison. An insert stores 0, and each
        ''' header update adds 1 in SQL.
        ''' </summary>
        Public CNTER As Integer
        '*** 追加項目（受注データ情報）***
        Public CNTER_Jyu As Integer                '受注テーブル用
        '*** 追加項目（担当者コードの設定値）***
        Public M27_TAN_CD As String                '地区マスタより
        ''' <summary>
        ''' M27_TAN_CD and this field are staff codes taken from the area master and from the
        ''' supplier master's EIG_TNT_CD. The query turns a missing master row into an empty string.
        ''' </summary>
        Public M42_TAN_CD As String           '仕入先マスタより
        '*** 追加項目（仕入先マスタの関連項目）***
        Public KNG_HSU_FL As FKDef.genmKngHsuFl                   '仕入先マスタより
        ''' <summary>
        ''' KNG_HSU_FL and this flag come from the supplier master. A missing supplier row gives 0
        ''' through ISNULL before the CType to the enum.
        ''' </summary>
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl                 '          〃
        ''' <summary>
        ''' Supplier master counter, or -1 when no supplier row matched. This class only reads it
        ''' and keeps it here.
        ''' </summary>
        Public CNTER_Sir As Integer           '          〃
        '*** 追加項目（画面項目部リスト）　***
        Public Bd As List(Of gtypHtuBd)  'ボディ部
        ''' <summary>
        ''' Tells WriteFromList what to do with the whole slip: Add, Upd and Del each call the
        ''' matching one-slip writer, and Skip leaves the slip untouched. The Bd list above holds
        ''' the lines, and each line carries its own KousinSiji, which only the insert and update
        ''' look at.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        '*** 追加項目（マスタからの付加データ）***
        Public TIKU_NM As String              '地区名称
        ''' <summary>
        ''' The master names in this group are read through ISNULL, so after a read they hold empty
        ''' strings instead of DBNull when no master row matches.
        ''' </summary>
        Public SIRSK_NM1 As String            '仕入先名称１
        Public SIRSK_NM2 As String            '          〃  ２
        Public SIRSK_RM As String             '          〃  略称
        Public TAN_RM As String               '担当者略称
        Public JIGYOU_RM As String            '事業名
        '*** 追加項目（ビューからの付加データ）***
        Public INPMAN_RM As String            '入力者略称
        ''' <summary>
        ''' Highest HMEI_SEQ among the lines appended by SetToStructBd. It is 0 after Initialize and
        ''' stays 0 on header-only reads. For lines read with sequences 1, 3 and 2, it ends at 3.
        ''' </summary>
        Public Max_HMEI_SEQ As Integer

        ''' <summary>
        ''' Resets every field to its empty value: blank strings, zero numbers, -1 for the three
        ''' counters, Skip for KousinSiji and a new Bd list. It must run before Bd is used, because
        ''' a structure created with New has Bd set to Nothing.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.SETL_YMD = ""
            Me.DEN_YMD = ""
            Me.SIYO_NITTEI = ""
            Me.START_YMD = ""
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
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = ""
            Me.GOTANTOU = ""
            Me.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.KENMEI = ""
            Me.CHOKUSO_CD = ""
            Me.CHOKUSO_NM1 = ""
            Me.CHOKUSO_NM2 = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
            Me.HTU_STATE = FKDef.genmHtuState.Hatyu
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            Me.MEMO = ""
            Me.FILE_PATH = ""
            Me.IMPORT_FL = 0
            Me.TORIHIKI_HOU = ""
            Me.CHECK_FL = 0
            Me.DENHA_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 is the value the lock functions read as "no counter recorded", so a freshly
            ' initialized structure skips their comparison.
            Me.CNTER = -1
            Me.CNTER_Jyu = -1
            Me.M27_TAN_CD = ""
            Me.M42_TAN_CD = ""
            Me.KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            Me.TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Me.CNTER_Sir = -1
            ' A new list is created rather than clearing the old one. A structure value that
            ' GetDenpyoLst has already added to its result list therefore keeps its own lines when
            ' this working structure is refilled.
            Me.Bd = New List(Of gtypHtuBd)
            Me.Bd.Clear()
            ' Skip is the default, so WriteFromList ignores a freshly read slip until the caller
            ' marks it Add, Upd or Del.
            Me.KousinSiji = enmKouSiji.Skip
            Me.TIKU_NM = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""
            Me.Max_HMEI_SEQ = 0
        End Sub

        ''' <summary>
        ''' コピーメソッド
        ''' </summary>
        ''' <returns></returns>
        Public Shadows Function Clone() As gtypHtuHd
            ' MemberwiseClone copies every field, but Bd is a reference, so on its own the copy
            ' would share its line list with this structure. The steps below give each side a
            ' separate list of cloned lines.
            Dim cloneData As Object = Me.MemberwiseClone
            Dim retValue As gtypHtuHd
            ' Fallback for a Nothing result. A new structure has Bd unset until the assignment
            ' near the end gives it the copied list.
            If cloneData Is Nothing Then
                retValue = New gtypHtuHd
            Else
                retValue = CType(cloneData, gtypHtuHd)
            End If
            Dim BdClone As List(Of gtypHtuBd)   '発注データボディのクローン
            Dim BdDeepCopy As List(Of gtypHtuBd)   '発注データボディのディープコピー

            '発注ボディのクローン作成
            BdClone = New List(Of gtypHtuBd)
            BdDeepCopy = New List(Of gtypHtuBd)
            ' Requires Bd to be non-Nothing, so Initialize or a read must have run first. Each
            ' line is cloned twice, once for each of the two new lists.
            For i As Integer = 0 To Me.Bd.Count - 1
                BdClone.Add(Me.Bd(i).Clone())
                BdDeepCopy.Add(Me.Bd(i).Clone())
            Next i

            '発注ボディのクローン
            Me.Bd = BdClone
            '発注ボディのディープコピー
            retValue.Bd = BdDeepCopy

            ' Me.Bd was replaced as well, so this structure and the returned copy each hold a
            ' fresh list. A reference to the old list taken before the call no longer reaches
            ' either of them.
            Return retValue
        End Function

    End Structure
    ''' <summary>
    ''' One slip line. It holds the D22_HTU_BD columns, lookup names, received-goods totals and item
    ''' master values. All of its fields are value types or strings, so its Clone needs only a
    ''' memberwise copy.
    ''' </summary>
    Public Structure gtypHtuBd
        '*** 追加項目（共通項目）***
        Public DelChk As Boolean               'チェックボックスフラグ（伝票の削除処理で参照する）
        ''' <summary>
        ''' Sequence of the line within the slip. With HDATA_NO and KAISYA_CD it selects the row
        ''' that Update_D22_HTU_BD and Delete_D22_HTU_BD change. The insert writes it as given and
        ''' does not assign it. DelChk above, when True, removes the line from TOTAL_KIN and
        ''' LINE_CNT in the header writes.
        ''' </summary>
        Public HMEI_SEQ As Integer
        ''' <summary>
        ''' Row number on the slip. The default read order sorts lines by it. A line whose LINE_NO
        ''' equals FK01.gunyTAX_LAST_LINE_NO is left out of LINE_CNT unless its DENKU_CD is "995" or
        ''' "996".
        ''' </summary>
        Public LINE_NO As Integer              '行番号
        ''' <summary>
        ''' Trimmed when read. The line counting in the header writes compares it exactly with the
        ''' strings "995" and "996".
        ''' </summary>
        Public DENKU_CD As String              '伝票区分コード
        ''' <summary>
        ''' Line-level link to a sales order. For Add lines, and for Upd lines in an update, it must
        ''' agree with JYU_NO: both set, or 0 with a blank JYU_NO and a JMEI_SEQ of 0.
        ''' </summary>
        Public JDATA_NO As Integer             '受注データNo
        Public JYU_NO As String                '受注番号
        ''' <summary>
        ''' Sales-order line sequence. In a line-mode read, it and JDATA_NO join D07_JYU_BD to fill
        ''' JLINE_NO.
        ''' </summary>
        Public JMEI_SEQ As Integer             '受発注明細連番
        ''' <summary>
        ''' Row number of the linked sales-order line, or 0 when no D07_JYU_BD row matches. Only
        ''' line-mode reads fill it, and no write method stores it.
        ''' </summary>
        Public JLINE_NO As Integer
        Public NYUUKA_FL As FKDef.genmNyuukaFl     '入荷フラグ
        Public SOUKO_CD As String              '倉庫コード
        Public HIN_CD As String                '品コード
        Public HIN_NM1 As String               '品名１
        Public KIKAKU As String                '規格
        Public HIN_SYU_CD As String            '品種コード
        Public KOUSEIHIN_FL As FKDef.genmKouseiHinFl   '構成品フラグ
        Public KAZEI_CD As String              '課税区分
        ''' <summary>
        ''' Whole-number tax rate, written unquoted with CStr.
        ''' </summary>
        Public ZEIRIT As Integer               '税率
        Public SUR As Decimal                  '数量
        Public TANI_NM As String               '単位名
        Public TANKA As Decimal                '単価
        Public KIN As Decimal                  '金額
        ''' <summary>
        ''' Amount excluding tax. For each line that is counted, ZEIOFF plus IKKATUZEI is added to
        ''' the header TOTAL_KIN.
        ''' </summary>
        Public ZEIOFF As Decimal
        ''' <summary>
        ''' Tax amount. It is stored and copied to history, but it is not part of TOTAL_KIN.
        ''' </summary>
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal            '一括計上消費税
        Public MEI_START_YMD As String         '納入期限（開始日付）
        Public MEI_END_YMD As String           '納入期限（終了日付）
        Public KIKAN As String                 '納入期限その他
        Public BIKOU As String                 '備考
        Public BIKOU2 As String                '備考２
        Public CHECK_MK As Integer             'チェック
        Public TRK_YMD As String               'レコード作成日時
        Public MNT_YMD As String               'レコード修正日時
        Public CHG_YMD As String               'レコード変更日時
        Public INPMAN As String                '入力者
        ''' <summary>
        ''' Line counter as read. The line update adds 1 in SQL and the insert writes 0. No lock
        ''' check in this class compares it.
        ''' </summary>
        Public CNTER As Integer                'カウンタ項目
        ''' <summary>
        ''' Action for this line. InsertOneDenpyo writes only Add lines; UpdateOneDenpyo handles
        ''' Add, Upd and Del; Skip lines are never written. Del lines are also left out of TOTAL_KIN
        ''' and LINE_CNT.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        ''' <summary>
        ''' Together with DOUJIHTU_JMEI_SEQ, this names a sales-order line ordered along with this
        ''' line. When both are non-zero and equal JDATA_NO and JMEI_SEQ, InsertOneDenpyo writes
        ''' this slip's numbers into that D07_JYU_BD row.
        ''' </summary>
        Public DOUJIHTU_JDATA_NO As Integer
        Public DOUJIHTU_JMEI_SEQ As Integer
        '*** 追加項目（コード名称等）***
        Public DENKU_RM As String            '伝票区分略名
        Public SOUKO_RM As String            '倉庫略称
        Public HIN_SYU_RM As String            '品種略称
        ''' <summary>
        ''' Read through ISNULL with a default of 0 before the CType, so a line whose item type is
        ''' missing from M62_HIN_SYU still converts.
        ''' </summary>
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr            '品種分類
        Public KAZEI_RM As String            '課税区分略名
        '*** 追加項目（入荷データ情報）***
        Public NyuukaCnt As Integer             '入荷件数
        ''' <summary>
        ''' NyuukaCnt, NyuukaSur and NyuukaKin are COUNT and SUM over the D23_HTU_NYUUKA rows of
        ''' this line, and are 0 when there are none. They are the reason the line-mode query needs
        ''' GROUP BY.
        ''' </summary>
        Public NyuukaSur As Decimal             '入荷数量
        Public NyuukaKin As Decimal             '入荷金額
        '*** 追加項目（品明細マスタの関連項目）***
        Public Hin_JIGYOU_CD As String        '登録時の事業所コード
        Public Hin_SYOKEIHI_FL As Integer           '消耗品フラグ
        Public Hin_KAZEI_SIRCD As String            '既定仕入先コード
        ''' <summary>
        ''' Item master prices in this group are 0 when the line's HIN_CD has no M52_HIN row,
        ''' because the query wraps each of them in ISNULL.
        ''' </summary>
        Public Hin_MESSON_TNK_NUKI As Decimal
        Public Hin_MESSON_TNK_KOMI As Decimal
        Public Hin_TANI_JUR As Decimal            '単位重量(g)
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi                'KKOHIN_FLがＦｌａｇの時参照する 'GetFlag追加
        ''' <summary>
        ''' Resets the line to blank strings and zero numbers, with CNTER -1 and KousinSiji Skip, so
        ''' an untouched line is not written by the insert or the update.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False
            Me.HMEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            ' JLINE_NO is reset like the other fields even though only reads fill it.
            Me.JLINE_NO = 0 '20200612
            Me.NYUUKA_FL = FKDef.genmNyuukaFl.Mi
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KOUSEIHIN_FL = FKDef.genmKouseiHinFl.Ippan
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.MEI_START_YMD = ""
            Me.MEI_END_YMD = ""
            Me.KIKAN = ""
            Me.BIKOU = ""
            Me.BIKOU2 = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 matches the header convention for a counter that was never read.
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
            Me.DOUJIHTU_JDATA_NO = 0
            Me.DOUJIHTU_JMEI_SEQ = 0
            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
            Me.KAZEI_RM = ""
            Me.NyuukaCnt = 0
            Me.NyuukaSur = 0
            Me.NyuukaKin = 0
            Me.Hin_JIGYOU_CD = ""
            Me.Hin_SYOKEIHI_FL = 0
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_MESSON_TNK_NUKI = 0
            Me.Hin_MESSON_TNK_KOMI = 0
            Me.Hin_TANI_JUR = 0
            Me.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
        End Sub

        ''' <summary>
        ''' コピーメソッド
        ''' </summary>
        ''' <returns></returns>
        Public Shadows Function Clone() As gtypHtuBd
            ' MemberwiseClone returns a boxed copy. Because no field is a mutable reference, the
            ' unboxed result is independent of this line.
            Dim cloneData As Object = Me.MemberwiseClone
            Dim retValue As gtypHtuBd
            If cloneData Is Nothing Then
                retValue = New gtypHtuBd
            Else
                retValue = CType(cloneData, gtypHtuBd)
            End If
            ' The Nothing branch above gives an all-default line with Nothing strings, not the
            ' values Initialize sets.
            Return retValue
        End Function
    End Structure
    ''' <summary>
    ''' Filter set for MakeSqlRead. A value of 0 for numbers, an empty string for text and -1 for
    ''' ImportFl and HtuState mean "no filter". Each range end is applied on its own, so setting
    ''' only a _Fr value gives an open-ended range.
    ''' </summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' Inclusive bounds on HDATA_NO. GetOneDenpyo sets both ends to the same number to fetch
        ''' one slip. 0 cannot serve as a real bound because it means unset.
        ''' </summary>
        Public HDataNo_Fr As Integer
        Public HDataNo_To As Integer
        ''' <summary>
        ''' Trimmed and padded on the left to 9 characters before the comparison, so it lines up
        ''' with the stored padded HTU_NO. A bound of "50" is compared as seven spaces followed by
        ''' "50".
        ''' </summary>
        Public HtuNo_Fr As String
        Public HtuNo_To As String
        Public JDataNo_Fr As Integer
        ''' <summary>
        ''' Setting this also adds JDATA_NO &lt;&gt; 0. Without that test, every unlinked slip would
        ''' pass the upper bound, because 0 is below any positive value.
        ''' </summary>
        Public JDataNo_To As Integer
        Public JyuNo_Fr As String
        ''' <summary>
        ''' Setting this also excludes slips whose JYU_NO is blank. A blank number sorts below
        ''' padded digits and would otherwise pass the upper bound.
        ''' </summary>
        Public JyuNo_To As String
        ''' <summary>
        ''' -1 disables the filter, so 0 can still be searched for as a real flag value.
        ''' </summary>
        Public ImportFl As Integer
        Public Trk_Ymd_Fr As String
        Public Trk_Ymd_To As String
        ''' <summary>
        ''' -1 means no state filter. Any other value is compared for equality with HTU_STATE.
        ''' </summary>
        Public HtuState As Integer
        Public SihskCd As String
        Public SirskCd As String
        Public TanCd As String
        ''' <summary>
        ''' DEN_YMD bounds, compared as strings and inclusive at both ends.
        ''' </summary>
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public Inpman As String
        ''' <summary>
        ''' Raw SQL placed after ORDER BY in place of the default HDATA_NO then LINE_NO order.
        ''' GetDenpyoLst starts a new slip whenever HDATA_NO changes between adjacent rows. A custom
        ''' order must keep each slip's rows together, or one slip is split into several entries.
        ''' </summary>
        Public OrderBy As String

        ''' <summary>
        ''' Sets every condition to its "no filter" value, so a query built right after this call
        ''' filters only on the company code.
        ''' </summary>
        Public Sub Initialize()
            Me.HDataNo_Fr = 0
            Me.HDataNo_To = 0
            Me.HtuNo_Fr = ""
            Me.HtuNo_To = ""
            Me.JDataNo_Fr = 0
            Me.JDataNo_To = 0
            Me.JyuNo_Fr = ""
            Me.JyuNo_To = ""
            ' -1 rather than 0, because 0 is a flag value that can be searched for.
            Me.ImportFl = -1
            Me.Trk_Ymd_Fr = ""
            Me.Trk_Ymd_To = ""
            Me.HtuState = -1
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.Inpman = ""
            Me.OrderBy = ""
        End Sub
    End Structure

    '------データ更新処理種別
    Public Enum enmKouSiji As Integer
        ''' <summary>
        ''' Values compared by WriteFromList for whole slips and by the insert and update for single
        ''' lines.
        ''' </summary>
        Del = -1      '削除する
        ''' <summary>
        ''' 0, the value both Initialize methods set, so unmarked data is left alone.
        ''' </summary>
        Skip = 0      '更新対象外(処理しない)
        Add = 1       '追加する
        Upd = 2       '更新する
    End Enum

    '************************************************************************************************
    '*
    '*  機能         発注データクラス初期化処理
    '*
    '*  戻り値       : なし
    '*
    '*　引数         : [ I ] Com01  Com01クラスのインスタンス  ※必須
    '*
    '*　機能説明    : クラスの初期化処理を行う
    '*
    '*  備考         :
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Sub New(ByRef PI_Com01 As Com01)

        ' Fails at construction, so later methods use m_Com01 without checking it for Nothing.
        If PI_Com01 Is Nothing Then Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01

        ' Puts the search conditions into their "no filter" state before the first read.
        Me.m_Joken.Initialize()

    End Sub

    'SQL文字列リテラル内の単一引用符を二重化する
    Private Shared Function SqlEsc(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so the surrounding concatenation still produces a
        ' complete literal.
        If PI_Value Is Nothing Then Return ""
        ' Doubles each single quote so the value stays inside its quoted SQL literal: it's becomes
        ' 'it''s'. Every quoted value built from structure fields and arguments in this class
        ' passes through here.
        Return PI_Value.Replace("'", "''")
    End Function

    '************************************************************************************************
    '*
    '*  機能         GetOneDenpyo     一伝票の取得処理
    '*
    '*  戻り値       : Integer   0 正常取得
    '*　　　　　　　：           15     対象の発注データが読めない
    '*　　　　　　　：           -255   処理失敗
    '*
    '*　引数         : [ I ] PI_DataNo      取得するデータNo
    '*　　　　　　　： [ O ] PO_Struct     取得したデータを発注データ構造体置き場にセットして返す 　※必須
    '*　　　　　　　： [ O ] PO_ErrMsg     エラー内容
    '*
    '*  機能説明     : 引数PI_DataNoのデータを読み出す
    '*
    '*  備考         :
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                 ByRef PO_Struct As gtypHtuHd, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Reads one slip by data number. It narrows m_Joken to that number, runs the MakeSqlRead
        ' query, and takes the header from the first row. Unless PI_GetHdOnly is True, it also
        ' takes one line from each row. It returns 0 on success, 15 when the database layer
        ' reports Inv, or -255 with PO_ErrMsg set on other failures.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim ds As DataSet = Nothing

        ' Starts at -255, so every Exit Try before the success assignment returns failure.
        GetOneDenpyo = -255

        Try
            PO_ErrMsg = ""

            ' Overwrites the shared search conditions. Any conditions a caller prepared for
            ' GetDenpyoLst are lost after this call.
            With Me.m_Joken
                .Initialize()
                ' With both bounds equal, only HDATA_NO = PI_DataNo for the current company
                ' matches.
                .HDataNo_Fr = PI_DataNo
                .HDataNo_To = PI_DataNo
            End With

            'データセットの作成
            SqlStr = Me.MakeSqlRead(PI_GetHdOnly)

            ds = New DataSet
            ' Com01 fills the DataSet, and its result code, not the row count, chooses the path
            ' below.
            retc = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            If retc <> Com01Def.Com01Err.Ok Then
                ' Inv is returned as 15 with no message, which lets a caller tell a missing slip
                ' from a failed read.
                If retc = Com01Def.Com01Err.Inv Then '無効データの場合は前データ取得とみなす
                    GetOneDenpyo = 15
                Else
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With ds.Tables(0)
                '最初の行でHD項目をセット、2行目以降はBD項目のみをセットする
                Dim dr As DataRow = .Rows(0)
                'HDの内容をセット
                Me.SetToStructHd(dr, PO_Struct)

                ' SetToStructHd has already reset PO_Struct, including a new empty Bd, so lines
                ' from an earlier read do not carry over.
                If PI_GetHdOnly = False Then
                    'Bd部の読み込み
                    For dtIndex As Integer = 0 To .Rows.Count - 1
                        ' The loop starts again at row 0 because in the joined result the first
                        ' row carries both the header and the first line.
                        dr = .Rows(dtIndex)
                        Me.SetToStructBd(dr, PO_Struct)
                    Next
                End If
            End With

            ' Reached only after the header and, if requested, all lines were copied.
            GetOneDenpyo = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with this class and
            ' method name after the exception text.
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
            ' Errors from Dispose are swallowed so they cannot replace the result or message
            ' already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         GetDenpyoLst     検索済み複数伝票の読出し
    '*
    '*  戻り値       : Integer   0 正常取得　
    '*　　　　　　　：           15     対象の発注データが読めない
    '*　　　　　　  ：           -255   処理失敗
    '*
    '*　引数         : [ O ] PO_DataList   取得したデータを発注データ構造体置き場にセットして返す 　※必須 
    '*　　　　　　　： [ O ] PO_ErrMsg     エラー内容
    '*
    '*  機能説明     : 事前に検索済み（検索条件に一致する）の複数伝票を発注データ構造体に読込む
    '*
    '*  備考         :
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypHtuHd), _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Reads every slip that matches the conditions the caller placed in m_Joken beforehand,
        ' and appends one gtypHtuHd per slip to PO_DataList. It relies on the rows of one slip
        ' being adjacent in the result, which the default ORDER BY on HDATA_NO provides.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim ds As DataSet = Nothing
        ' Reused working structure. Each Add stores a copy of the structure, and SetToStructHd
        ' gives it a new Bd list, so entries already in the list keep their own lines.
        Dim wStruct As New gtypHtuHd

        ' Starts at -255, so an Exit Try or an exception returns failure even if part of the list
        ' was filled.
        GetDenpyoLst = -255

        Try
            PO_ErrMsg = ""

            'チェック
            If PO_DataList Is Nothing Then
                ' The list is passed ByRef but must be created by the caller; a Nothing list is
                ' reported rather than replaced.
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Exit Try
            End If
            ' Existing entries are removed first, so the list only ever holds results of this
            ' call.
            PO_DataList.Clear()

            'データセットの作成
            SqlStr = Me.MakeSqlRead(PI_GetHdOnly)

            ds = New DataSet
            ' Uses m_Joken exactly as the caller left it, including any custom OrderBy.
            retc = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            If retc <> Com01Def.Com01Err.Ok Then
                ' Inv returns 15 with an empty list and no message.
                If retc = Com01Def.Com01Err.Inv Then '無効データの場合は前データ取得とみなす
                    GetDenpyoLst = 15
                Else
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With ds.Tables(0)
                'wStructの内容を全クリアして、最初の行でHD項目をセット、2行目以降は
                'HD項目をクリアして、BD項目のみをセットする
                Dim dr As DataRow = .Rows(0)
                'HDの内容をセット
                Me.SetToStructHd(dr, wStruct)

                ' Key-break loop. For rows with HDATA_NO 5, 5, 7, wStruct starts as slip 5 and
                ' rows 0 and 1 add their lines. Row 2 differs, so slip 5 with two lines is added,
                ' wStruct is refilled from row 2 and receives that row's line. After the loop slip
                ' 7 is added, giving two entries.
                For dtIndex As Integer = 0 To .Rows.Count - 1
                    'データのナンバーがブレイクしたらデータを追加する
                    If CInt(.Rows(dtIndex).Item("HDATA_NO")) <> wStruct.HDATA_NO Then
                        ' Adds a copy of the structure value. Its Bd list reference is kept by
                        ' that copy when SetToStructHd then gives wStruct a fresh list.
                        PO_DataList.Add(wStruct) 'キーブレイク時に追加

                        dr = .Rows(dtIndex)
                        Me.SetToStructHd(dr, wStruct) 'キーブレイク時のHD項目セット
                    End If
                    ' In header-only mode each row is one slip. Every row after the first
                    ' therefore causes a break, and no lines are added.
                    If PI_GetHdOnly = False Then
                        dr = .Rows(dtIndex)
                        Me.SetToStructBd(dr, wStruct) 'BD項目セット
                    End If
                Next
                ' The last slip has no following key change, so it is added here. With at least
                ' one row, this adds exactly one final entry.
                PO_DataList.Add(wStruct) '最後の伝票を追加
            End With

            GetDenpyoLst = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         MakeSqlRead  データ読込用のSQL文字列の作成
    '*
    '*  戻り値       : String  SQL文字列
    '*
    '*　引数         : [I] PI_GetHdOnly  ヘッダ部のみ読み込む場合はTrue
    '*
    '*  機能説明     : データ読込用のSQL文字列を作成する
    '*
    '*  (作成)       : 20/03/16
    '************************************************************************************************
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        ' Builds one SELECT over D21_HTU_HD and its joins. With PI_GetHdOnly False it returns one
        ' row per line, adding line columns, line lookups and received-goods totals. With True it
        ' returns one row per header with header lookups only. Filters come from m_Joken, and
        ' every row is limited to the company code FK01.gstrKaiCd.
        Dim S As New StringBuilder()

        S.Length = 0
        S.AppendLine("SELECT ")
        S.AppendLine(" HH.KAISYA_CD, ")
        S.AppendLine(" HH.HDATA_NO, ")
        S.AppendLine(" HH.HTU_NO, ")
        S.AppendLine(" HH.JDATA_NO, ")
        S.AppendLine(" HH.JYU_NO, ")
        S.AppendLine(" HH.SETL_YMD, ")
        S.AppendLine(" HH.DEN_YMD, ")
        S.AppendLine(" HH.SIYO_NITTEI, ")
        S.AppendLine(" HH.START_YMD, ")
        S.AppendLine(" HH.HAIT_YMD, ")
        S.AppendLine(" HH.HAIT_TIME, ")
        S.AppendLine(" HH.HAIT_KBN, ")
        S.AppendLine(" HH.HAIT_JOKEN, ")
        S.AppendLine(" HH.END_YMD, ")
        S.AppendLine(" HH.HENK_TIME, ")
        S.AppendLine(" HH.HENK_KBN, ")
        S.AppendLine(" HH.HENK_JOKEN, ")
        S.AppendLine(" HH.KIKAN, ")
        S.AppendLine(" HH.TIKU_CD, ")
        S.AppendLine(" HH.SIHSK_CD, ")
        S.AppendLine(" HH.SIRSK_CD, ")
        S.AppendLine(" HH.GOTANTOU, ")
        S.AppendLine(" HH.GENKAKE_FL, ")
        S.AppendLine(" HH.TAX_PROC_FL, ")
        S.AppendLine(" HH.TAN_CD, ")
        S.AppendLine(" HH.BUKA_CD, ")
        S.AppendLine(" HH.JIGYOU_CD, ")
        S.AppendLine(" HH.KENMEI, ")
        S.AppendLine(" HH.CHOKUSO_CD, ")
        S.AppendLine(" HH.CHOKUSO_NM1, ")
        S.AppendLine(" HH.CHOKUSO_NM2, ")
        S.AppendLine(" HH.POST_NO, ")
        S.AppendLine(" HH.ADR1, ")
        S.AppendLine(" HH.ADR2, ")
        S.AppendLine(" HH.TELNO, ")
        S.AppendLine(" HH.HTU_STATE, ")
        S.AppendLine(" HH.TEKI_CD, ")
        S.AppendLine(" HH.TEKI_NM1, ")
        S.AppendLine(" HH.TEKI_NM2, ")
        S.AppendLine(" HH.MEMO, ")
        S.AppendLine(" HH.FILE_PATH, ")
        S.AppendLine(" HH.IMPORT_FL, ")
        S.AppendLine(" HH.TORIHIKI_HOU, ")
        S.AppendLine(" HH.CHECK_FL, ")
        S.AppendLine(" HH.DENHA_FL, ")
        S.AppendLine(" HH.TRK_YMD, ")
        S.AppendLine(" HH.MNT_YMD, ")
        S.AppendLine(" HH.CHG_YMD, ")
        S.AppendLine(" HH.INPMAN, ")
        S.AppendLine(" HH.CNTER, ")
        ' Line columns are selected only when lines are joined. Names that clash with header
        ' columns get a Bd_ alias, which SetToStructBd reads.
        If Not PI_GetHdOnly Then
            S.AppendLine(" HB.HMEI_SEQ, ")
            S.AppendLine(" HB.LINE_NO, ")
            S.AppendLine(" HB.DENKU_CD, ")
            S.AppendLine(" HB.JDATA_NO AS Bd_JDATA_NO, ")
            S.AppendLine(" HB.JYU_NO AS Bd_JYU_NO, ")
            S.AppendLine(" HB.JMEI_SEQ, ")
            S.AppendLine(" HB.NYUUKA_FL, ")
            S.AppendLine(" HB.SOUKO_CD, ")
            S.AppendLine(" HB.HIN_CD, ")
            S.AppendLine(" HB.HIN_NM1, ")
            S.AppendLine(" HB.KIKAKU, ")
            S.AppendLine(" HB.HIN_SYU_CD, ")
            S.AppendLine(" HB.KOUSEIHIN_FL, ")
            S.AppendLine(" HB.KAZEI_CD, ")
            S.AppendLine(" HB.ZEIRIT, ")
            S.AppendLine(" HB.SUR, ")
            S.AppendLine(" HB.TANI_NM, ")
            S.AppendLine(" HB.TANKA, ")
            S.AppendLine(" HB.KIN, ")
            S.AppendLine(" HB.ZEIOFF, ")
            S.AppendLine(" HB.ZEI, ")
            S.AppendLine(" HB.IKKATUZEI, ")
            S.AppendLine(" HB.MEI_START_YMD, ")
            S.AppendLine(" HB.MEI_END_YMD, ")
            S.AppendLine(" HB.KIKAN AS Bd_KIKAN, ")
            S.AppendLine(" HB.BIKOU, ")
            S.AppendLine(" HB.BIKOU2, ")
            S.AppendLine(" HB.CHECK_MK, ")
            S.AppendLine(" HB.TRK_YMD AS Bd_TRK_YMD, ")
            S.AppendLine(" HB.MNT_YMD AS Bd_MNT_YMD, ")
            S.AppendLine(" HB.CHG_YMD AS Bd_CHG_YMD, ")
            S.AppendLine(" HB.INPMAN AS Bd_INPMAN, ")
            S.AppendLine(" HB.CNTER AS Bd_CNTER, ")
            ' Each line lookup is wrapped in ISNULL, so a missing master row gives '' or 0 and the
            ' conversions in SetToStructBd never meet DBNull for these columns.
            S.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            S.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            S.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' CStr(0) puts the literal 0 into the SQL as the default for enum-typed lookup
            ' columns.
            S.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " & CStr(0) & ") AS HIN_SYU_BNR, ")
            S.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            ' COUNT and SUM over the line's D23_HTU_NYUUKA rows. The LEFT JOIN repeats a line once
            ' per received row, and GROUP BY folds those repeats back into one row per line. A
            ' line with no received rows gets a count of 0, and ISNULL turns its empty sums into
            ' 0.
            S.AppendLine(" ISNULL(COUNT(HNR.NYUUKA_NO), 0) AS NyuukaCnt, ")
            S.AppendLine(" ISNULL(SUM(HNR.SIR_SUR), 0) AS NyuukaSur, ")
            S.AppendLine(" ISNULL(SUM(HNR.SIR_KIN), 0) AS NyuukaKin, ")
            S.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            S.AppendLine(" ISNULL(HN.SYOKEIHI_FL, 0) AS Hin_SYOKEIHI_FL, ")
            S.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            S.AppendLine(" ISNULL(HN.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ")
            S.AppendLine(" ISNULL(HN.MESSON_TNK_KOMI, 0) AS Hin_MESSON_TNK_KOMI, ")
            S.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            S.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & CStr(0) & ") AS Hin_ZAIKO_YOUHI, ")
            ' Row number of the linked sales-order line, or 0 when the line has no D07_JYU_BD
            ' match.
            S.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ") '20200612
        End If '20200612
        ' Header lookups are selected in both modes. A missing sales-order header gives CNTER_Jyu
        ' -1, which Lock_D06_JYU_HD treats as "no counter to compare".
        S.AppendLine(" ISNULL(JH.CNTER, -1) AS CNTER_Jyu, ")
        S.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        S.AppendLine(" ISNULL(TI.TAN_CD, '') AS M27_TAN_CD, ")
        S.AppendLine(" ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, ")
        S.AppendLine(" ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, ")
        S.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        ' The supplier's EIG_TNT_CD column is exposed under the name M42_TAN_CD.
        S.AppendLine(" ISNULL(SR.EIG_TNT_CD, '') AS M42_TAN_CD, ")
        S.AppendLine(" ISNULL(SR.KNG_HSU_FL, " & CStr(0) & ") AS KNG_HSU_FL, ")
        S.AppendLine(" ISNULL(SR.TAX_HSU_FL, " & CStr(0) & ") AS TAX_HSU_FL, ")
        S.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")
        S.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        ' M29_TANTO is joined twice under different aliases: once for the staff code TAN_CD and
        ' once for the input user INPMAN.
        S.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")
        S.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")

        S.AppendLine("FROM ")
        S.AppendLine(" D21_HTU_HD AS HH ")
        If Not PI_GetHdOnly Then
            ' INNER JOIN, so a slip with no line rows drops out of line-mode reads entirely, while
            ' header-only reads still return it.
            S.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
            S.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
            ' Each join here matches on the logged-in company code as well as on its own key,
            ' except the join to M01_KAZEI_HD.
            S.AppendLine("   HB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            S.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            S.AppendLine("   DK.DENKU_CD = HB.DENKU_CD AND ")
            S.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            S.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            S.AppendLine("   SK.SOUKO_CD = HB.SOUKO_CD AND ") '20200625
            S.AppendLine("   SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            S.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            S.AppendLine("   HS.HIN_SYU_CD = HB.HIN_SYU_CD AND ")
            S.AppendLine("   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            S.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' Matched on the tax code only, with no company condition.
            S.AppendLine("   KH.KAZEI = HB.KAZEI_CD  ")

            ' Received-goods rows are matched on both HDATA_NO and HMEI_SEQ, so each line collects
            ' only its own receipts.
            S.AppendLine(" LEFT JOIN D23_HTU_NYUUKA AS HNR ON ")
            S.AppendLine("   HNR.HDATA_NO = HB.HDATA_NO AND ")
            S.AppendLine("   HNR.HMEI_SEQ = HB.HMEI_SEQ AND ")
            S.AppendLine("   HNR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            S.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            S.AppendLine("   HN.HIN_CD = HB.HIN_CD AND ")
            S.AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' The sales-order line is matched by the line's own JDATA_NO and JMEI_SEQ; unlinked
            ' lines with 0 values find no row.
            S.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            S.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ")
            S.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ AND ")
            S.AppendLine("   JB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End If

        ' Joined through the header's JDATA_NO, so a slip with JDATA_NO 0 gets the ISNULL
        ' defaults.
        S.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
        S.AppendLine("   JH.JDATA_NO = HH.JDATA_NO AND ")
        S.AppendLine("   JH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        S.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        S.AppendLine("   TI.TIKU_CD = HH.TIKU_CD AND ")
        S.AppendLine("   TI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        S.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        S.AppendLine("   SR.SIRSK_CD = HH.SIRSK_CD AND ")
        S.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        S.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        S.AppendLine("   TN.TAN_CD = HH.TAN_CD AND ")
        S.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        S.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        S.AppendLine("   M29_INP.TAN_CD = HH.INPMAN AND ")
        S.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        S.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        S.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ")
        S.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' Each active condition is appended followed by AND, and the company test always comes
        ' last. The chain therefore never ends with a dangling AND, even when no m_Joken filter is
        ' set.
        S.AppendLine("WHERE ")

        With Me.m_Joken
            ' Numeric bounds are inserted as plain numbers. 0 means unset, so 0 itself cannot be
            ' searched for.
            If .HDataNo_Fr <> 0 Then S.AppendLine(" HH.HDATA_NO >= " & CStr(.HDataNo_Fr) & " AND ")
            If .HDataNo_To <> 0 Then S.AppendLine(" HH.HDATA_NO <= " & CStr(.HDataNo_To) & " AND ")

            ' Padded the same way the writes pad HTU_NO, so the string comparison follows numeric
            ' order.
            If .HtuNo_Fr <> "" Then S.AppendLine(" HH.HTU_NO >= '" & SqlEsc(.HtuNo_Fr.Trim.PadLeft(9)) & "' AND ")
            If .HtuNo_To <> "" Then S.AppendLine(" HH.HTU_NO <= '" & SqlEsc(.HtuNo_To.Trim.PadLeft(9)) & "' AND ")

            If .JDataNo_Fr <> 0 Then S.AppendLine(" HH.JDATA_NO >= " & CStr(.JDataNo_Fr) & " AND ")
            If .JDataNo_To <> 0 Then
                ' Example: with To = 100, this line keeps out slips whose JDATA_NO is 0, which
                ' would otherwise match because 0 <= 100.
                S.AppendLine(" HH.JDATA_NO <> 0 AND ")
                S.AppendLine(" HH.JDATA_NO <= " & CStr(.JDataNo_To) & " AND ")
            End If

            If .JyuNo_Fr <> "" Then S.AppendLine(" HH.JYU_NO >= '" & SqlEsc(.JyuNo_Fr.Trim.PadLeft(9)) & "' AND ")
            If .JyuNo_To <> "" Then
                ' Blank numbers are excluded here because padded spaces sort below any digit
                ' string and would satisfy the upper bound.
                S.AppendLine(" LTRIM(HH.JYU_NO) <> '' AND ")
                S.AppendLine(" HH.JYU_NO <= '" & SqlEsc(.JyuNo_To.Trim.PadLeft(9)) & "' AND ")
            End If

            ' -1 means no state filter; other values must match HTU_STATE exactly.
            If .HtuState <> -1 Then S.AppendLine(" HH.HTU_STATE = " & CStr(.HtuState) & " AND ")
            If .SihskCd <> "" Then S.AppendLine(" HH.SIHSK_CD = '" & SqlEsc(.SihskCd) & "' AND ")
            If .SirskCd <> "" Then S.AppendLine(" HH.SIRSK_CD = '" & SqlEsc(.SirskCd) & "' AND ")
            If .TanCd <> "" Then S.AppendLine(" HH.TAN_CD = '" & SqlEsc(.TanCd) & "' AND ")

            ' Date bounds are compared as strings and are inclusive at both ends.
            If .DenYmd_Fr <> "" Then S.AppendLine(" HH.DEN_YMD >= '" & SqlEsc(.DenYmd_Fr) & "' AND ")
            If .DenYmd_To <> "" Then S.AppendLine(" HH.DEN_YMD <= '" & SqlEsc(.DenYmd_To) & "' AND ")

            ' -1 means no import-flag filter.
            If .ImportFl <> -1 Then S.AppendLine(" HH.IMPORT_FL = " & CStr(.ImportFl) & " AND ")

            ' TRK_YMD bounds are also plain string comparisons, so they must use the column's own
            ' text layout.
            If .Trk_Ymd_Fr <> "" Then S.AppendLine(" HH.TRK_YMD >= '" & SqlEsc(.Trk_Ymd_Fr) & "' AND ")
            If .Trk_Ymd_To <> "" Then S.AppendLine(" HH.TRK_YMD <= '" & SqlEsc(.Trk_Ymd_To) & "' AND ")

            If .Inpman <> "" Then S.AppendLine(" HH.INPMAN = '" & SqlEsc(.Inpman) & "' AND ")

            ' Always present. It closes the AND chain and limits every read to the logged-in
            ' company.
            S.AppendLine(" HH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End With

        ' GROUP BY is needed only in line mode, where COUNT and SUM appear. Every non-aggregated
        ' column used in the select list is listed, so the query is accepted.
        If Not PI_GetHdOnly Then
            'SQL集計関数に必要なGROUP BY句にて明細部の全部のフィールドを指定する
            S.AppendLine("GROUP BY ")
            S.AppendLine(" HH.KAISYA_CD, ")
            S.AppendLine(" HH.HDATA_NO, ")
            S.AppendLine(" HH.HTU_NO, ")
            S.AppendLine(" HH.JDATA_NO, ")
            S.AppendLine(" HH.JYU_NO, ")
            S.AppendLine(" HH.SETL_YMD, ")
            S.AppendLine(" HH.DEN_YMD, ")
            S.AppendLine(" HH.SIYO_NITTEI, ")
            S.AppendLine(" HH.START_YMD, ")
            S.AppendLine(" HH.HAIT_YMD, ")
            S.AppendLine(" HH.HAIT_TIME, ")
            S.AppendLine(" HH.HAIT_KBN, ")
            S.AppendLine(" HH.HAIT_JOKEN, ")
            S.AppendLine(" HH.END_YMD, ")
            S.AppendLine(" HH.HENK_TIME, ")
            S.AppendLine(" HH.HENK_KBN, ")
            S.AppendLine(" HH.HENK_JOKEN, ")
            S.AppendLine(" HH.KIKAN, ")
            S.AppendLine(" HH.TIKU_CD, ")
            S.AppendLine(" HH.SIHSK_CD, ")
            S.AppendLine(" HH.SIRSK_CD, ")
            S.AppendLine(" HH.GOTANTOU, ")
            S.AppendLine(" HH.GENKAKE_FL, ")
            S.AppendLine(" HH.TAX_PROC_FL, ")
            S.AppendLine(" HH.TAN_CD, ")
            S.AppendLine(" HH.BUKA_CD, ")
            S.AppendLine(" HH.JIGYOU_CD, ")
            S.AppendLine(" HH.KENMEI, ")
            S.AppendLine(" HH.CHOKUSO_CD, ")
            S.AppendLine(" HH.CHOKUSO_NM1, ")
            S.AppendLine(" HH.CHOKUSO_NM2, ")
            S.AppendLine(" HH.POST_NO, ")
            S.AppendLine(" HH.ADR1, ")
            S.AppendLine(" HH.ADR2, ")
            S.AppendLine(" HH.TELNO, ")
            S.AppendLine(" HH.HTU_STATE, ")
            S.AppendLine(" HH.TEKI_CD, ")
            S.AppendLine(" HH.TEKI_NM1, ")
            S.AppendLine(" HH.TEKI_NM2, ")
            S.AppendLine(" HH.MEMO, ")
            S.AppendLine(" HH.FILE_PATH, ")
            S.AppendLine(" HH.IMPORT_FL, ")
            S.AppendLine(" HH.TORIHIKI_HOU, ")
            S.AppendLine(" HH.CHECK_FL, ")
            S.AppendLine(" HH.DENHA_FL, ")
            S.AppendLine(" HH.TRK_YMD, ")
            S.AppendLine(" HH.MNT_YMD, ")
            S.AppendLine(" HH.CHG_YMD, ")
            S.AppendLine(" HH.INPMAN, ")
            S.AppendLine(" HH.CNTER, ")
            S.AppendLine(" HB.HMEI_SEQ, ")
            S.AppendLine(" HB.LINE_NO, ")
            S.AppendLine(" HB.DENKU_CD, ")
            S.AppendLine(" HB.JDATA_NO, ")
            S.AppendLine(" HB.JYU_NO, ")
            S.AppendLine(" HB.JMEI_SEQ, ")
            S.AppendLine(" HB.NYUUKA_FL, ")
            S.AppendLine(" HB.SOUKO_CD, ")
            S.AppendLine(" HB.HIN_CD, ")
            S.AppendLine(" HB.HIN_NM1, ")
            S.AppendLine(" HB.KIKAKU, ")
            S.AppendLine(" HB.HIN_SYU_CD, ")
            S.AppendLine(" HB.KOUSEIHIN_FL, ")
            S.AppendLine(" HB.KAZEI_CD, ")
            S.AppendLine(" HB.ZEIRIT, ")
            S.AppendLine(" HB.SUR, ")
            S.AppendLine(" HB.TANI_NM, ")
            S.AppendLine(" HB.TANKA, ")
            S.AppendLine(" HB.KIN, ")
            S.AppendLine(" HB.ZEIOFF, ")
            S.AppendLine(" HB.ZEI, ")
            S.AppendLine(" HB.IKKATUZEI, ")
            S.AppendLine(" HB.MEI_START_YMD, ")
            S.AppendLine(" HB.MEI_END_YMD, ")
            S.AppendLine(" HB.KIKAN, ")
            S.AppendLine(" HB.BIKOU, ")
            S.AppendLine(" HB.BIKOU2, ")
            S.AppendLine(" HB.CHECK_MK, ")
            S.AppendLine(" HB.TRK_YMD, ")
            S.AppendLine(" HB.MNT_YMD, ")
            S.AppendLine(" HB.CHG_YMD, ")
            S.AppendLine(" HB.INPMAN, ")
            S.AppendLine(" HB.CNTER, ")
            S.AppendLine(" DK.DENKU_RM, ")
            S.AppendLine(" SK.SOUKO_RM, ")
            S.AppendLine(" SK.JIGYOU_CD, ")
            S.AppendLine(" HS.HIN_SYU_RM, ")
            S.AppendLine(" HS.HIN_SYU_BNR, ")
            S.AppendLine(" KH.KAZEI_RM, ")
            S.AppendLine(" HN.JIGYOU_CD, ")
            S.AppendLine(" HN.SYOKEIHI_FL, ")
            S.AppendLine(" HN.KAZEI_SIRCD, ")
            S.AppendLine(" HN.MESSON_TNK_NUKI, ")
            S.AppendLine(" HN.MESSON_TNK_KOMI, ")
            S.AppendLine(" HN.TANI_JUR, ")
            S.AppendLine(" HN.ZAIKO_YOUHI, ")
            S.AppendLine(" JB.LINE_NO, ")
            S.AppendLine(" JH.CNTER, ")
            S.AppendLine(" TI.TIKU_NM, ")
            S.AppendLine(" TI.TAN_CD, ")
            S.AppendLine(" SR.SIRSK_NM1, ")
            S.AppendLine(" SR.SIRSK_NM2, ")
            S.AppendLine(" SR.SIRSK_RM, ")
            S.AppendLine(" SR.EIG_TNT_CD, ")
            S.AppendLine(" SR.KNG_HSU_FL, ")
            S.AppendLine(" SR.TAX_HSU_FL, ")
            S.AppendLine(" SR.CNTER, ")
            S.AppendLine(" TN.TAN_RM, ")
            S.AppendLine(" M29_INP.TAN_RM, ")
            S.AppendLine(" JG.JIGYOU_RM ")
        End If

        ' The default order is HDATA_NO then LINE_NO. GetDenpyoLst's key break and the order of
        ' lines in Bd both depend on it.
        S.AppendLine("ORDER BY ")
        With Me.m_Joken
            If .OrderBy = "" Then
                S.AppendLine(" HH.HDATA_NO ASC ")
                If Not PI_GetHdOnly Then
                    S.AppendLine(" , HB.LINE_NO ASC ")
                End If
            Else
                ' A caller-supplied OrderBy is inserted verbatim and replaces the whole default
                ' order.
                S.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        ' The same text serves both GetOneDenpyo and GetDenpyoLst; only m_Joken and the flag
        ' differ.
        Return S.ToString  'SQL読込文の完成

    End Function

    '************************************************************************************************
    '*
    '*  機能         SetToStructHd  データセットから発注データ構造体へコピーする関数(HD部項目)
    '*
    '*  戻り値       : 
    '*　引数         : ByRef PI_dr          発注データ行
    '*　　　　　　　： Byref PO_Struct      発注データ構造体
    '*
    '*  機能説明     : データセットに格納されたデータを発注データ構造体のHD部にセットする
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, _
                             ByRef PO_Struct As gtypHtuHd)


        '①構造体に項目をセット

        With PO_Struct
            ' Initialize runs first, discarding any lines, Max_HMEI_SEQ and KousinSiji left from
            ' earlier use. SetToStructBd then appends to the fresh list.
            .Initialize()
            ' Text columns are trimmed, so fixed-width values such as the 9-character HTU_NO come
            ' back without their padding.
            .KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
            .HDATA_NO = CInt(PI_dr.Item("HDATA_NO"))
            .HTU_NO = CStr(PI_dr.Item("HTU_NO")).Trim
            .JDATA_NO = CInt(PI_dr.Item("JDATA_NO"))
            .JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
            .SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim
            .DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
            .SIYO_NITTEI = CStr(PI_dr.Item("SIYO_NITTEI")).Trim
            .START_YMD = CStr(PI_dr.Item("START_YMD")).Trim
            .HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
            .HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim
            .HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim
            .HAIT_JOKEN = CStr(PI_dr.Item("HAIT_JOKEN")).Trim
            .END_YMD = CStr(PI_dr.Item("END_YMD")).Trim
            .HENK_TIME = CStr(PI_dr.Item("HENK_TIME")).Trim
            .HENK_KBN = CStr(PI_dr.Item("HENK_KBN")).Trim
            .HENK_JOKEN = CStr(PI_dr.Item("HENK_JOKEN")).Trim
            .KIKAN = CStr(PI_dr.Item("KIKAN")).Trim
            .TIKU_CD = CStr(PI_dr.Item("TIKU_CD")).Trim
            .SIHSK_CD = CStr(PI_dr.Item("SIHSK_CD")).Trim
            .SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
            .GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim
            ' The stored numeric code is cast straight to the enum without a range check.
            .GENKAKE_FL = CType(PI_dr.Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
            .TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            .TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
            .BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
            .JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
            .KENMEI = CStr(PI_dr.Item("KENMEI")).Trim
            .CHOKUSO_CD = CStr(PI_dr.Item("CHOKUSO_CD")).Trim
            .CHOKUSO_NM1 = CStr(PI_dr.Item("CHOKUSO_NM1")).Trim
            .CHOKUSO_NM2 = CStr(PI_dr.Item("CHOKUSO_NM2")).Trim
            .POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
            .ADR1 = CStr(PI_dr.Item("ADR1")).Trim
            .ADR2 = CStr(PI_dr.Item("ADR2")).Trim
            .TELNO = CStr(PI_dr.Item("TELNO")).Trim
            .HTU_STATE = CType(PI_dr.Item("HTU_STATE"), FKDef.genmHtuState)
            .TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
            .TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim
            .TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim
            .MEMO = CStr(PI_dr.Item("MEMO")).Trim
            .FILE_PATH = CStr(PI_dr.Item("FILE_PATH")).Trim
            .IMPORT_FL = CInt(PI_dr.Item("IMPORT_FL"))
            .TORIHIKI_HOU = CStr(PI_dr.Item("TORIHIKI_HOU")).Trim
            .CHECK_FL = CInt(PI_dr.Item("CHECK_FL"))
            .DENHA_FL = CInt(PI_dr.Item("DENHA_FL"))
            ' CDate followed by an invariant-culture format gives the same text layout whatever
            ' the machine's regional settings are.
            .TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
            .CNTER = CInt(PI_dr.Item("CNTER"))
            '*** 追加項目（受注データ情報）***
            .CNTER_Jyu = CInt(PI_dr.Item("CNTER_Jyu"))                '受注テーブル用
            '*** 追加項目（担当者コードの設定値）***
            .M27_TAN_CD = CStr(PI_dr.Item("M27_TAN_CD")).Trim                '地区マスタより
            .M42_TAN_CD = CStr(PI_dr.Item("M42_TAN_CD")).Trim           '仕入先マスタより
            '*** 追加項目（仕入先マスタの関連項目）***
            .KNG_HSU_FL = CType(PI_dr.Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)                   '仕入先マスタより
            ' Thanks to the ISNULL defaults in the query, these casts always receive a number,
            ' even when the supplier row is missing.
            .TAX_HSU_FL = CType(PI_dr.Item("TAX_HSU_FL"), FKDef.genmTaxHsuFl)                 '          〃
            .CNTER_Sir = CInt(PI_dr.Item("CNTER_Sir"))           '          〃
            '*** 追加項目（マスタからの付加データ）***
            .TIKU_NM = CStr(PI_dr.Item("TIKU_NM")).Trim              '地区名称
            ' Names from the joins arrive as '' when nothing matched, and Trim keeps them empty.
            .SIRSK_NM1 = CStr(PI_dr.Item("SIRSK_NM1")).Trim           '仕入先名称１
            .SIRSK_NM2 = CStr(PI_dr.Item("SIRSK_NM2")).Trim           '          〃  ２
            .SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim             '          〃  略称
            .TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim                 '担当者略称
            .JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim           '事業名
            '*** 追加項目（ビューからの付加データ）***
            .INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim           '入力者略称
        End With

    End Sub

    '************************************************************************************************
    '*
    '*  機能         SetToStructBd  データセットから発注データ構造体へコピーする関数(BD部項目)
    '*
    '*  戻り値       : 
    '*　引数         : ByRef PI_dr          発注データ行
    '*　　　　　　　： Byref PO_Struct      発注データ構造体
    '*
    '*  機能説明     : データセットに格納されたデータを発注データ構造体のBD部にセットする
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, _
                             ByRef PO_Struct As gtypHtuHd)

        ' Builds one line from a line-mode row and appends it to PO_Struct.Bd. The row must come
        ' from a query built with PI_GetHdOnly False, since the Bd_ aliases and the aggregate
        ' columns exist only there.
        Dim stb As New gtypHtuBd
        '①構造体に項目をセット 
        With stb
            .Initialize()

            ' Starts from Initialize so that fields not read here, such as DelChk, KousinSiji and
            ' the DOUJIHTU numbers, have their defaults.
            .HMEI_SEQ = CInt(PI_dr.Item("HMEI_SEQ"))
            .LINE_NO = CInt(PI_dr.Item("LINE_NO"))
            .DENKU_CD = CStr(PI_dr.Item("DENKU_CD")).Trim
            ' Bd_ columns are the line's own values, separate from the header's JDATA_NO, JYU_NO,
            ' KIKAN, timestamps, INPMAN and CNTER in the same row.
            .JDATA_NO = CInt(PI_dr.Item("Bd_JDATA_NO"))
            .JYU_NO = CStr(PI_dr.Item("Bd_JYU_NO")).Trim
            .JMEI_SEQ = CInt(PI_dr.Item("JMEI_SEQ"))
            ' Taken from the ISNULL'ed join to D07_JYU_BD, 0 when there is no linked line.
            .JLINE_NO = CInt(PI_dr.Item("JLINE_NO")) '20200612
            .NYUUKA_FL = CType(PI_dr.Item("NYUUKA_FL"), FKDef.genmNyuukaFl)
            .SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
            .HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
            .HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim
            .KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
            .HIN_SYU_CD = CStr(PI_dr.Item("HIN_SYU_CD")).Trim
            .KOUSEIHIN_FL = CType(PI_dr.Item("KOUSEIHIN_FL"), FKDef.genmKouseiHinFl)
            .KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim
            .ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))
            .SUR = CDec(PI_dr.Item("SUR"))
            .TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
            .TANKA = CDec(PI_dr.Item("TANKA"))
            .KIN = CDec(PI_dr.Item("KIN"))
            .ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
            .ZEI = CDec(PI_dr.Item("ZEI"))
            .IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))
            .MEI_START_YMD = CStr(PI_dr.Item("MEI_START_YMD")).Trim
            .MEI_END_YMD = CStr(PI_dr.Item("MEI_END_YMD")).Trim
            .KIKAN = CStr(PI_dr.Item("Bd_KIKAN")).Trim
            .BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
            .BIKOU2 = CStr(PI_dr.Item("BIKOU2")).Trim
            .CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))
            ' Line timestamps use the same invariant text format as the header ones.
            .TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .INPMAN = CStr(PI_dr.Item("Bd_INPMAN")).Trim
            .CNTER = CInt(PI_dr.Item("Bd_CNTER"))

            '*** 追加項目（コード名称等）***
            .DENKU_RM = CStr(PI_dr.Item("DENKU_RM")).Trim            '伝票区分略名
            .SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim            '倉庫略称
            .HIN_SYU_RM = CStr(PI_dr.Item("HIN_SYU_RM")).Trim            '品種略称
            .HIN_SYU_BNR = CType(PI_dr.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)            '品種分類
            .KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim            '課税区分略名
            '*** 追加項目（入荷データ情報）***
            .NyuukaCnt = CInt(PI_dr.Item("NyuukaCnt"))             '入荷件数
            .NyuukaSur = CDec(PI_dr.Item("NyuukaSur"))             '入荷数量
            .NyuukaKin = CDec(PI_dr.Item("NyuukaKin"))             '入荷金額
            '*** 追加項目（品明細マスタの関連項目）***
            .Hin_JIGYOU_CD = CStr(PI_dr.Item("Hin_JIGYOU_CD")).Trim        '登録時の事業所コード
            .Hin_SYOKEIHI_FL = CInt(PI_dr.Item("Hin_SYOKEIHI_FL"))           '消耗品フラグ
            .Hin_KAZEI_SIRCD = CStr(PI_dr.Item("Hin_KAZEI_SIRCD")).Trim          '既定仕入先コード
            .Hin_MESSON_TNK_NUKI = CDec(PI_dr.Item("Hin_MESSON_TNK_NUKI"))
            .Hin_MESSON_TNK_KOMI = CDec(PI_dr.Item("Hin_MESSON_TNK_KOMI"))
            .Hin_TANI_JUR = CDec(PI_dr.Item("Hin_TANI_JUR"))             '単位重量(g)
            .Hin_ZAIKO_YOUHI = CType(PI_dr.Item("Hin_ZAIKO_YOUHI"), FKDef.genmZaikoYouhi)                '在庫用法一括フラグがＦｌａｇの時参照する 'GetFlag追加

        End With
        ' Keeps the running maximum of HMEI_SEQ in the header. Lines with sequences 2, 5 and 4
        ' leave it at 5.
        If PO_Struct.Max_HMEI_SEQ < stb.HMEI_SEQ Then PO_Struct.Max_HMEI_SEQ = stb.HMEI_SEQ
        ' PO_Struct is ByRef, so the caller's structure and its Bd list receive the line.
        PO_Struct.Bd.Add(stb)

    End Sub

    '************************************************************************************************
    '*
    '*  機能         WriteFromList       複数伝票をDBに書き込むファンクション
    '*
    '*  戻り値       : 0           書込み成功(追加、更新処理 または 削除対象なし)
    '*　　　　　　　：-100         対象データが他処理でロック中  
    '*　　　　　　　：-150         対象データがすでに削除済み
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_HdList       構造体リスト
    '*　　　　　　　：[I] PI_MntYmd      更新時刻
    '*　　　　　　　：[I] PI_CanCommit   呼び出し元でトランザクションを処理する場合はTrue
    '*　　　　　　　：                   トランザクション中に処理を行う場合はFalse
    '*　　　　　　　：[O] PO_ErrMsg     エラー内容
    '*                 [O] PO_SaiWrnMsg   採番自動シフト発生時の警告メッセージ
    '*
    '*  機能説明     :  
    '*
    '*  備考         :  
    '*
    '*  (作成)       :  20/03/16
    '*
    '************************************************************************************************
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypHtuHd), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String) As Integer


        ' Writes every slip in PI_HdList according to its KousinSiji, passing False to each
        ' one-slip writer so that all of them run in this method's transaction, or in the caller's
        ' when PI_CanCommit is False. The first failure stops the loop, and a local transaction is
        ' then rolled back. Returns 0, an update's or delete's -100 or -150, or -255.
        Dim retc As Integer
        Dim bolLocalTran As Boolean

        ' Starts at -255, so every early exit reports failure unless a branch below sets another
        ' code.
        WriteFromList = -255

        Try
            PO_ErrMsg = ""

            'データがない場合は終了
            If PI_HdList Is Nothing Then WriteFromList = 0 : Exit Try
            ' A Nothing or empty list counts as success: nothing is written and no transaction is
            ' opened.
            If PI_HdList.Count = 0 Then WriteFromList = 0 : Exit Try

            'トランザクションを開始する
            bolLocalTran = False
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Marks that this method owns an open transaction; the Finally block rolls back
                ' only while it is True.
                bolLocalTran = True
            End If

            For i As Integer = 0 To PI_HdList.Count - 1

                'データを追加する
                Select Case PI_HdList(i).KousinSiji
                    ' Skip slips fall through the Select without any call.
                    Case enmKouSiji.Add
                        ' The list item is passed ByRef, so VB writes the structure back into the
                        ' list after the call, and the HDATA_NO and HTU_NO assigned by the insert
                        ' reach the caller's list. Any non-zero insert result, including -100 or
                        ' -150, ends this method with -255.
                        retc = InsertOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)
                        Select Case retc
                            Case Is = 0
                                '正常以外の場合は処理を中断する
                            Case Else
                                Exit Try
                        End Select
                    Case enmKouSiji.Upd
                        ' The update's -150 and -100 are returned unchanged, so the caller can
                        ' tell a deleted or concurrently changed slip from other errors.
                        retc = UpdateOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case retc
                            Case 0 'OK
                                '正常以外の場合は処理を中断する
                            Case -150, -100 '更新対象なし  更新時ロックエラー
                                WriteFromList = retc
                                Exit Try '対象外処理
                            Case Else
                                Exit Try
                        End Select
                    Case enmKouSiji.Del
                        ' Delete results are handled like update results: -150 and -100 pass
                        ' through, and other failures give -255.
                        retc = DeleteOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case retc
                            Case 0
                                '正常以外の場合は処理を中断する
                            Case -150, -100
                                '対象外処理
                                WriteFromList = retc  '更新時ロックエラー
                                Exit Try
                            Case Else
                                Exit Try
                        End Select
                End Select
            Next i

            'コミット
            If PI_CanCommit Then
                ' bolLocalTran is cleared after the commit so the Finally block does not roll back
                ' a committed transaction.
                m_Com01.Commit()
                bolLocalTran = False
            End If

            ' Success is set only after every slip was written and any local commit was issued.
            WriteFromList = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally

            ' Runs on every exit path. A local transaction that is still marked open means the
            ' loop or the commit did not complete, so all slips written in it are rolled back.
            If PI_CanCommit Then
                If bolLocalTran Then
                    'トランザクション中にエラーが出ていた場合はロールバック
                    m_Com01.RollBack()
                    bolLocalTran = False
                End If
            End If

        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         InsertOneDenpyo     一伝票をDBに書き込む関数(追加処理)
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-100         対象データが他処理でロック中  
    '*　　　　　　　：-150         対象データがすでに削除済み
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_HdStruct      大本になる構造体
    '*　　　　　　　：[I] PI_MntYmd       更新時刻
    '*　　　　　　　：[I] PI_CanCommit    呼び出し元でトランザクションを処理する場合はTrue
    '*　　　　　　　：                    トランザクション中に処理を行う場合はFalse
    '*　　　　　　　：[O] PO_ErrMsg      エラー内容
    '*                 [O] PO_SaiWrnMsg    採番自動シフト発生時の警告メッセージ
    '*
    '*  機能説明     : 引数PI_HdStructに設定されている構造体をDBに追加する
    '*
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypHtuHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    ByRef PO_SaiWrnMsg As String) As Integer

        ' Adds one slip in these steps: consistency checks on header and Add lines, slip-date
        ' range check, transaction when PI_CanCommit is True, data number from FK01_GetSaiban, and
        ' lock and counter bump of any linked sales-order header. It then writes header and Add
        ' lines, updates co-ordered sales lines and the direct-delivery frequency, writes history
        ' when enabled, commits, and builds a warning when numbering nears its limit.
        Dim retc As Integer
        Dim bolLocalTran As Boolean
        ' Receives the numbering method, data number, slip number and numbering range from
        ' FK01_GetSaiban.
        Dim stSaiban As New FK01.typSaiban

        InsertOneDenpyo = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            ' Cleared at the start, so a warning is present only when this call set it.
            PO_SaiWrnMsg = ""

            '==データ整合性チェック==================================================

            '受発注ヘッダの受注関連項目のチェック */
            Dim bolHdErr As Boolean = False
            ' Uses And, not AndAlso, inside each pair, so both Trim calls always run and JYU_NO
            ' must not be Nothing. Example: JDATA_NO 12 with a blank JYU_NO matches neither
            ' allowed pair and is rejected; 12 with a number, or 0 with a blank, passes.
            If Not (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "") AndAlso _
               Not (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "") Then
                bolHdErr = True
            End If
            If bolHdErr Then
                PO_ErrMsg = "発注ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                   "（PI_HdStruct.JDATA_NO = " & CStr(PI_HdStruct.JDATA_NO) & _
                   "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf & _
                   vbCrLf & "<CLS_D21_Htu.InsertOneDenpyo関数>"
                ' Rejected before any transaction or numbering, so nothing is written.
                Exit Try
            End If

            '受発注ボディの受注関連項目のチェック 
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Dim BdStruct As gtypHtuBd = PI_HdStruct.Bd(i)
                Select Case BdStruct.KousinSiji
                    Case enmKouSiji.Add
                        Dim bolBdErr As Boolean = False
                        ' A line linked by both JDATA_NO and JYU_NO passes. An unlinked line
                        ' passes only when JMEI_SEQ is also 0. Setting one of the two without the
                        ' other fails.
                        If Not (BdStruct.JDATA_NO <> 0 And BdStruct.JYU_NO.Trim <> "") Then
                            If (BdStruct.JDATA_NO = 0 And BdStruct.JYU_NO.Trim = "") Then
                                If BdStruct.JMEI_SEQ <> 0 Then bolBdErr = True
                            Else
                                bolBdErr = True
                            End If
                        End If
                        If bolBdErr Then
                            PO_ErrMsg = "発注ボディ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                               "（PI_HdStruct.Bd(" & CStr(i) & ").JDATA_NO = " & CStr(BdStruct.JDATA_NO) & _
                               "、PI_HdStruct.Bd(" & CStr(i) & ").JYU_NO = '" & BdStruct.JYU_NO & "'" & vbCrLf & _
                               "　PI_HdStruct.Bd(" & CStr(i) & ").JMEI_SEQ = " & CStr(BdStruct.JMEI_SEQ) & "）" & vbCrLf & _
                               vbCrLf & "<CLS_D21_Htu.InsertOneDenpyo関数>"
                            ' The message names the index of the first bad line in Bd.
                            Exit Try
                        End If
                End Select
                BdStruct = Nothing
            Next i

            Select Case FK01.gunyHAISO_SET_DEFAULT_TANTO
                Case Is = FKDef.genmHaisoDefaultTanto.FromMaster
                    '地区マスタより持ってくる
                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        PI_HdStruct.M27_TAN_CD.Trim()
                    Else
                        '仕入先マスタより持ってくる
                        PI_HdStruct.M42_TAN_CD.Trim()
                    End If
                Case Is = FKDef.genmHaisoDefaultTanto.FromDenpyo
                    '入力された担当者コードを設定するばあはHDに戻す
            End Select

            '入力日付チェック（伝票日付）：受発注入力不可
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then
                ' String comparison: a DEN_YMD that sorts before the configured minimum is
                ' refused. An empty setting disables that bound.
                If FK01.gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then
                ' The maximum bound is inclusive, so a DEN_YMD equal to the setting is allowed.
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '==トランザクション開始==================================================

            bolLocalTran = False
            ' Everything after this point runs inside one transaction, either opened here or owned
            ' by the caller.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolLocalTran = True
            End If

            '==採番==================================================================

            '伝票分類「発注」の最新番号の検索 (API)
            If FK01.FK01_GetSaiban(True, "0", PI_HdStruct.DEN_YMD, stSaiban.SAIBANHOU, stSaiban.DATA_NO, stSaiban.DEN_NO, PO_ErrMsg, stSaiban.MIN_NO, stSaiban.MAX_NO) <> 0 Then
                ' A non-zero result from FK01_GetSaiban aborts the insert; PO_ErrMsg, passed
                ' ByRef, holds whatever that call put there.
                Exit Try
            End If

            '発注データNoを現在の採番値に設定する
            PI_HdStruct.HDATA_NO = stSaiban.DATA_NO

            '発注伝票№が手入力の場合を除き、伝票№を現在の採番値に設定する
            If stSaiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                ' Under manual numbering the caller's HTU_NO is kept; otherwise the drawn slip
                ' number replaces it.
                PI_HdStruct.HTU_NO = CStr(stSaiban.DEN_NO)
            End If

            '==ロック（更新であれば他処理のロックを受け付けない、追加であれば優先して残す）==================================================
            '更新であれば受注データを他処理のロックを受け付けない形でロックする
            If (PI_HdStruct.JDATA_NO <> 0) Then
                ' Runs only for a linked slip. It locks the sales-order header with UPDLOCK and
                ' compares its counter with CNTER_Jyu from the earlier read; a value of -1 there
                ' skips the comparison.
                retc = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER_Jyu)
                Select Case retc
                    Case 0
                        '正常以外の場合は処理を中断する
                    Case -150, -100
                        ' -150 and -100 from the lock are returned as they are; other failures
                        ' keep -255.
                        InsertOneDenpyo = retc
                        Exit Try '対象の伝票がない、ロックに失敗
                    Case Else
                        Exit Try
                End Select

                '==データ更新==================================================

                Select Case Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg)
                    ' Adding 1 to the sales-order header's CNTER means that another process
                    ' holding the old value gets -100 from its own lock check, so concurrent edits
                    ' of that order are detected.
                    Case 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
            End If

            '発注ヘッダーを書込む
            Select Case Insert_D21_HTU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
                ' The header is written before the lines, and its TOTAL_KIN and LINE_CNT are
                ' computed from the whole Bd list inside Insert_D21_HTU_HD.
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case Else
                    Exit Try
            End Select

            '発注ボディを更新する
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Only Add lines are inserted; Upd, Del and Skip lines of a new slip are ignored.
                Select Case PI_HdStruct.Bd(i).KousinSiji
                    Case enmKouSiji.Add
                        '受注データに関する情報はこの関数でセットされる
                        Select Case Insert_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                            Case 0
                                '正常以外の場合は処理を中断する
                            Case Else
                                Exit Try
                        End Select
                        '同時発注データがあればセット
                        If (PI_HdStruct.Bd(i).DOUJIHTU_JDATA_NO <> 0) AndAlso (PI_HdStruct.Bd(i).DOUJIHTU_JMEI_SEQ <> 0) AndAlso _
                           (PI_HdStruct.Bd(i).DOUJIHTU_JDATA_NO = PI_HdStruct.Bd(i).JDATA_NO) AndAlso (PI_HdStruct.Bd(i).DOUJIHTU_JMEI_SEQ = PI_HdStruct.Bd(i).JMEI_SEQ) Then

                            'データ区分8/9の同時発注データを更新する
                            Select Case Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(i).JDATA_NO, PI_HdStruct.Bd(i).JMEI_SEQ, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO, PI_MntYmd, PO_ErrMsg)  '本番はデータ区分8/9のレコードを更新するので
                                ' Reached after D07_JYU_BD is updated with this slip's HDATA_NO
                                ' and HTU_NO. That update runs only when the DOUJIHTU numbers are
                                ' non-zero and equal the line's own JDATA_NO and JMEI_SEQ, and a
                                ' zero-row update fails the whole insert.
                                Case 0
                                    '正常以外の場合は処理を中断する
                                Case Else
                                    Exit Try
                            End Select
                        End If
                End Select
            Next i

            '直送先の頻度のカウントアップ
            If Trim(PI_HdStruct.CHOKUSO_CD) <> "" Then
                ' Counts the direct-delivery address once per inserted slip, using the trimmed
                ' code. A code with no master row updates nothing and still succeeds.
                Select Case Update_M34_CHOKUSOSAKI(PI_HdStruct.KAISYA_CD, Trim(PI_HdStruct.CHOKUSO_CD), PI_MntYmd, PO_ErrMsg)
                    Case 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
            End If

            '==（オプション）発注履歴==================================================
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History copies the rows just written, so it runs after the header and lines are
                ' in place and inside the same transaction.
                Select Case Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                    Case 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
                ' Copies every line now stored for the slip, not only the ones in Bd.
                Select Case Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                    Case 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
            End If

            'コミット
            If PI_CanCommit Then
                ' bolLocalTran is cleared after the commit so the Finally block leaves the
                ' committed work alone.
                m_Com01.Commit()
                bolLocalTran = False
            End If


            '警告が必要な場合にセットする
            If stSaiban.MAX_NO <> 0 Then
                ' Example: MAX_NO 999999 and DATA_NO 960000 give a gap of 39999, which is under
                ' 50000, so the warning is set. A MAX_NO of 0 skips the check. The warning is
                ' built after the commit and does not change the result.
                Select Case stSaiban.MAX_NO - stSaiban.DATA_NO
                    Case Is < 50000
                        PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & _
                                  vbCrLf & _
                                  "伝票分類＝発注のデータNoが、" & vbCrLf & _
                                  "あと " & Format(stSaiban.MAX_NO - stSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & _
                                  vbCrLf & _
                                  "システム担当者に連絡して下さい。"
                End Select
            End If

            ' Returned with PO_SaiWrnMsg possibly set; callers read the warning separately from
            ' the result.
            InsertOneDenpyo = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally

            If PI_CanCommit Then
                If bolLocalTran Then
                    'トランザクション中にエラーが出ていた場合はロールバック
                    m_Com01.RollBack()
                    bolLocalTran = False
                End If
            End If

        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         UpdateOneDenpyo     一伝票をDBに書き込む関数(更新処理)
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-100         更新時ロックエラー (他処理でロック中)
    '*　　　　　　　：-150         更新対象なし (対象データがすでに削除済み)
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_HdStruct      大本になる構造体
    '*　　　　　　　：[I] PI_MntYmd       更新時刻
    '*　　　　　　　：[I] PI_CanCommit    呼び出し元でトランザクションを処理する場合はTrue
    '*　　　　　　　：                    トランザクション中に処理を行う場合はFalse
    '*　　　　　　　：[O] PO_ErrMsg      エラー内容
    '*
    '*  機能説明     : 引数PI_HdStructに設定されている構造体を更新する
    '*
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypHtuHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Rewrites an existing slip. It runs the same consistency and date checks as the insert,
        ' checking Add and Upd lines, then locks the D21 header against the CNTER read earlier. It
        ' updates the header, which adds 1 to CNTER and recomputes TOTAL_KIN and LINE_CNT, then
        ' inserts, updates or deletes lines by their KousinSiji and writes history when enabled.
        Dim retc As Integer
        Dim bolLocalTran As Boolean

        UpdateOneDenpyo = -255

        Try

            '初期化処理
            PO_ErrMsg = ""

            '==データ整合性チェック==================================================

            '   受発注ヘッダの受注関連項目のチェック */
            Dim bolHdErr As Boolean = False
            ' Same header pairing rule as the insert: JDATA_NO and JYU_NO both set, or both empty.
            If Not (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "") AndAlso _
               Not (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "") Then
                bolHdErr = True
            End If
            If bolHdErr Then
                PO_ErrMsg = "発注ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                   "（PI_HdStruct.JDATA_NO = " & CStr(PI_HdStruct.JDATA_NO) & _
                   "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf & _
                   vbCrLf & "<CLS_D21_Htu.UpdateOneDenpyo関数>"
                Exit Try
            End If

            '   受発注ボディの受注関連項目のチェック 
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Dim BdStruct As gtypHtuBd = PI_HdStruct.Bd(i)
                Select Case BdStruct.KousinSiji
                    ' Add and Upd lines both have order links to write, so both are checked; Del
                    ' lines are not.
                    Case enmKouSiji.Add, enmKouSiji.Upd
                        Dim bolBdErr As Boolean = False
                        If Not (BdStruct.JDATA_NO <> 0 And BdStruct.JYU_NO.Trim <> "") Then
                            If (BdStruct.JDATA_NO = 0 And BdStruct.JYU_NO.Trim = "") Then
                                If BdStruct.JMEI_SEQ <> 0 Then bolBdErr = True
                            Else
                                bolBdErr = True
                            End If
                        End If
                        If bolBdErr Then
                            PO_ErrMsg = "発注ボディ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                               "（PI_HdStruct.Bd(" & CStr(i) & ").JDATA_NO = " & CStr(BdStruct.JDATA_NO) & _
                               "、PI_HdStruct.Bd(" & CStr(i) & ").JYU_NO = '" & BdStruct.JYU_NO & "'" & vbCrLf & _
                               "　PI_HdStruct.Bd(" & CStr(i) & ").JMEI_SEQ = " & CStr(BdStruct.JMEI_SEQ) & "）" & vbCrLf & _
                            vbCrLf & "<CLS_D21_Htu.UpdateOneDenpyo関数>"
                            ' Rejected before the transaction opens, so nothing has been written
                            ' yet.
                            Exit Try
                        End If
                End Select
                BdStruct = Nothing
            Next i

            Select Case FK01.gunyHAISO_SET_DEFAULT_TANTO
                Case Is = FKDef.genmHaisoDefaultTanto.FromMaster
                    '地区マスタより持ってくる
                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        PI_HdStruct.M27_TAN_CD.Trim()
                    Else
                        '仕入先マスタより持ってくる
                        PI_HdStruct.M42_TAN_CD.Trim()
                    End If
                Case Is = FKDef.genmHaisoDefaultTanto.FromDenpyo
                    '入力された担当者コードを設定するばあはHDに戻す
            End Select

            '入力日付チェック（伝票日付）：受発注入力不可
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then
                ' Same string comparison against the configured minimum as the insert.
                If FK01.gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '==トランザクション開始==================================================

            bolLocalTran = False
            ' From here on, every step shares one transaction, either local or owned by the
            ' caller.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolLocalTran = True
            End If

            '==ロック==================================================
            '       ハードロック
            retc = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' -100 means the header's CNTER differs from the value in PI_HdStruct or the row is
            ' locked elsewhere; -150 means the row no longer exists. Both are returned unchanged.
            Select Case retc
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case -150, -100
                    UpdateOneDenpyo = retc
                    Exit Try '対象の伝票がない
                Case Else
                    Exit Try
            End Select

            '==データ更新==================================================
            '発注ヘッダを更新する
            Select Case Update_D21_HTU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
                ' Update_D21_HTU_HD treats zero updated rows as an error, so a header deleted
                ' after the lock cannot pass silently.
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case Else
                    Exit Try
            End Select

            '発注ボディを更新する
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Each line is handled by its own KousinSiji, in list order; Skip lines are not
                ' touched.
                Select Case PI_HdStruct.Bd(i).KousinSiji
                    Case enmKouSiji.Add
                        '受注データに関する情報はこの関数でセットされる
                        Select Case Insert_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                            Case Is = 0
                                '正常以外の場合は処理を中断する
                            Case Else
                                Exit Try
                        End Select
                    Case enmKouSiji.Upd
                        '受注データに関する情報はこの関数でセットされる
                        Select Case Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                            Case Is = 0
                                '正常以外の場合は処理を中断する
                            Case Else
                                Exit Try
                        End Select
                    Case enmKouSiji.Del
                        ' Deletes one line by its HMEI_SEQ, passing the optional argument
                        ' explicitly instead of the -1 "all lines" value.
                        Select Case Delete_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.Bd(i).HMEI_SEQ)
                            Case Is = 0
                                '正常以外の場合は処理を中断する
                            Case Else
                                Exit Try
                        End Select
                End Select
            Next i

            '==（オプション）発注履歴==================================================
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History is written after the changes, so it records the slip as it now stands,
                ' marked as an update.
                Select Case Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                    Case Is = 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
                Select Case Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                    Case Is = 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
            End If

            'コミット
            If PI_CanCommit Then
                ' bolLocalTran is cleared after the commit so the Finally block does not roll
                ' back.
                m_Com01.Commit()
                bolLocalTran = False
            End If

            UpdateOneDenpyo = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally

            If PI_CanCommit Then
                If bolLocalTran Then
                    'トランザクション中にエラーが出ていた場合はロールバック
                    m_Com01.RollBack()
                    bolLocalTran = False
                End If
            End If

        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         DeleteOneDenpyo     一伝票をDBに書き込む関数(削除処理)
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-100         更新時ロックエラー (他処理でロック中)
    '*　　　　　　　：-150         更新対象なし (対象データがすでに削除済み)
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_HdStruct      大本になる構造体
    '*　　　　　　　：[I] PI_MntYmd       更新時刻
    '*　　　　　　　：[I] PI_CanCommit    呼び出し元でトランザクションを処理する場合はTrue
    '*　　　　　　　：                    トランザクション中に処理を行う場合はFalse
    '*　　　　　　　：[O] PO_ErrMsg      エラー内容
    '*
    '*  機能説明     : 引数PI_HdStructに設定されている構造体を削除する
    '*
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypHtuHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Removes a slip and its dependents. After the date-range check and a counter-checked lock
        ' of the header, it writes history when enabled, then deletes the header, all lines,
        ' received-goods rows and delivery rows raised from the slip. All of this runs in one
        ' transaction when PI_CanCommit is True. No link-consistency checks are made.
        Dim retc As Integer
        Dim bolLocalTran As Boolean

        DeleteOneDenpyo = -255

        Try

            '初期化処理
            PO_ErrMsg = ""

            '入力日付チェック（伝票日付）：受発注入力不可
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then
                ' The date range applies to deletes too, so a slip dated outside the allowed input
                ' period cannot be removed here.
                If FK01.gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '==トランザクション開始==================================================

            bolLocalTran = False
            ' The transaction opens only after the date check, so a refused delete never touches
            ' the database.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolLocalTran = True
            End If

            '==ロック==================================================
            retc = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The same CNTER comparison as the update: a slip changed since it was read is not
            ' deleted.
            Select Case retc
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case -150, -100
                    DeleteOneDenpyo = retc
                    Exit Try '対象の伝票がない
                Case Else
                    Exit Try
            End Select

            '==（オプション）発注履歴==================================================
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History must be written before the deletes, because the log functions copy the
                ' live D21 and D22 rows with INSERT ... SELECT, and after deletion there would be
                ' nothing to copy. For this kind the log's INPMAN is the current user.
                Select Case Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                    Case Is = 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
                Select Case Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                    Case Is = 0
                        '正常以外の場合は処理を中断する
                    Case Else
                        Exit Try
                End Select
            End If

            '==削除==================================================
            '発注ヘッダーを削除
            Select Case Delete_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
                ' The header row goes first; the lines, receipts and delivery rows follow in the
                ' same transaction.
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case Else
                    Exit Try
            End Select

            '発注ボディを削除
            Select Case Delete_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, -1)
                ' -1 removes every line of the slip in one statement.
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case Else
                    Exit Try
            End Select

            '発注入荷データ を削除
            Select Case Delete_D23_HTU_NYUUKA_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
                ' Removes every received-goods row recorded against any line of the slip.
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case Else
                    Exit Try
            End Select

            '配送データ(発注)を削除
            Select Case Delete_D91_HAISO(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
                ' Removes the delivery rows raised from this slip, matched by the slip-class code
                ' and its data number.
                Case Is = 0
                    '正常以外の場合は処理を中断する
                Case Else
                    Exit Try
            End Select

            'コミット
            If PI_CanCommit Then
                m_Com01.Commit()
                bolLocalTran = False
            End If

            ' Success is set only after all four deletes and any local commit.
            DeleteOneDenpyo = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally

            If PI_CanCommit Then
                If bolLocalTran Then
                    'トランザクション中にエラーが出ていた場合はロールバック
                    m_Com01.RollBack()
                    bolLocalTran = False
                End If
            End If

        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Lock_D06_JYU_HD     受注データヘッダ更新前ロック処理
    '*
    '*  戻り値       : 0     正常終了
    '*      　　　　 ：-100   更新時ロックエラー (他処理でロック中)
    '*      　　　　 ：-150   更新対象なし (対象データがすでに削除済み)  
    '*      　　　　 ：-255   その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd    会社コード
    '*      　　     : [I] PI_JDataNo     更新対象データNo
    '*      　　     : [O] PO_ErrMsg      エラー内容
    '*      　　     : [I] PI_OldCnter    最初にデータ読込を行った時のCNTER値(未設定時=-1)
    '*
    '*  機能説明     : 引数にて指定された受注データを更新要求のロックをかける。
    '*
    '*  備考         :
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, _
                                        ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) _
                                                                                                        As Integer
        ' Reads one sales-order header's CNTER WITH (UPDLOCK). In SQL Server this holds an update
        ' lock on the row until the enclosing transaction ends; outside a transaction it is
        ' released when the statement ends. Ok with a matching or unchecked counter returns 0, a
        ' changed counter or LockErr returns -100, Inv returns -150, anything else -255.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim ds As DataSet = Nothing

        Lock_D06_JYU_HD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '条件に合致するデータ一行読込みし、ロックをかける
            SqlStr = ""
            ' The company code goes through SqlEsc, while the data number is an integer and needs
            ' no quoting.
            SqlStr = SqlStr & "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " JDATA_NO = " & CStr(PI_JDataNo) & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            ds = New DataSet
            retc = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            Select Case retc
                Case Com01Def.Com01Err.Ok
                    '初回読込時CntNo値と、現在の値が異なる場合は他処理により更新されている
                    If PI_OldCnter <> -1 Then
                        If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_D06_JYU_HD = -100
                            PO_ErrMsg = "対象の受注データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                            Exit Try
                        End If
                    End If
                ' Inv from ExecuteAdapter is taken as "no matching row", so the order is reported
                ' as already deleted.
                Case Com01Def.Com01Err.Inv
                    Lock_D06_JYU_HD = -150
                    PO_ErrMsg = "対象の受注データは既に削除されています。" & vbCrLf & _
                        "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
                ' A lock conflict reported by the database layer gets the same -100 as a changed
                ' counter.
                Case Com01Def.Com01Err.LockErr
                    Lock_D06_JYU_HD = -100
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                        "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & _
                    "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
            End Select

            Lock_D06_JYU_HD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
            ' Errors from Dispose are ignored so they cannot mask the lock result.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Locks one D21_HTU_HD row with UPDLOCK and checks its CNTER exactly as Lock_D06_JYU_HD does
    ''' for sales-order headers. It uses the same return codes: 0, -100 for a changed counter or a
    ''' lock conflict, -150 when the row is gone, and -255 otherwise.
    ''' </summary>
    Public Function Lock_D21_HTU_HD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, _
                                 ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) _
                                                                                                        As Integer

        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim ds As DataSet = Nothing

        Lock_D21_HTU_HD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '条件に合致するデータ一行読込みし、ロックをかける
            SqlStr = ""
            ' Selects only CNTER; the row lock is the real purpose of this query.
            SqlStr = SqlStr & "SELECT CNTER FROM D21_HTU_HD WITH (UPDLOCK) "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            ds = New DataSet
            retc = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            Select Case retc
                Case Com01Def.Com01Err.Ok
                    '初回読込時CntNo値と、現在の値が異なる場合は他処理により更新されている
                    If PI_OldCnter <> -1 Then
                        If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_D21_HTU_HD = -100
                            PO_ErrMsg = "対象の発注データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                            Exit Try
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    Lock_D21_HTU_HD = -150
                    ' Inv is taken as "no such slip", so the caller receives -150.
                    PO_ErrMsg = "対象の発注データは既に削除されています。。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    Lock_D21_HTU_HD = -100
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の発注データのロックに失敗しました。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
            End Select

            Lock_D21_HTU_HD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Update_D06_JYU_HD  受注データヘッダ更新関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd   ログインしている会社コード
    '*　　　　　　　：[I] PI_JDataNo    受注データNo
    '*　　　　　　　：[O] PO_ErrMsg     エラー内容
    '*
    '*  機能説明     : 指定された受注データのカウンタをDB上で更新する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Adds 1 to the CNTER of one sales-order header and changes nothing else. Zero updated
        ' rows counts as an error and returns -255.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim LineCnt As Integer

        Update_D06_JYU_HD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '//////////////////////////////////////////////
            '受注データヘッダを更新する
            '//////////////////////////////////////////////

            SqlStr = ""
            SqlStr = SqlStr & "UPDATE D06_JYU_HD SET "
            ' Incremented in SQL from the stored value, so the result is correct even if the
            ' in-memory CNTER_Jyu is out of date.
            SqlStr = SqlStr & " CNTER = (CNTER + 1) "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " JDATA_NO = " & CStr(PI_JDataNo) & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            retc = m_Com01.RunSql(SqlStr, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.Ok
                    '更新件数が0件の場合はエラー扱い
                    If LineCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                        "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
            End Select

            Update_D06_JYU_HD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Update_D07_JYU_BD  受注データボディ更新関数 ※物件の同時発注時に使用
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd   ログインしている会社コード
    '*                 [I] PI_JDataNo    受注データ№
    '*                 [I] PI_JMeiSeq    受注データのSEQ№
    '*                 [I] PI_HDataNo    発注データ№
    '*                 [I] PI_HtuNo      発注伝票№
    '*                 [I] PI_MntYmd     更新時刻
    '*                 [O] PO_ErrMsg     エラー内容
    '*
    '*  機能説明     : 指定された受注データを発注データで更新する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_JDataNo As Integer, _
                                        ByVal PI_JMeiSeq As Integer, _
                                        ByVal PI_HDataNo As Integer, _
                                        ByVal PI_HtuNo As String, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Writes the slip's HDATA_NO and padded HTU_NO into one sales-order line. It also sets
        ' PI_MntYmd as both timestamps, the logged-in user FK01.gstrInpMan as INPMAN, and CNTER
        ' plus 1. A missing line, with zero rows updated, returns -255.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim LineCnt As Integer

        Update_D07_JYU_BD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '//////////////////////////////////////////////
            '受注データボディを発注データで更新する
            '//////////////////////////////////////////////

            SqlStr = ""
            SqlStr = SqlStr & "UPDATE D07_JYU_BD SET "
            SqlStr = SqlStr & " HDATA_NO = " & CStr(PI_HDataNo) & ", "
            ' Padded to 9 characters like every other stored HTU_NO, so lookups by slip number
            ' match.
            SqlStr = SqlStr & " HTU_NO = '" & SqlEsc(PI_HtuNo.Trim.PadLeft(9)) & "', "
            SqlStr = SqlStr & " MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', "
            SqlStr = SqlStr & " CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', "
            ' The logged-in user is written here, not the slip's INPMAN.
            SqlStr = SqlStr & " INPMAN = '" & FK01.gstrInpMan & "', "
            SqlStr = SqlStr & " CNTER = (CNTER + 1) "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " JDATA_NO = " & CStr(PI_JDataNo) & " AND "
            SqlStr = SqlStr & " JMEI_SEQ = " & CStr(PI_JMeiSeq) & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            retc = m_Com01.RunSql(SqlStr, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.Ok
                    '更新件数が0件の場合はエラー扱い
                    If LineCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                        "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "受注データボディの更新に失敗しました。" & vbCrLf & _
                   "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                    Exit Try
            End Select

            Update_D07_JYU_BD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Insert_D21_HTU_HD  発注データヘッダ追加関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_HdStruct  発注データ構造体
    '*　　　　　　　：[I] PI_MntYmd    更新時刻
    '*　　　　　　　：[O] PO_ErrMsg  　エラー内容
    '*
    '*  機能説明     : 指定された発注データをDB上に追加する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Insert_D21_HTU_HD(ByRef PI_HdStruct As gtypHtuHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Inserts one header row from PI_HdStruct. TOTAL_KIN and LINE_CNT are derived from Bd
        ' here, MNT_PG_ID is fixed at 'C22', and MNT_PC_NM is the terminal name. All three
        ' timestamps take PI_MntYmd, and CNTER starts at 0. A duplicate key gets its own message.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Insert_D21_HTU_HD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0


            '発注データテーブルへ追加する～
            SqlStr.AppendLine("INSERT INTO D21_HTU_HD (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" HDATA_NO, ")
            SqlStr.AppendLine(" HTU_NO, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" SETL_YMD, ")
            SqlStr.AppendLine(" DEN_YMD, ")
            SqlStr.AppendLine(" SIYO_NITTEI, ")
            SqlStr.AppendLine(" START_YMD, ")
            SqlStr.AppendLine(" HAIT_YMD, ")
            SqlStr.AppendLine(" HAIT_TIME, ")
            SqlStr.AppendLine(" HAIT_KBN, ")
            SqlStr.AppendLine(" HAIT_JOKEN, ")
            SqlStr.AppendLine(" END_YMD, ")
            SqlStr.AppendLine(" HENK_TIME, ")
            SqlStr.AppendLine(" HENK_KBN, ")
            SqlStr.AppendLine(" HENK_JOKEN, ")
            SqlStr.AppendLine(" KIKAN, ")
            SqlStr.AppendLine(" TIKU_CD, ")
            SqlStr.AppendLine(" SIHSK_CD, ")
            SqlStr.AppendLine(" SIRSK_CD, ")
            SqlStr.AppendLine(" GOTANTOU, ")
            SqlStr.AppendLine(" GENKAKE_FL, ")
            SqlStr.AppendLine(" TAX_PROC_FL, ")
            SqlStr.AppendLine(" TAN_CD, ")
            SqlStr.AppendLine(" BUKA_CD, ")
            SqlStr.AppendLine(" JIGYOU_CD, ")
            SqlStr.AppendLine(" KENMEI, ")
            SqlStr.AppendLine(" CHOKUSO_CD, ")
            SqlStr.AppendLine(" CHOKUSO_NM1, ")
            SqlStr.AppendLine(" CHOKUSO_NM2, ")
            SqlStr.AppendLine(" POST_NO, ")
            SqlStr.AppendLine(" ADR1, ")
            SqlStr.AppendLine(" ADR2, ")
            SqlStr.AppendLine(" TELNO, ")
            SqlStr.AppendLine(" HTU_STATE, ")
            SqlStr.AppendLine(" TEKI_CD, ")
            SqlStr.AppendLine(" TEKI_NM1, ")
            SqlStr.AppendLine(" TEKI_NM2, ")
            SqlStr.AppendLine(" MEMO, ")
            SqlStr.AppendLine(" FILE_PATH, ")
            SqlStr.AppendLine(" IMPORT_FL, ")
            SqlStr.AppendLine(" TORIHIKI_HOU, ")
            SqlStr.AppendLine(" CHECK_FL, ")
            SqlStr.AppendLine(" DENHA_FL, ")
            SqlStr.AppendLine(" TOTAL_KIN, ")
            SqlStr.AppendLine(" LINE_CNT, ")
            SqlStr.AppendLine(" MNT_PG_ID, ")
            SqlStr.AppendLine(" MNT_PC_NM, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") VALUES (")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.KAISYA_CD) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_HdStruct.HDATA_NO) & ", ")
            ' Both slip numbers are padded on the left to 9 characters before quoting.
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.HTU_NO.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_HdStruct.JDATA_NO) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.SETL_YMD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.DEN_YMD) & "', ")
            ' N'' literals are Unicode strings. Names, addresses, conditions and memos are written
            ' this way, while codes and dates are not.
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.SIYO_NITTEI) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.START_YMD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.HAIT_YMD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.HAIT_TIME) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.HAIT_KBN) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.HAIT_JOKEN) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.END_YMD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.HENK_TIME) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.HENK_KBN) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.HENK_JOKEN) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.KIKAN) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.TIKU_CD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.SIHSK_CD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.SIRSK_CD) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.GOTANTOU) & "', ")
            ' CStr on an enum yields its number, which is written unquoted.
            SqlStr.AppendLine(" " & CStr(PI_HdStruct.GENKAKE_FL) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.TAN_CD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.BUKA_CD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.JIGYOU_CD) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.KENMEI) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.CHOKUSO_CD) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.CHOKUSO_NM1) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.CHOKUSO_NM2) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.POST_NO) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.ADR1) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.ADR2) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.TELNO) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_HdStruct.HTU_STATE) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.TEKI_CD) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.TEKI_NM1) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.TEKI_NM2) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.MEMO) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.FILE_PATH) & "', ")
            ' Integer flags are concatenated directly, which converts them to their decimal text.
            SqlStr.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_HdStruct.TORIHIKI_HOU) & "', ")
            SqlStr.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            SqlStr.AppendLine(" " & PI_HdStruct.DENHA_FL & ", ")

            Dim iLineCnt As Integer
            Dim dcTotalKin As Decimal
            iLineCnt = 0 : dcTotalKin = 0
            ' Lines marked Del or ticked with DelChk are skipped. Example: lines with ZEIOFF 1000
            ' and 2000, plus a line whose LINE_NO equals FK01.gunyTAX_LAST_LINE_NO with IKKATUZEI
            ' 300, give TOTAL_KIN 3300 and LINE_CNT 2. The tax row adds money but is not counted
            ' unless its DENKU_CD is "995" or "996".
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If Not (PI_HdStruct.Bd(i).KousinSiji = enmKouSiji.Del) Then
                    If Not (PI_HdStruct.Bd(i).DelChk) Then
                        dcTotalKin += PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI
                    End If
                    '税差額行以外をカウントアップする。
                    If Not (PI_HdStruct.Bd(i).DelChk) Then
                        ' "995" and "996" lines are counted even when their LINE_NO equals the
                        ' configured tax row number.
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" Or PI_HdStruct.Bd(i).DENKU_CD = "996" Then
                            '金額まとめ
                            iLineCnt += 1
                        Else
                            If PI_HdStruct.Bd(i).LINE_NO <> FK01.gunyTAX_LAST_LINE_NO Then
                                iLineCnt += 1
                            End If
                        End If
                    End If
                End If
            Next i

            ' The sum and count go into the TOTAL_KIN and LINE_CNT columns, in the same order as
            ' the column list above.
            SqlStr.AppendLine(" " & CStr(dcTotalKin) & ", ")
            SqlStr.AppendLine(" " & CStr(iLineCnt) & ", ")

            SqlStr.AppendLine(" 'C22', ")
            SqlStr.AppendLine(" '" & FK01.gstrTanmatuName & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_HdStruct.INPMAN) & "', ")
            ' A new row's counter starts at 0; the first header update makes it 1.
            SqlStr.AppendLine(" " & CStr(0) & " ")
            SqlStr.AppendLine(") ")

            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)
            Select Case retc
                ' The duplicate-key case reports the data number that was drawn, so the clash can
                ' be traced.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注データヘッダの追加に失敗しました。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
            End Select

            ' Any Ok result counts as success; the affected-row count is not checked for inserts.
            Insert_D21_HTU_HD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Update_D21_HTU_HD  発注データヘッダ更新関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_HdStruct  発注データ構造体
    '*                 [I] PI_MntYmd    更新時刻
    '*                 [O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データをDB上で更新する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Update_D21_HTU_HD(ByRef PI_HdStruct As gtypHtuHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Rewrites every header column except KAISYA_CD, HDATA_NO, IMPORT_FL and TRK_YMD. It
        ' recomputes TOTAL_KIN and LINE_CNT from Bd using the same rules as Insert_D21_HTU_HD, and
        ' raises CNTER by 1. Zero updated rows counts as an error.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Update_D21_HTU_HD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0

            '//////////////////////////////////////////////
            '発注データヘッダを更新する
            '//////////////////////////////////////////////

            SqlStr.AppendLine("UPDATE D21_HTU_HD SET ")
            ' HTU_NO and the order link can be changed by an update, and both are padded like they
            ' are on insert.
            SqlStr.AppendLine(" HTU_NO = '" & SqlEsc(PI_HdStruct.HTU_NO.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" JDATA_NO = " & CStr(PI_HdStruct.JDATA_NO) & ", ")
            SqlStr.AppendLine(" JYU_NO = '" & SqlEsc(PI_HdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" SETL_YMD = '" & SqlEsc(PI_HdStruct.SETL_YMD) & "', ")
            SqlStr.AppendLine(" DEN_YMD = '" & SqlEsc(PI_HdStruct.DEN_YMD) & "', ")
            SqlStr.AppendLine(" SIYO_NITTEI = N'" & SqlEsc(PI_HdStruct.SIYO_NITTEI) & "', ")
            SqlStr.AppendLine(" START_YMD = '" & SqlEsc(PI_HdStruct.START_YMD) & "', ")
            SqlStr.AppendLine(" HAIT_YMD = '" & SqlEsc(PI_HdStruct.HAIT_YMD) & "', ")
            SqlStr.AppendLine(" HAIT_TIME = '" & SqlEsc(PI_HdStruct.HAIT_TIME) & "', ")
            SqlStr.AppendLine(" HAIT_KBN = '" & SqlEsc(PI_HdStruct.HAIT_KBN) & "', ")
            SqlStr.AppendLine(" HAIT_JOKEN = N'" & SqlEsc(PI_HdStruct.HAIT_JOKEN) & "', ")
            SqlStr.AppendLine(" END_YMD = '" & SqlEsc(PI_HdStruct.END_YMD) & "', ")
            SqlStr.AppendLine(" HENK_TIME = '" & SqlEsc(PI_HdStruct.HENK_TIME) & "', ")
            SqlStr.AppendLine(" HENK_KBN = '" & SqlEsc(PI_HdStruct.HENK_KBN) & "', ")
            SqlStr.AppendLine(" HENK_JOKEN = N'" & SqlEsc(PI_HdStruct.HENK_JOKEN) & "', ")
            SqlStr.AppendLine(" KIKAN = N'" & SqlEsc(PI_HdStruct.KIKAN) & "', ")
            SqlStr.AppendLine(" TIKU_CD = '" & SqlEsc(PI_HdStruct.TIKU_CD) & "', ")
            SqlStr.AppendLine(" SIHSK_CD = '" & SqlEsc(PI_HdStruct.SIHSK_CD) & "', ")
            SqlStr.AppendLine(" SIRSK_CD = '" & SqlEsc(PI_HdStruct.SIRSK_CD) & "', ")
            SqlStr.AppendLine(" GOTANTOU = N'" & SqlEsc(PI_HdStruct.GOTANTOU) & "', ")
            SqlStr.AppendLine(" GENKAKE_FL = " & CStr(PI_HdStruct.GENKAKE_FL) & ", ")
            SqlStr.AppendLine(" TAX_PROC_FL = " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            SqlStr.AppendLine(" TAN_CD = '" & SqlEsc(PI_HdStruct.TAN_CD) & "', ")
            SqlStr.AppendLine(" BUKA_CD = '" & SqlEsc(PI_HdStruct.BUKA_CD) & "', ")
            SqlStr.AppendLine(" JIGYOU_CD = '" & SqlEsc(PI_HdStruct.JIGYOU_CD) & "', ")
            SqlStr.AppendLine(" KENMEI = N'" & SqlEsc(PI_HdStruct.KENMEI) & "', ")
            SqlStr.AppendLine(" CHOKUSO_CD = '" & SqlEsc(PI_HdStruct.CHOKUSO_CD) & "', ")
            SqlStr.AppendLine(" CHOKUSO_NM1 = N'" & SqlEsc(PI_HdStruct.CHOKUSO_NM1) & "', ")
            SqlStr.AppendLine(" CHOKUSO_NM2 = N'" & SqlEsc(PI_HdStruct.CHOKUSO_NM2) & "', ")
            SqlStr.AppendLine(" POST_NO = N'" & SqlEsc(PI_HdStruct.POST_NO) & "', ")
            SqlStr.AppendLine(" ADR1 = N'" & SqlEsc(PI_HdStruct.ADR1) & "', ")
            SqlStr.AppendLine(" ADR2 = N'" & SqlEsc(PI_HdStruct.ADR2) & "', ")
            SqlStr.AppendLine(" TELNO = N'" & SqlEsc(PI_HdStruct.TELNO) & "', ")
            SqlStr.AppendLine(" HTU_STATE = " & CStr(PI_HdStruct.HTU_STATE) & ", ")
            SqlStr.AppendLine(" TEKI_CD = '" & SqlEsc(PI_HdStruct.TEKI_CD) & "', ")
            SqlStr.AppendLine(" TEKI_NM1 = N'" & SqlEsc(PI_HdStruct.TEKI_NM1) & "', ")
            SqlStr.AppendLine(" TEKI_NM2 = N'" & SqlEsc(PI_HdStruct.TEKI_NM2) & "', ")
            SqlStr.AppendLine(" MEMO = N'" & SqlEsc(PI_HdStruct.MEMO) & "', ")
            SqlStr.AppendLine(" FILE_PATH = '" & SqlEsc(PI_HdStruct.FILE_PATH) & "', ")
            SqlStr.AppendLine(" TORIHIKI_HOU = N'" & SqlEsc(PI_HdStruct.TORIHIKI_HOU) & "', ")
            SqlStr.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            SqlStr.AppendLine(" DENHA_FL = " & PI_HdStruct.DENHA_FL & ", ")

            Dim iLineCnt As Integer
            Dim dcTotalKin As Decimal
            iLineCnt = 0 : dcTotalKin = 0
            ' The same loop as in Insert_D21_HTU_HD. The two must stay identical so that an insert
            ' and a later update give the same totals for the same lines.
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If Not (PI_HdStruct.Bd(i).KousinSiji = enmKouSiji.Del) Then
                    If Not (PI_HdStruct.Bd(i).DelChk) Then
                        dcTotalKin += PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI
                    End If
                    '税差額行以外をカウントアップする。
                    If Not (PI_HdStruct.Bd(i).DelChk) Then
                        ' Summary lines with codes "995" and "996" are always counted, as in the
                        ' insert.
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" Or PI_HdStruct.Bd(i).DENKU_CD = "996" Then
                            '金額まとめ
                            iLineCnt += 1
                        Else
                            If PI_HdStruct.Bd(i).LINE_NO <> FK01.gunyTAX_LAST_LINE_NO Then
                                iLineCnt += 1
                            End If
                        End If
                    End If
                End If
            Next i

            SqlStr.AppendLine(" TOTAL_KIN = " & CStr(dcTotalKin) & ", ")
            SqlStr.AppendLine(" LINE_CNT = " & CStr(iLineCnt) & ", ")

            SqlStr.AppendLine(" MNT_PG_ID = 'C22', ")
            SqlStr.AppendLine(" MNT_PC_NM = '" & FK01.gstrTanmatuName & "', ")
            SqlStr.AppendLine(" MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" INPMAN = '" & SqlEsc(PI_HdStruct.INPMAN) & "', ")
            ' Raising the counter in SQL means any other holder of the old CNTER value fails its
            ' next lock check.
            SqlStr.AppendLine(" CNTER = (CNTER + 1) ")

            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" HDATA_NO = " & CStr(PI_HdStruct.HDATA_NO) & " AND ")
            SqlStr.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_HdStruct.KAISYA_CD) & "' ")

            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.Ok
                    '更新件数が0件の場合はエラー扱い
                    If LineCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
            End Select

            Update_D21_HTU_HD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Delete_D21_HTU_HD  発注データヘッダ削除関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd   ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo    処理対象のデータNo
    '*                 [O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データをDB上から削除する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Delete_D21_HTU_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_HDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Deletes the header row by HDATA_NO and company. A row that is already gone still returns
        ' 0, because the affected-row count is not checked.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Delete_D21_HTU_HD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0

            '//////////////////////////////////////////////
            '発注データヘッダを削除する
            '//////////////////////////////////////////////

            SqlStr.AppendLine("DELETE FROM D21_HTU_HD ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            SqlStr.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)
            Select Case retc
                ' Only a lock conflict or another database error fails this delete.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
            End Select

            Delete_D21_HTU_HD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Insert_D22_HTU_BD  発注データボディ追加関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*                 [I] PI_HtuNo     発注伝票№
    '*                 [I] PI_BdStruct  発注データボディ構造体
    '*                 [I] PI_MntYmd    更新時刻
    '*                 [O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データボディをDB上に追加する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Insert_D22_HTU_BD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_HDataNo As Integer, _
                                        ByVal PI_HtuNo As String, _
                                        ByRef PI_BdStruct As gtypHtuBd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Inserts one line row under the given HDATA_NO and HTU_NO, taking the other stored
        ' columns from PI_BdStruct. Lookup and aggregate fields of the structure are not written.
        ' CNTER starts at 0, and all three timestamps take PI_MntYmd.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Insert_D22_HTU_BD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0

            SqlStr.AppendLine("INSERT INTO D22_HTU_BD (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" HDATA_NO, ")
            SqlStr.AppendLine(" HTU_NO, ")
            SqlStr.AppendLine(" HMEI_SEQ, ")
            SqlStr.AppendLine(" LINE_NO, ")
            SqlStr.AppendLine(" DENKU_CD, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" JMEI_SEQ, ")
            SqlStr.AppendLine(" NYUUKA_FL, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" HIN_CD, ")
            SqlStr.AppendLine(" HIN_NM1, ")
            SqlStr.AppendLine(" KIKAKU, ")
            SqlStr.AppendLine(" HIN_SYU_CD, ")
            SqlStr.AppendLine(" KOUSEIHIN_FL, ")
            SqlStr.AppendLine(" KAZEI_CD, ")
            SqlStr.AppendLine(" ZEIRIT, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" TANI_NM, ")
            SqlStr.AppendLine(" TANKA, ")
            SqlStr.AppendLine(" KIN, ")
            SqlStr.AppendLine(" ZEIOFF, ")
            SqlStr.AppendLine(" ZEI, ")
            SqlStr.AppendLine(" IKKATUZEI, ")
            SqlStr.AppendLine(" MEI_START_YMD, ")
            SqlStr.AppendLine(" MEI_END_YMD, ")
            SqlStr.AppendLine(" KIKAN, ")
            SqlStr.AppendLine(" BIKOU, ")
            SqlStr.AppendLine(" BIKOU2, ")
            SqlStr.AppendLine(" CHECK_MK, ")
            SqlStr.AppendLine(" MNT_PG_ID, ")
            SqlStr.AppendLine(" MNT_PC_NM, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") VALUES (")
            SqlStr.AppendLine(" '" & SqlEsc(PI_KaisyaCd) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_HDataNo) & ", ")
            ' The header's slip number is copied into every line, padded to 9 characters.
            SqlStr.AppendLine(" '" & SqlEsc(PI_HtuNo.Trim.PadLeft(9)) & "', ")
            ' HMEI_SEQ is written as the caller set it; this method does not assign sequences.
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.HMEI_SEQ) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.LINE_NO) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.DENKU_CD) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.JDATA_NO) & ", ")
            ' The line's own sales-order number is padded like the header's.
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.JMEI_SEQ) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.NYUUKA_FL) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.SOUKO_CD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.HIN_CD) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_BdStruct.HIN_NM1) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_BdStruct.KIKAKU) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.HIN_SYU_CD) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.KOUSEIHIN_FL) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.KAZEI_CD) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.ZEIRIT) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.SUR) & ", ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_BdStruct.TANI_NM) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.TANKA) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.KIN) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.ZEIOFF) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.ZEI) & ", ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.IKKATUZEI) & ", ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.MEI_START_YMD) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.MEI_END_YMD) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_BdStruct.KIKAN) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_BdStruct.BIKOU) & "', ")
            SqlStr.AppendLine(" N'" & SqlEsc(PI_BdStruct.BIKOU2) & "', ")
            SqlStr.AppendLine(" " & CStr(PI_BdStruct.CHECK_MK) & ", ")
            ' MNT_PG_ID and MNT_PC_NM are fixed here, as in the header insert.
            SqlStr.AppendLine(" 'C22', ")
            SqlStr.AppendLine(" '" & FK01.gstrTanmatuName & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_BdStruct.INPMAN) & "', ")
            SqlStr.AppendLine(" " & CStr(0) & " ")
            SqlStr.AppendLine(") ")

            ' The line's INPMAN comes from the line structure, not from the header.
            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                        "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注データボディの追加に失敗しました。" & vbCrLf & _
                                "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
            End Select

            Insert_D22_HTU_BD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Update_D22_HTU_BD  発注データボディ更新関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*                 [I] PI_HtuNo     発注伝票№
    '*                 [I] PI_BdStruct  発注データボディ構造体
    '*                 [I] PI_MntYmd    更新時刻
    '*                 [O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データボディをDB上で更新する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Update_D22_HTU_BD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_HDataNo As Integer, _
                                        ByVal PI_HtuNo As String, _
                                        ByRef PI_BdStruct As gtypHtuBd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Rewrites one line found by HDATA_NO, HMEI_SEQ and company, and adds 1 to its CNTER
        ' without comparing it. TRK_YMD and MNT_PC_NM are left as stored. Zero updated rows counts
        ' as an error.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Update_D22_HTU_BD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0

            SqlStr.AppendLine("UPDATE D22_HTU_BD SET ")
            ' The header's current slip number is rewritten into the line, so a changed HTU_NO
            ' reaches every updated line.
            SqlStr.AppendLine(" HTU_NO = '" & SqlEsc(PI_HtuNo.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" LINE_NO = " & CStr(PI_BdStruct.LINE_NO) & ", ")
            SqlStr.AppendLine(" DENKU_CD = '" & SqlEsc(PI_BdStruct.DENKU_CD) & "', ")
            SqlStr.AppendLine(" JDATA_NO = " & CStr(PI_BdStruct.JDATA_NO) & ", ")
            SqlStr.AppendLine(" JYU_NO = '" & SqlEsc(PI_BdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            SqlStr.AppendLine(" JMEI_SEQ = " & CStr(PI_BdStruct.JMEI_SEQ) & ", ")
            SqlStr.AppendLine(" NYUUKA_FL = " & CStr(PI_BdStruct.NYUUKA_FL) & ", ")  '20200602
            SqlStr.AppendLine(" SOUKO_CD = '" & SqlEsc(PI_BdStruct.SOUKO_CD) & "', ")
            SqlStr.AppendLine(" HIN_CD = '" & SqlEsc(PI_BdStruct.HIN_CD) & "', ")
            SqlStr.AppendLine(" HIN_NM1 = N'" & SqlEsc(PI_BdStruct.HIN_NM1) & "', ")
            SqlStr.AppendLine(" KIKAKU = N'" & SqlEsc(PI_BdStruct.KIKAKU) & "', ")
            SqlStr.AppendLine(" HIN_SYU_CD = '" & SqlEsc(PI_BdStruct.HIN_SYU_CD) & "', ")
            SqlStr.AppendLine(" KOUSEIHIN_FL = " & CStr(PI_BdStruct.KOUSEIHIN_FL) & ", ")
            SqlStr.AppendLine(" KAZEI_CD = '" & SqlEsc(PI_BdStruct.KAZEI_CD) & "', ")
            SqlStr.AppendLine(" ZEIRIT = " & CStr(PI_BdStruct.ZEIRIT) & ", ")
            SqlStr.AppendLine(" SUR = " & CStr(PI_BdStruct.SUR) & ", ")
            SqlStr.AppendLine(" TANI_NM = N'" & SqlEsc(PI_BdStruct.TANI_NM) & "', ")
            SqlStr.AppendLine(" TANKA = " & CStr(PI_BdStruct.TANKA) & ", ")
            SqlStr.AppendLine(" KIN = " & CStr(PI_BdStruct.KIN) & ", ")
            SqlStr.AppendLine(" ZEIOFF = " & CStr(PI_BdStruct.ZEIOFF) & ", ")
            SqlStr.AppendLine(" ZEI = " & CStr(PI_BdStruct.ZEI) & ", ")
            SqlStr.AppendLine(" IKKATUZEI = " & CStr(PI_BdStruct.IKKATUZEI) & ", ")
            SqlStr.AppendLine(" MEI_START_YMD = '" & SqlEsc(PI_BdStruct.MEI_START_YMD) & "', ")
            SqlStr.AppendLine(" MEI_END_YMD = '" & SqlEsc(PI_BdStruct.MEI_END_YMD) & "', ")
            SqlStr.AppendLine(" KIKAN = N'" & SqlEsc(PI_BdStruct.KIKAN) & "', ")
            SqlStr.AppendLine(" BIKOU = N'" & SqlEsc(PI_BdStruct.BIKOU) & "', ")
            SqlStr.AppendLine(" BIKOU2 = N'" & SqlEsc(PI_BdStruct.BIKOU2) & "', ")
            SqlStr.AppendLine(" CHECK_MK = " & CStr(PI_BdStruct.CHECK_MK) & ", ")
            SqlStr.AppendLine(" MNT_PG_ID = 'C22', ")
            SqlStr.AppendLine(" MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" INPMAN = '" & SqlEsc(PI_BdStruct.INPMAN) & "', ")
            SqlStr.AppendLine(" CNTER = (CNTER + 1) ")

            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            ' HMEI_SEQ selects the row, so it cannot itself be changed by this update.
            SqlStr.AppendLine(" HMEI_SEQ = " & CStr(PI_BdStruct.HMEI_SEQ) & " AND ")
            SqlStr.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.Ok
                    '更新件数が0件の場合はエラー扱い
                    If LineCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                        "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "発注データボディの更新に失敗しました。" & vbCrLf & _
                   "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
            End Select

            Update_D22_HTU_BD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Delete_D22_HTU_BD  発注データボディ削除関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaiSyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*　　　　　　　：[O] PO_ErrMsg    エラー内容
    '*　　　　　　　：[I] PI_HMeiSeq   処理対象の明細SEQ(-1なら全て)
    '*
    '*  機能説明     : 指定された発注データボディをDB上から削除する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Delete_D22_HTU_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_HDataNo As Integer, _
                                      ByRef PO_ErrMsg As String, _
                                      Optional ByVal PI_HMeiSeq As Integer = -1) As Integer

        ' A PI_HMeiSeq of -1 omits the HMEI_SEQ condition and deletes all lines of the slip; any
        ' other value deletes that one line. Zero deleted rows still returns 0.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim LineCnt As Integer

        Delete_D22_HTU_BD = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '//////////////////////////////////////////////
            '発注データボディを削除する
            '//////////////////////////////////////////////

            SqlStr = ""
            SqlStr = SqlStr & "DELETE FROM D22_HTU_BD "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            ' Only a real sequence adds a condition, so -1 cannot match a line stored with
            ' HMEI_SEQ -1.
            If PI_HMeiSeq <> -1 Then
                SqlStr = SqlStr & " HMEI_SEQ = " & CStr(PI_HMeiSeq) & " AND "
            End If
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            retc = m_Com01.RunSql(SqlStr, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message names the single sequence, or "全て" when all lines were targeted.
                    If PI_HMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                            "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_HMeiSeq) & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                            "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注データボディの更新に失敗しました。"
                    If PI_HMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                            "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_HMeiSeq) & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                            "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            Delete_D22_HTU_BD = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Delete_D23_HTU_NYUUKA_All     発注入荷データ削除関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaiSyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*　　　　　　　：[O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データの入荷データをDB上から削除する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Delete_D23_HTU_NYUUKA_All(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_HDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Deletes every received-goods row of the slip in one statement. Finding none is still
        ' success.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim LineCnt As Integer

        Delete_D23_HTU_NYUUKA_All = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '//////////////////////////////////////////////
            '発注入荷データ を削除する
            '//////////////////////////////////////////////

            SqlStr = ""
            SqlStr = SqlStr & "DELETE FROM D23_HTU_NYUUKA "
            SqlStr = SqlStr & "WHERE "
            ' Matched on HDATA_NO only, so the receipts of all lines go together.
            SqlStr = SqlStr & " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            retc = m_Com01.RunSql(SqlStr, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                    "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。" & vbCrLf & _
                                "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
            End Select

            Delete_D23_HTU_NYUUKA_All = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Insert_DR21_HTU_HD_LOG  発注履歴データヘッダ追加関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*                 [I] PI_LogKbn    履歴区分
    '*                 [I] PI_MntYmd    更新時刻
    '*                 [O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データヘッダを履歴に追加する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Insert_DR21_HTU_HD_LOG(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_HDataNo As Integer, _
                                              ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                              ByVal PI_MntYmd As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Copies the current D21_HTU_HD row into DR21_HTU_HD_LOG with INSERT ... SELECT. It adds
        ' the log kind, PI_MntYmd as the maintenance and change time, MNT_PG_ID 'C22' and the
        ' terminal name. If the header row does not exist, nothing is copied and the method still
        ' returns 0.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Insert_DR21_HTU_HD_LOG = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0

            SqlStr.AppendLine("INSERT INTO DR21_HTU_HD_LOG (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" HDATA_NO, ")
            SqlStr.AppendLine(" HTU_NO, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" SETL_YMD, ")
            SqlStr.AppendLine(" DEN_YMD, ")
            SqlStr.AppendLine(" SIYO_NITTEI, ")
            SqlStr.AppendLine(" START_YMD, ")
            SqlStr.AppendLine(" HAIT_YMD, ")
            SqlStr.AppendLine(" HAIT_TIME, ")
            SqlStr.AppendLine(" HAIT_KBN, ")
            SqlStr.AppendLine(" HAIT_JOKEN, ")
            SqlStr.AppendLine(" END_YMD, ")
            SqlStr.AppendLine(" HENK_TIME, ")
            SqlStr.AppendLine(" HENK_KBN, ")
            SqlStr.AppendLine(" HENK_JOKEN, ")
            SqlStr.AppendLine(" KIKAN, ")
            SqlStr.AppendLine(" TIKU_CD, ")
            SqlStr.AppendLine(" SIHSK_CD, ")
            SqlStr.AppendLine(" SIRSK_CD, ")
            SqlStr.AppendLine(" GOTANTOU, ")
            SqlStr.AppendLine(" GENKAKE_FL, ")
            SqlStr.AppendLine(" TAX_PROC_FL, ")
            SqlStr.AppendLine(" TAN_CD, ")
            SqlStr.AppendLine(" BUKA_CD, ")
            SqlStr.AppendLine(" JIGYOU_CD, ")
            SqlStr.AppendLine(" KENMEI, ")
            SqlStr.AppendLine(" CHOKUSO_CD, ")
            SqlStr.AppendLine(" CHOKUSO_NM1, ")
            SqlStr.AppendLine(" CHOKUSO_NM2, ")
            SqlStr.AppendLine(" POST_NO, ")
            SqlStr.AppendLine(" ADR1, ")
            SqlStr.AppendLine(" ADR2, ")
            SqlStr.AppendLine(" TELNO, ")
            SqlStr.AppendLine(" HTU_STATE, ")
            SqlStr.AppendLine(" TEKI_CD, ")
            SqlStr.AppendLine(" TEKI_NM1, ")
            SqlStr.AppendLine(" TEKI_NM2, ")
            SqlStr.AppendLine(" MEMO, ")
            SqlStr.AppendLine(" FILE_PATH, ")
            SqlStr.AppendLine(" IMPORT_FL, ")
            SqlStr.AppendLine(" TORIHIKI_HOU, ")
            SqlStr.AppendLine(" CHECK_FL, ")
            SqlStr.AppendLine(" DENHA_FL, ")
            SqlStr.AppendLine(" LOG_FL, ")
            SqlStr.AppendLine(" TOTAL_KIN, ")
            SqlStr.AppendLine(" LINE_CNT, ")
            SqlStr.AppendLine(" MNT_PG_ID, ")
            SqlStr.AppendLine(" MNT_PC_NM, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") ")
            SqlStr.AppendLine("SELECT ")
            SqlStr.AppendLine(" HH.KAISYA_CD, ")
            SqlStr.AppendLine(" HH.HDATA_NO, ")
            SqlStr.AppendLine(" HH.HTU_NO, ")
            SqlStr.AppendLine(" HH.JDATA_NO, ")
            SqlStr.AppendLine(" HH.JYU_NO, ")
            SqlStr.AppendLine(" HH.SETL_YMD, ")
            SqlStr.AppendLine(" HH.DEN_YMD, ")
            SqlStr.AppendLine(" HH.SIYO_NITTEI, ")
            SqlStr.AppendLine(" HH.START_YMD, ")
            SqlStr.AppendLine(" HH.HAIT_YMD, ")
            SqlStr.AppendLine(" HH.HAIT_TIME, ")
            SqlStr.AppendLine(" HH.HAIT_KBN, ")
            SqlStr.AppendLine(" HH.HAIT_JOKEN, ")
            SqlStr.AppendLine(" HH.END_YMD, ")
            SqlStr.AppendLine(" HH.HENK_TIME, ")
            SqlStr.AppendLine(" HH.HENK_KBN, ")
            SqlStr.AppendLine(" HH.HENK_JOKEN, ")
            SqlStr.AppendLine(" HH.KIKAN, ")
            SqlStr.AppendLine(" HH.TIKU_CD, ")
            SqlStr.AppendLine(" HH.SIHSK_CD, ")
            SqlStr.AppendLine(" HH.SIRSK_CD, ")
            SqlStr.AppendLine(" HH.GOTANTOU, ")
            SqlStr.AppendLine(" HH.GENKAKE_FL, ")
            SqlStr.AppendLine(" HH.TAX_PROC_FL, ")
            SqlStr.AppendLine(" HH.TAN_CD, ")
            SqlStr.AppendLine(" HH.BUKA_CD, ")
            SqlStr.AppendLine(" HH.JIGYOU_CD, ")
            SqlStr.AppendLine(" HH.KENMEI, ")
            SqlStr.AppendLine(" HH.CHOKUSO_CD, ")
            SqlStr.AppendLine(" HH.CHOKUSO_NM1, ")
            SqlStr.AppendLine(" HH.CHOKUSO_NM2, ")
            SqlStr.AppendLine(" HH.POST_NO, ")
            SqlStr.AppendLine(" HH.ADR1, ")
            SqlStr.AppendLine(" HH.ADR2, ")
            SqlStr.AppendLine(" HH.TELNO, ")
            SqlStr.AppendLine(" HH.HTU_STATE, ")
            SqlStr.AppendLine(" HH.TEKI_CD, ")
            SqlStr.AppendLine(" HH.TEKI_NM1, ")
            SqlStr.AppendLine(" HH.TEKI_NM2, ")
            SqlStr.AppendLine(" HH.MEMO, ")
            SqlStr.AppendLine(" HH.FILE_PATH, ")
            SqlStr.AppendLine(" HH.IMPORT_FL, ")
            SqlStr.AppendLine(" HH.TORIHIKI_HOU, ")
            SqlStr.AppendLine(" HH.CHECK_FL, ")
            SqlStr.AppendLine(" HH.DENHA_FL, ")
            ' CStr of the enum gives its number, which is written here as a quoted string into
            ' LOG_FL.
            SqlStr.AppendLine(" '" & CStr(PI_LogKbn) & "', ")  '履歴区分
            ' TOTAL_KIN and LINE_CNT come from the stored row, that is, the values the last header
            ' insert or update computed.
            SqlStr.AppendLine(" HH.TOTAL_KIN, ")               '集計された金額合計
            SqlStr.AppendLine(" HH.LINE_CNT, ")                '集計された行数
            SqlStr.AppendLine(" 'C22', ")
            SqlStr.AppendLine(" '" & FK01.gstrTanmatuName & "', ")
            ' The original registration time is kept, while the maintenance and change times
            ' become PI_MntYmd.
            SqlStr.AppendLine(" HH.TRK_YMD, ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            ' For a delete, the log records the current user, FK01.gstrInpMan, as INPMAN; other
            ' kinds keep the row's own INPMAN.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                SqlStr.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                SqlStr.AppendLine(" HH.INPMAN, ")
            End If
            ' The counter is copied as stored, so the log shows the header's CNTER at the moment
            ' it was written.
            SqlStr.AppendLine(" HH.CNTER ")
            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D21_HTU_HD AS HH ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" HH.HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            SqlStr.AppendLine(" HH.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)
            Select Case retc
                ' The message shows PI_MntYmd alongside the data number.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(発注履歴データヘッダ　データNo[" & CStr(PI_HDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                        "(発注履歴データヘッダ　データNo[" & CStr(PI_HDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注履歴データヘッダの追加に失敗しました。" & vbCrLf & _
                                "(発注履歴データヘッダ　データNo[" & CStr(PI_HDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            Insert_DR21_HTU_HD_LOG = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Insert_DR22_HTU_BD_LOG_ALL  発注履歴データボディ追加関数      
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaisyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*                 [I] PI_LogKbn    履歴区分
    '*                 [I] PI_MntYmd    更新時刻
    '*                 [O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データボディを全て履歴に追加する。
    '*                 
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Insert_DR22_HTU_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                                ByVal PI_HDataNo As Integer, _
                                                ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                                ByVal PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer

        ' Copies all current lines of the slip into DR22_HTU_BD_LOG in one INSERT ... SELECT. A
        ' slip with no lines copies nothing and succeeds. MNT_PG_ID and MNT_PC_NM come from each
        ' line row, unlike the header log, and PI_LogKbn only decides INPMAN because no kind
        ' column is written for lines.
        Dim retc As Com01Def.Com01Err
        Dim LineCnt As Integer
        Dim SqlStr As New StringBuilder()

        Insert_DR22_HTU_BD_LOG_All = -255

        Try
            '初期化処理
            PO_ErrMsg = ""
            SqlStr.Length = 0

            SqlStr.AppendLine("INSERT INTO DR22_HTU_BD_LOG (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" HDATA_NO, ")
            SqlStr.AppendLine(" HTU_NO, ")
            SqlStr.AppendLine(" HMEI_SEQ, ")
            SqlStr.AppendLine(" LINE_NO, ")
            SqlStr.AppendLine(" DENKU_CD, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" JMEI_SEQ, ")
            SqlStr.AppendLine(" NYUUKA_FL, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" HIN_CD, ")
            SqlStr.AppendLine(" HIN_NM1, ")
            SqlStr.AppendLine(" KIKAKU, ")
            SqlStr.AppendLine(" HIN_SYU_CD, ")
            SqlStr.AppendLine(" KOUSEIHIN_FL, ")
            SqlStr.AppendLine(" KAZEI_CD, ")
            SqlStr.AppendLine(" ZEIRIT, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" TANI_NM, ")
            SqlStr.AppendLine(" TANKA, ")
            SqlStr.AppendLine(" KIN, ")
            SqlStr.AppendLine(" ZEIOFF, ")
            SqlStr.AppendLine(" ZEI, ")
            SqlStr.AppendLine(" IKKATUZEI, ")
            SqlStr.AppendLine(" MEI_START_YMD, ")
            SqlStr.AppendLine(" MEI_END_YMD, ")
            SqlStr.AppendLine(" KIKAN, ")
            SqlStr.AppendLine(" BIKOU, ")
            SqlStr.AppendLine(" BIKOU2, ")
            SqlStr.AppendLine(" CHECK_MK, ")
            SqlStr.AppendLine(" MNT_PG_ID, ")
            SqlStr.AppendLine(" MNT_PC_NM, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") ")
            SqlStr.AppendLine("SELECT ")
            SqlStr.AppendLine(" HB.KAISYA_CD, ")
            SqlStr.AppendLine(" HB.HDATA_NO, ")
            SqlStr.AppendLine(" HB.HTU_NO, ")
            SqlStr.AppendLine(" HB.HMEI_SEQ, ")
            SqlStr.AppendLine(" HB.LINE_NO, ")
            SqlStr.AppendLine(" HB.DENKU_CD, ")
            SqlStr.AppendLine(" HB.JDATA_NO, ")
            SqlStr.AppendLine(" HB.JYU_NO, ")
            SqlStr.AppendLine(" HB.JMEI_SEQ, ")
            SqlStr.AppendLine(" HB.NYUUKA_FL, ")
            SqlStr.AppendLine(" HB.SOUKO_CD, ")
            SqlStr.AppendLine(" HB.HIN_CD, ")
            SqlStr.AppendLine(" HB.HIN_NM1, ")
            SqlStr.AppendLine(" HB.KIKAKU, ")
            SqlStr.AppendLine(" HB.HIN_SYU_CD, ")
            SqlStr.AppendLine(" HB.KOUSEIHIN_FL, ")
            SqlStr.AppendLine(" HB.KAZEI_CD, ")
            SqlStr.AppendLine(" HB.ZEIRIT, ")
            SqlStr.AppendLine(" HB.SUR, ")
            SqlStr.AppendLine(" HB.TANI_NM, ")
            SqlStr.AppendLine(" HB.TANKA, ")
            SqlStr.AppendLine(" HB.KIN, ")
            SqlStr.AppendLine(" HB.ZEIOFF, ")
            SqlStr.AppendLine(" HB.ZEI, ")
            SqlStr.AppendLine(" HB.IKKATUZEI, ")
            SqlStr.AppendLine(" HB.MEI_START_YMD, ")
            SqlStr.AppendLine(" HB.MEI_END_YMD, ")
            SqlStr.AppendLine(" HB.KIKAN, ")
            SqlStr.AppendLine(" HB.BIKOU, ")
            SqlStr.AppendLine(" HB.BIKOU2, ")
            SqlStr.AppendLine(" HB.CHECK_MK, ")
            SqlStr.AppendLine(" HB.MNT_PG_ID, ")
            SqlStr.AppendLine(" HB.MNT_PC_NM, ")
            ' Registration time is kept from the line, while both later timestamps become
            ' PI_MntYmd.
            SqlStr.AppendLine(" HB.TRK_YMD, ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlStr.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            ' For a delete, the current user is recorded in place of each line's INPMAN.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                SqlStr.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                SqlStr.AppendLine(" HB.INPMAN, ")
            End If
            SqlStr.AppendLine(" HB.CNTER ")
            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D22_HTU_BD AS HB ")
            SqlStr.AppendLine("WHERE ")
            ' Every line of the slip is copied, whatever its KousinSiji in memory was.
            SqlStr.AppendLine(" HB.HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            SqlStr.AppendLine(" HB.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            retc = m_Com01.RunSql(SqlStr.ToString, LineCnt)

            Select Case retc
                Case Com01Def.Com01Err.PrKeyErr
                    ' One message covers all lines, since the statement inserts them together.
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(発注履歴データボディ　データNo[" & CStr(PI_HDataNo) & "]　" & _
                        "明細SEQ[全て]　" & _
                        "更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                        "(発注履歴データボディ　データNo[" & CStr(PI_HDataNo) & "]　" & _
                        "明細SEQ[全て]　" & _
                        "更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "発注履歴データボディの追加に失敗しました。" & vbCrLf & _
                       "(発注履歴データボディ　データNo[" & CStr(PI_HDataNo) & "]　" & _
                       "明細SEQ[全て]　" & _
                       "更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select


            Insert_DR22_HTU_BD_LOG_All = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function


    '************************************************************************************************
    '*
    '*  機能         Delete_D91_HAISO    削除関数 　IN発注データNo　OUT配送データNo
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaiSyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_HDataNo   処理対象のデータNo
    '*　　　　　　　：[O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された発注データから発生した配送データをDB上から削除する
    '*
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Delete_D91_HAISO(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_HDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Deletes the delivery rows whose DEN_BNR_CD is '0' and whose DATA_NO is this slip's
        ' HDATA_NO. '0' is the same slip-class literal that InsertOneDenpyo passes to
        ' FK01_GetSaiban. Finding no rows is still success.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim LineCnt As Integer

        Delete_D91_HAISO = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '//////////////////////////////////////////////
            '発注データ発生の配送データ を 削除する
            '//////////////////////////////////////////////

            SqlStr = ""
            SqlStr = SqlStr & "DELETE FROM D91_HAISO "
            SqlStr = SqlStr & "WHERE "
            ' The class code keeps rows from other slip classes that share the same DATA_NO.
            SqlStr = SqlStr & " DEN_BNR_CD = '0' AND "
            SqlStr = SqlStr & " DATA_NO = " & CStr(PI_HDataNo) & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            retc = m_Com01.RunSql(SqlStr, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.LockErr
                    ' The message is built in two steps, with the data number on a second line.
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf &
                            "(配送データ(発注)　データNo[" & CStr(PI_HDataNo) & "]　)"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "配送データの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf &
                        "(配送データ(発注)　データNo[" & CStr(PI_HDataNo) & "]　)"
                    Exit Try
            End Select

            Delete_D91_HAISO = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

    '************************************************************************************************
    '*
    '*  機能         Update_M34_CHOKUSOSAKI  直送先マスタ更新関数
    '*
    '*  戻り値       : 0           書込み成功
    '*　　　　　　　：-255         その他エラー
    '*
    '*  引数         : [I] PI_KaiSyaCd  ログインしている会社コード
    '*　　　　　　　：[I] PI_ChokusoCd  直送先コード
    '*                 [I] PI_MntYmd    更新時刻
    '*　　　　　　　：[O] PO_ErrMsg    エラー内容
    '*
    '*  機能説明     : 指定された直送先の頻度を１加算する   20/06/05
    '*
    '*  備考         : 
    '*
    '*  (作成)       : 20/03/16
    '*
    '************************************************************************************************
    Public Function Update_M34_CHOKUSOSAKI(ByVal PI_KaisyaCd As String, _
                                           ByVal PI_ChokusoCd As String, _
                                           ByVal PI_MntYmd As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        ' Adds 1 to HINDO and to CNTER of one direct-delivery master row. An unknown code updates
        ' zero rows and still returns 0.
        Dim retc As Com01Def.Com01Err
        Dim SqlStr As String
        Dim LineCnt As Integer

        Update_M34_CHOKUSOSAKI = -255

        Try
            '初期化処理
            PO_ErrMsg = ""

            '//////////////////////////////////////////////
            '直送先マスタを更新する
            '//////////////////////////////////////////////

            SqlStr = ""
            SqlStr = SqlStr & "UPDATE M34_CHOKUSOSAKI SET "
            ' Both counters are incremented in SQL from their stored values, so concurrent inserts
            ' each add one.
            SqlStr = SqlStr & " HINDO = (HINDO + 1), "
            SqlStr = SqlStr & " CNTER = (CNTER + 1) "
            SqlStr = SqlStr & "WHERE "
            ' The caller passes the trimmed code, so a stored code with surrounding spaces would
            ' not match.
            SqlStr = SqlStr & " CHOKUSO_CD = '" & SqlEsc(PI_ChokusoCd) & "' AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            retc = m_Com01.RunSql(SqlStr, LineCnt)
            Select Case retc
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                      "(直送先マスタ　直送先コード[" & PI_ChokusoCd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '何もしない
                Case Else
                    PO_ErrMsg = "直送先マスタの更新に失敗しました。" & vbCrLf & _
                                "(直送先マスタ　直送先コード[" & PI_ChokusoCd & "])"
                    Exit Try
            End Select

            ' Success does not depend on the affected-row count.
            Update_M34_CHOKUSOSAKI = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod.ReflectedType.ToString & vbCrLf & Frame.GetMethod.Name
            Exit Try
        Finally
        End Try

    End Function

End Class
