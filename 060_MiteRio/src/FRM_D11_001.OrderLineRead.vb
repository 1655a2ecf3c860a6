' Reads an order's body lines whose shipped flag is not the All value into a list of
' typMeiJLineNoInput. Each line comes with its header fields, master-table names, item master
' values and shipment totals. The method also loads the customer and billing-parent records used
' for closing-date checks. Read_D07_JYU_BD_Misyukka builds one SQL string, runs it through
' gcnnMain.ExecuteAdapter and copies each row into the caller's list, returning 0, 15 or -255.
' GetTokskStruct fills the form fields m_Toksk, m_Seqsk and m_SimeYmdChkArgs through m_clsToksk
' and reads m_Target.SIME_TYPE, so m_Target must be set before it runs. Both methods report
' failure through a message and a return code rather than by throwing.
Option Strict Off
Option Explicit On

Imports System.Text
Imports FK01

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ' 処理対象キー情報

#Region "受注データボディの読込処理"

    '*************************************************************************************
    '処理名　：受注データボディの読み込み処理
    '
    '処理概要：指定された受注データＮＯに該当する受注データの未出荷の売上伝区を読み込む
    '          
    '*************************************************************************************
    Private Function Read_D07_JYU_BD_Misyukka(PI_JDataNo As Integer,
                                              PI_JMeiSeq As Integer,
                                              ByRef PO_Struct As List(Of typMeiJLineNoInput),
                                              ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure code, kept unless the query succeeds (0) or ExecuteAdapter reports
        ' Inv (15); an exception also leaves -255.
        Read_D07_JYU_BD_Misyukka = -255

        Dim cr As Com01Def.Com01Err
        Dim SQLSTR As New StringBuilder
        Dim Ds_Get As DataSet = Nothing

        Try
            ' Clearing first means the caller never gets rows from an earlier call; the list must
            ' already exist because Clear is called on it directly.
            PO_Struct.Clear()
            PO_ErrMsg = ""

            '受注データボディの読み込み'
            SQLSTR.Length = 0
            SQLSTR.AppendLine("SELECT ")
            SQLSTR.AppendLine(" D06.JDATA_NO AS Hd_JDATA_NO, ")
            SQLSTR.AppendLine(" D06.JYU_NO AS Hd_JYU_NO, ")
            SQLSTR.AppendLine(" D06.START_YMD AS Hd_START_YMD, ")
            SQLSTR.AppendLine(" D06.CNTER AS Hd_CNTER, ")
            SQLSTR.AppendLine(" D07.JMEI_SEQ, ")
            SQLSTR.AppendLine(" D07.LINE_NO, ")
            SQLSTR.AppendLine(" D07.DENKU_CD, ")
            SQLSTR.AppendLine(" D07.SYUKKA_FL, ")
            SQLSTR.AppendLine(" D07.SOUKO_CD, ")
            SQLSTR.AppendLine(" D07.HIN_CD, ")
            SQLSTR.AppendLine(" D07.HIN_NM1, ")
            SQLSTR.AppendLine(" D07.KIKAKU, ")
            SQLSTR.AppendLine(" D07.HIN_SYU_CD, ")
            SQLSTR.AppendLine(" D07.KOUSEIHIN_FL, ")
            SQLSTR.AppendLine(" D07.SET_JMEI_SEQ, ")
            SQLSTR.AppendLine(" D07.KOUSEI_SUR, ")
            SQLSTR.AppendLine(" D07.SET_OYAKO_FL, ")
            SQLSTR.AppendLine(" D07.KAZEI_CD, ")
            SQLSTR.AppendLine(" D07.ZEIRIT, ")
            SQLSTR.AppendLine(" D07.SUR, ")
            SQLSTR.AppendLine(" D07.TANI_NM, ")
            SQLSTR.AppendLine(" D07.TANKA, ")
            SQLSTR.AppendLine(" D07.KIN, ")
            SQLSTR.AppendLine(" D07.ZEIOFF, ")
            SQLSTR.AppendLine(" D07.ZEI, ")
            SQLSTR.AppendLine(" D07.IKKATUZEI, ")
            SQLSTR.AppendLine(" D07.GENTANKA, ")
            SQLSTR.AppendLine(" D07.GENKA, ")
            SQLSTR.AppendLine(" D07.GEN_ZEIOFF, ")
            SQLSTR.AppendLine(" D07.GEN_ZEI, ")
            SQLSTR.AppendLine(" D07.MEI_START_YMD, ")
            SQLSTR.AppendLine(" D07.MEI_END_YMD, ")
            SQLSTR.AppendLine(" D07.KIKAN AS Bd_KIKAN, ")
            SQLSTR.AppendLine(" D07.BIKOU, ")
            SQLSTR.AppendLine(" D07.BIKOU2, ")
            SQLSTR.AppendLine(" D07.SIRSK_CD, ")
            SQLSTR.AppendLine(" D07.HDATA_NO, ")
            SQLSTR.AppendLine(" D07.HTU_NO, ")
            SQLSTR.AppendLine(" D07.CHECK_MK, ")
            ' Columns from LEFT JOINed master tables are wrapped in ISNULL, so a missing master
            ' row yields an empty string or the given default instead of NULL, and the
            ' CStr(...).Trim calls below receive a value.
            SQLSTR.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
            SQLSTR.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            SQLSTR.AppendLine(" ISNULL(M50.SOUKO_KBN, '') AS Sou_SOUKO_KBN, ")
            SQLSTR.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' When no M62 row matches, the classification defaults to the Hanbai enum value, so a
            ' line with an unknown category code is handled as that class.
            SQLSTR.AppendLine(" ISNULL(M62.HIN_SYU_BNR, " & CInt(FKDef.genmHinSyuBnr.Hanbai) & ") AS HIN_SYU_BNR, ")
            SQLSTR.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ")
            SQLSTR.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")
            ' Shipment figures aggregate this line's D08 rows. COUNT of SYUKKA_NO gives 0 for a
            ' line with no shipments, and SUM gives NULL, which ISNULL turns into 0. Example: two
            ' D08 rows with URI_SUR 3 and 2 give SyukkaCnt 2 and SyukkaSur 5.
            SQLSTR.AppendLine(" ISNULL(COUNT(D08.SYUKKA_NO), 0) AS SyukkaCnt, ")
            SQLSTR.AppendLine(" ISNULL(SUM(D08.URI_SUR), 0) AS SyukkaSur, ")
            SQLSTR.AppendLine(" ISNULL(SUM(D08.URI_KIN), 0) AS SyukkaKin, ")
            SQLSTR.AppendLine(" ISNULL(M52.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            SQLSTR.AppendLine(" ISNULL(M52.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            SQLSTR.AppendLine(" ISNULL(M52.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            ' Price, lead-time and weight values from the item master fall back to 0 when the item
            ' code has no M52 row.
            SQLSTR.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            SQLSTR.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_RENT, 0) AS Hin_HGEN_TNK_NUKI_RENT, ")
            SQLSTR.AppendLine(" ISNULL(M52.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ")
            SQLSTR.AppendLine(" ISNULL(M52.MESSON_TNK_KOMI, 0) AS Hin_MESSON_TNK_KOMI, ")
            SQLSTR.AppendLine(" ISNULL(M52.LEAD_TIME, 0) AS Hin_LEAD_TIME, ")
            SQLSTR.AppendLine(" ISNULL(M52.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            ' Missing M52 rows fall back to the Need and StandardCost enum values, so these fields are
            ' never NULL.
            SQLSTR.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, " & CInt(FKDef.genmZaikoYouhi.Need) & ") AS Hin_ZAIKO_YOUHI, ")
            SQLSTR.AppendLine(" ISNULL(M52.GENKA_HOU, " & CInt(FKDef.genmGenkaHou.StandardCost) & ") AS Hin_GENKA_HOU ")
            SQLSTR.AppendLine("FROM ")
            SQLSTR.AppendLine(" D06_JYU_HD AS D06 ")
            ' The INNER JOIN keeps only headers that have body lines. Every other table is a LEFT
            ' JOIN, so missing master or shipment data never drops a body line from the result.
            SQLSTR.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
            SQLSTR.AppendLine("  (D06.KAISYA_CD = D07.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D06.JDATA_NO = D07.JDATA_NO) ")
            SQLSTR.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SQLSTR.AppendLine("  (D07.KAISYA_CD = C06.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D07.DENKU_CD = C06.DENKU_CD) ")
            SQLSTR.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            SQLSTR.AppendLine("  (D07.KAISYA_CD = M50.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D07.SOUKO_CD = M50.SOUKO_CD) ")
            SQLSTR.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            SQLSTR.AppendLine("  (D07.KAISYA_CD = M62.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D07.HIN_SYU_CD = M62.HIN_SYU_CD) ")
            SQLSTR.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
            SQLSTR.AppendLine("  (D07.KAISYA_CD = M42.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D07.SIRSK_CD = M42.SIRSK_CD) ")
            ' D08 is matched on company, order data number and line sequence, so each body line
            ' gets its own shipment rows, which GROUP BY then collapses into one result row.
            SQLSTR.AppendLine(" LEFT JOIN D08_JYU_SYUKKA AS D08 ON ")
            SQLSTR.AppendLine("  (D07.KAISYA_CD = D08.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D07.JDATA_NO = D08.JDATA_NO AND ")
            SQLSTR.AppendLine("   D07.JMEI_SEQ = D08.JMEI_SEQ) ")
            SQLSTR.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            SQLSTR.AppendLine("  (D07.KAISYA_CD = M52.KAISYA_CD AND ")
            SQLSTR.AppendLine("   D07.HIN_CD = M52.HIN_CD) ")
            SQLSTR.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            ' M01 is matched on the tax code alone, with no company-code condition, unlike the
            ' other joins.
            SQLSTR.AppendLine("   D07.KAZEI_CD = M01.KAZEI ")
            SQLSTR.AppendLine("WHERE ")
            ' PI_JDataNo and PI_JMeiSeq are Integers, so concatenating them places only digits in
            ' the SQL text.
            SQLSTR.AppendLine(" D06.JDATA_NO = " & PI_JDataNo & " AND ")

            SQLSTR.AppendLine(" (CASE WHEN D07.SET_OYAKO_FL = " & CInt(FKDef.genmSetOyakoFl.Ko) & " THEN D07.SET_JMEI_SEQ ")
            SQLSTR.AppendLine("  ELSE D07.JMEI_SEQ  END) ")
            SQLSTR.AppendLine("  = " & PI_JMeiSeq & " AND ")
            ' Only these ten slip-type codes are read; a line with any other DENKU_CD is left out
            ' even when it is unshipped.
            SQLSTR.AppendLine(" D07.DENKU_CD IN ('410', '420', '430', '412', '422', '432', '413', '423', '433', '491') AND ")
            ' Lines whose SYUKKA_FL equals the All value are excluded; every other shipped state
            ' is kept.
            SQLSTR.AppendLine(" D07.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & " AND ")
            ' The company code is the only text value in the WHERE clause; single quotes in
            ' gstrKaiCd are doubled so the literal cannot be closed early.
            SQLSTR.AppendLine(" D07.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' Because the SELECT uses COUNT and SUM, every non-aggregated column must be grouped
            ' here. A column added to the SELECT must also be added to this list.
            SQLSTR.AppendLine("GROUP BY ")
            SQLSTR.AppendLine(" D06.JDATA_NO, ")
            SQLSTR.AppendLine(" D06.JYU_NO, ")
            SQLSTR.AppendLine(" D06.START_YMD, ")
            SQLSTR.AppendLine(" D06.CNTER, ")
            SQLSTR.AppendLine(" D07.JMEI_SEQ, ")
            SQLSTR.AppendLine(" D07.LINE_NO, ")
            SQLSTR.AppendLine(" D07.DENKU_CD, ")
            SQLSTR.AppendLine(" D07.SYUKKA_FL, ")
            SQLSTR.AppendLine(" D07.SOUKO_CD, ")
            SQLSTR.AppendLine(" D07.HIN_CD, ")
            SQLSTR.AppendLine(" D07.HIN_NM1, ")
            SQLSTR.AppendLine(" D07.KIKAKU, ")
            SQLSTR.AppendLine(" D07.HIN_SYU_CD, ")
            SQLSTR.AppendLine(" D07.KOUSEIHIN_FL, ")
            SQLSTR.AppendLine(" D07.SET_JMEI_SEQ, ")
            SQLSTR.AppendLine(" D07.KOUSEI_SUR, ")
            SQLSTR.AppendLine(" D07.SET_OYAKO_FL, ")
            SQLSTR.AppendLine(" D07.KAZEI_CD, ")
            SQLSTR.AppendLine(" D07.ZEIRIT, ")
            SQLSTR.AppendLine(" D07.SUR, ")
            SQLSTR.AppendLine(" D07.TANI_NM, ")
            SQLSTR.AppendLine(" D07.TANKA, ")
            SQLSTR.AppendLine(" D07.KIN, ")
            SQLSTR.AppendLine(" D07.ZEIOFF, ")
            SQLSTR.AppendLine(" D07.ZEI, ")
            SQLSTR.AppendLine(" D07.IKKATUZEI, ")
            SQLSTR.AppendLine(" D07.GENTANKA, ")
            SQLSTR.AppendLine(" D07.GENKA, ")
            SQLSTR.AppendLine(" D07.GEN_ZEIOFF, ")
            SQLSTR.AppendLine(" D07.GEN_ZEI, ")
            SQLSTR.AppendLine(" D07.MEI_START_YMD, ")
            SQLSTR.AppendLine(" D07.MEI_END_YMD, ")
            SQLSTR.AppendLine(" D07.KIKAN, ")
            SQLSTR.AppendLine(" D07.BIKOU, ")
            SQLSTR.AppendLine(" D07.BIKOU2, ")
            SQLSTR.AppendLine(" D07.SIRSK_CD, ")
            SQLSTR.AppendLine(" D07.HDATA_NO, ")
            SQLSTR.AppendLine(" D07.HTU_NO, ")
            SQLSTR.AppendLine(" D07.CHECK_MK, ")
            SQLSTR.AppendLine(" C06.DENKU_RM, ")
            SQLSTR.AppendLine(" M01.KAZEI_RM, ")
            SQLSTR.AppendLine(" M50.SOUKO_RM, ")
            SQLSTR.AppendLine(" M50.SOUKO_KBN, ")
            SQLSTR.AppendLine(" M50.JIGYOU_CD, ")
            SQLSTR.AppendLine(" M62.HIN_SYU_RM, ")
            SQLSTR.AppendLine(" M62.HIN_SYU_BNR, ")
            SQLSTR.AppendLine(" M42.SIRSK_RM, ")
            SQLSTR.AppendLine(" M52.JIGYOU_CD, ")
            SQLSTR.AppendLine(" M52.KAZEI_URICD, ")
            SQLSTR.AppendLine(" M52.KAZEI_SIRCD, ")
            SQLSTR.AppendLine(" M52.HGEN_TNK_NUKI, ")
            SQLSTR.AppendLine(" M52.HGEN_TNK_NUKI_RENT, ")
            SQLSTR.AppendLine(" M52.MESSON_TNK_NUKI, ")
            SQLSTR.AppendLine(" M52.MESSON_TNK_KOMI, ")
            SQLSTR.AppendLine(" M52.LEAD_TIME, ")
            SQLSTR.AppendLine(" M52.TANI_JUR, ")
            SQLSTR.AppendLine(" M52.ZAIKO_YOUHI, ")
            SQLSTR.AppendLine(" M52.GENKA_HOU ")

            ' The caller's list follows JMEI_SEQ order.
            SQLSTR.AppendLine(" ORDER BY ")
            SQLSTR.AppendLine(" D07.JMEI_SEQ ")

            Ds_Get = New DataSet
            ' ExecuteAdapter fills Ds_Get and returns a Com01Err code; the rows are read from
            ' Tables(0).
            cr = gcnnMain.ExecuteAdapter(SQLSTR.ToString, Ds_Get, "")

            ' Only Ok copies rows, Inv maps to 15, and any other code keeps -255 and sets a
            ' message.
            Select Case cr
                Case Com01Def.Com01Err.Ok
                    ' One variable is reused for every row; Initialize resets it before each row
                    ' is filled and added.
                    Dim MeiJLineNoInput As typMeiJLineNoInput = Nothing

                    'レコード読み込み'
                    For i As Integer = 0 To Ds_Get.Tables(0).Rows.Count - 1
                        With Ds_Get.Tables(0).Rows(i)

                            ' Resetting here keeps values from the previous row out of the one
                            ' being built.
                            MeiJLineNoInput.Initialize()

                            ' With Option Strict Off, values assigned without CStr are converted
                            ' to the field types at run time. Text columns are trimmed to drop
                            ' surrounding spaces.
                            MeiJLineNoInput.Hd_JDATA_NO = .Item("Hd_JDATA_NO")                           '受注データ№
                            MeiJLineNoInput.Hd_JYU_NO = CStr(.Item("Hd_JYU_NO")).Trim                   '受注番号
                            MeiJLineNoInput.Hd_START_YMD = CStr(.Item("Hd_START_YMD")).Trim             '期間開始年月日
                            MeiJLineNoInput.Hd_CNTER = .Item("Hd_CNTER")                                 'センター
                            MeiJLineNoInput.JMEI_SEQ = .Item("JMEI_SEQ")                                '受注明細SEQ
                            MeiJLineNoInput.LINE_NO = .Item("LINE_NO")                                   '行№
                            MeiJLineNoInput.DENKU_CD = CStr(.Item("DENKU_CD")).Trim                     '伝区
                            MeiJLineNoInput.SYUKKA_FL = .Item("SYUKKA_FL")                               '出荷済区分
                            MeiJLineNoInput.SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim                      '倉庫
                            MeiJLineNoInput.HIN_CD = CStr(.Item("HIN_CD")).Trim                          '品コード
                            MeiJLineNoInput.HIN_NM1 = CStr(.Item("HIN_NM1")).Trim                        '品名(全角20バイト)
                            MeiJLineNoInput.KIKAKU = CStr(.Item("KIKAKU")).Trim                          '規格
                            MeiJLineNoInput.HIN_SYU_CD = CStr(.Item("HIN_SYU_CD")).Trim                  '品種コード
                            MeiJLineNoInput.KOUSEIHIN_FL = .Item("KOUSEIHIN_FL")                         '構成品区分
                            MeiJLineNoInput.SET_JMEI_SEQ = .Item("SET_JMEI_SEQ")                         'セット・親子元帳明細SEQ
                            MeiJLineNoInput.KOUSEI_SUR = .Item("KOUSEI_SUR")                             '構成数量
                            MeiJLineNoInput.SET_OYAKO_FL = .Item("SET_OYAKO_FL")                         'セット・親子区分
                            MeiJLineNoInput.KAZEI_CD = CStr(.Item("KAZEI_CD")).Trim                      '課税
                            MeiJLineNoInput.ZEIRIT = .Item("ZEIRIT")                                     '税率
                            MeiJLineNoInput.SUR = .Item("SUR")                                           '数量
                            MeiJLineNoInput.TANI_NM = CStr(.Item("TANI_NM")).Trim                        '単位(全角2バイト)
                            MeiJLineNoInput.TANKA = .Item("TANKA")                                       '単価
                            MeiJLineNoInput.KIN = .Item("KIN")                                           '金額
                            MeiJLineNoInput.ZEIOFF = .Item("ZEIOFF")                                     '消費税
                            MeiJLineNoInput.ZEI = .Item("ZEI")                                           '増外消費税
                            MeiJLineNoInput.IKKATUZEI = .Item("IKKATUZEI")                               '一括税額
                            MeiJLineNoInput.GENTANKA = .Item("GENTANKA")                                 '原単価
                            MeiJLineNoInput.GENKA = .Item("GENKA")                                       '原価
                            MeiJLineNoInput.GEN_ZEIOFF = .Item("GEN_ZEIOFF")                             '原単外消費税
                            MeiJLineNoInput.GEN_ZEI = .Item("GEN_ZEI")                                   '原含有消費税
                            MeiJLineNoInput.MEI_START_YMD = CStr(.Item("MEI_START_YMD")).Trim                     '期間開始年月日
                            MeiJLineNoInput.MEI_END_YMD = CStr(.Item("MEI_END_YMD")).Trim                         '期間終了年月日
                            MeiJLineNoInput.KIKAN = CStr(.Item("Bd_KIKAN")).Trim                         '期間
                            MeiJLineNoInput.BIKOU = CStr(.Item("BIKOU")).Trim                            '備考
                            MeiJLineNoInput.BIKOU2 = CStr(.Item("BIKOU2")).Trim                          '備考2
                            MeiJLineNoInput.SIRSK_CD = CStr(.Item("SIRSK_CD")).Trim                      '仕入先コード
                            MeiJLineNoInput.HDATA_NO = .Item("HDATA_NO")                                 '発生表データNO
                            MeiJLineNoInput.HTU_NO = CStr(.Item("HTU_NO")).Trim                          '発注番号
                            MeiJLineNoInput.CHECK_MK = .Item("CHECK_MK")                                 'チェックマーク

                            ' These names come from the ISNULL-wrapped lookup columns, so a
                            ' missing master row gives an empty name.
                            MeiJLineNoInput.DENKU_RM = CStr(.Item("DENKU_RM")).Trim                      '伝区名略称
                            MeiJLineNoInput.SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim                      '倉庫名略称
                            ' Sou_SOUKO_KBN defaults to an empty string in the query and is
                            ' assigned without CStr, so its conversion depends on the field's
                            ' type.
                            MeiJLineNoInput.Sou_SOUKO_KBN = .Item("Sou_SOUKO_KBN")                       '倉庫区分
                            MeiJLineNoInput.HIN_SYU_RM = CStr(.Item("HIN_SYU_RM")).Trim                  '品種名略称
                            MeiJLineNoInput.HIN_SYU_BNR = .Item("HIN_SYU_BNR")                           '品種分類
                            MeiJLineNoInput.SIRSK_RM = CStr(.Item("SIRSK_RM")).Trim                      '仕入先名略称
                            MeiJLineNoInput.KAZEI_RM = CStr(.Item("KAZEI_RM")).Trim                      '課税区分略称
                            ' These are the per-line shipment aggregates from D08; they are 0 for
                            ' a line that has never shipped.
                            MeiJLineNoInput.SyukkaCnt = .Item("SyukkaCnt")                               '出荷明細データ件数
                            MeiJLineNoInput.SyukkaSur = .Item("SyukkaSur")                               '出荷数量計
                            MeiJLineNoInput.SyukkaKin = .Item("SyukkaKin")                               '出荷金額計

                            ' Item master values read from the Hin_ aliases; where M52 had no row,
                            ' they hold the query defaults (empty, 0, Need or StandardCost).
                            MeiJLineNoInput.Hin_JIGYOU_CD = CStr(.Item("Hin_JIGYOU_CD")).Trim            '品コード(M52_HIN)事業区分
                            MeiJLineNoInput.Hin_KAZEI_URICD = CStr(.Item("Hin_KAZEI_URICD")).Trim        '品コード(M52_HIN)課税売上区分
                            MeiJLineNoInput.Hin_KAZEI_SIRCD = CStr(.Item("Hin_KAZEI_SIRCD")).Trim        '品コード(M52_HIN)課税仕入区分
                            MeiJLineNoInput.Hin_HGEN_TNK_NUKI = .Item("Hin_HGEN_TNK_NUKI")               '品コード(M52_HIN)外原単価抜
                            MeiJLineNoInput.Hin_HGEN_TNK_NUKI_RENT = .Item("Hin_HGEN_TNK_NUKI_RENT")     '品コード(M52_HIN)外原単価抜レンタル
                            MeiJLineNoInput.Hin_MESSON_TNK_NUKI = .Item("Hin_MESSON_TNK_NUKI")           '品コード(M52_HIN)見積単価抜
                            MeiJLineNoInput.Hin_MESSON_TNK_KOMI = .Item("Hin_MESSON_TNK_KOMI")           '品コード(M52_HIN)見積単価込
                            MeiJLineNoInput.Hin_LEAD_TIME = .Item("Hin_LEAD_TIME")                       '品コード(M52_HIN)リードタイム
                            MeiJLineNoInput.Hin_TANI_JUR = .Item("Hin_TANI_JUR")                         '品コード(M52_HIN)単位重量
                            MeiJLineNoInput.Hin_ZAIKO_YOUHI = .Item("Hin_ZAIKO_YOUHI")                   '品コード(M52_HIN)在庫用品
                            MeiJLineNoInput.Hin_GENKA_HOU = .Item("Hin_GENKA_HOU")                       '品コード(M52_HIN)原価法

                            '構造体への格納'
                            PO_Struct.Add(MeiJLineNoInput)
                        End With
                    Next

                    ' 0 is returned even when no row matched, leaving PO_Struct empty; callers
                    ' have to check the list count to tell that case apart.
                    Read_D07_JYU_BD_Misyukka = 0

                Case Com01Def.Com01Err.Inv
                    ' Inv maps to 15 and leaves PO_ErrMsg empty.
                    Read_D07_JYU_BD_Misyukka = 15
                Case Else
                    ' The return value stays -255, and this text is left for the caller to
                    ' display.
                    PO_ErrMsg = "受注データボディの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method where the exception was caught; the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf &
                        vbCrLf & sf.GetMethod.ReflectedType.ToString &
                        vbCrLf & sf.GetMethod.Name
        Finally
            ' The inner Try discards any error from Dispose, so cleanup cannot replace the result
            ' or message set above.
            Try
                If Not Ds_Get Is Nothing Then
                    Ds_Get.Dispose()
                    Ds_Get = Nothing
                End If
            Catch ex_f As Exception

            End Try
        End Try

    End Function

#End Region

    '得意先ＣＤに該当する得意先ＣＤを取得し、構造体に格納する
    Private Function GetTokskStruct(PI_TokskCd As String,
                                    PI_SeqskCd As String,
                                    Optional PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer
        ' -255 stays unless the customer lookup and the billing-parent resolution both succeed
        ' (0); a customer lookup that returns 15 is passed on as 15.
        GetTokskStruct = -255
        Dim sMSG As String = ""
        Dim ret As Integer
        Try
            ' All three form-level results are reset before any lookup, so after an early exit
            ' they hold initial values instead of a previous customer's data.
            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)

            '請求先データ取得
            ret = m_clsToksk.GetOneToksk(PI_TokskCd, sMSG, PI_FindSiyoKbn)
            ' On success, the found record is copied out of myData before a second lookup could
            ' overwrite it.
            If ret = 0 Then
                m_Toksk = m_clsToksk.myData
            Else
                ' Only 15 is passed on; any other nonzero code returns -255.
                If ret = 15 Then
                    GetTokskStruct = 15
                End If
                ' Exit Try goes straight to Finally, which shows whatever text sMSG holds at that
                ' point.
                Exit Try
            End If

            '親請求先セット
            If PI_SeqskCd.Trim = "" Then
                ' A blank billing code uses the parent record that the customer lookup left in
                ' OyaData.
                m_Seqsk = m_clsToksk.OyaData
            ElseIf PI_SeqskCd.Trim = PI_TokskCd.Trim Then
                ' A customer that is its own billing parent reuses m_Toksk without another query.
                m_Seqsk = m_Toksk
            ElseIf PI_SeqskCd.Trim = m_Toksk.SEQSK_CD.Trim Then
                ' A code equal to the customer's own SEQSK_CD also uses the OyaData record already
                ' loaded.
                m_Seqsk = m_clsToksk.OyaData
            Else
                ' Any other code needs a separate lookup, which uses the All usage filter instead
                ' of PI_FindSiyoKbn.
                ret = m_clsToksk.GetOneToksk(PI_SeqskCd, sMSG, MstDef.defFindSiyoKbn.All)
                If ret = 0 Then
                    m_Seqsk = m_clsToksk.myData
                Else
                    If ret = 15 Then
                        ' Here 15 means the billing-parent master row is missing. A system-error
                        ' text is set, the method returns -255, and Finally shows the text.
                        sMSG = "システムエラーです。" & vbCrLf & "処理対象の売上データの請求先のマスタのデータが削除されています。"
                    End If
                    Exit Try
                End If
            End If

            ' The closing and collection settings copied into the check arguments come from the
            ' billing parent, not from the customer.
            With m_SimeYmdChkArgs
                .SIME_TYPE = m_Target.SIME_TYPE

                .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)

                ' The closing day is left-padded to two digits, so a closing day of 5 becomes
                ' "05".
                .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)

                ' Slots 2 and 3 are always cleared to "00" with no collection code, so of the
                ' closing-day slots set here only slot 1 carries a real day.
                .SIME_YMD(2) = "00"
                .KAISYU_CD(2) = ""
                .KAISYU_NM(2) = ""

                .SIME_YMD(3) = "00"
                .KAISYU_CD(3) = ""
                .KAISYU_NM(3) = ""

                ' Index 0 of the KET arrays takes the CHUKET fields and index 1 the HONKET fields.
                .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)

                .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)
            End With

            ' 0 is reached only after both records are resolved and the check arguments are
            ' filled.
            GetTokskStruct = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMSG = ex.Message & vbCrLf &
                    vbCrLf & sf.GetMethod.ReflectedType.ToString &
                    vbCrLf & sf.GetMethod.Name
        Finally
            ' The message box runs for every exit path and shows lookup text, the missing-parent
            ' text or exception details under the C_GAMEN_NAME title, in addition to the return
            ' code.
            If sMSG <> "" Then
                MessageBox.Show(sMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
End Class
