' Copies rows of a sales query result into the header structure gtypUriHd and its detail list.
' SetToStructHd fills every header field from one row. SetToStructBd builds one detail per row,
' appends it to the header's Bd list and keeps the header's Max_MEI_SEQ current. Both work on the
' same structure passed ByRef. A row must carry every column named here: an absent column makes
' Item throw. A DBNull value makes CStr, CInt, CDec or CDate throw InvalidCastException, so the
' query must supply non-null values.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class CLS_D11_Uri

#Region "内部処理"

    ''' <summary>
    ''' [ 売上ヘッダ 全項目](内部処理)
    ''' </summary>
    ''' <remarks>
    ''' 1行分のデータをセットする
    ''' </remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypUriHd)

        ' Resets the structure before filling it, so no field value from a previous call survives;
        ' fields this method does not assign, such as Bd and Max_MEI_SEQ, keep whatever Initialize
        ' gives them.
        PO_Struct.Initialize()

        ' String columns are trimmed so padded values, for example "A01   ", are stored as "A01".
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim()
        PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim()
        PO_Struct.MON_SIMYMD = CStr(PI_dr.Item("MON_SIMYMD")).Trim()
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim()
        PO_Struct.SIYO_NITTEI = CStr(PI_dr.Item("SIYO_NITTEI")).Trim()
        PO_Struct.START_YMD = CStr(PI_dr.Item("START_YMD")).Trim()
        PO_Struct.KIKAN_END_YMD = CStr(PI_dr.Item("KIKAN_END_YMD")).Trim()
        PO_Struct.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim()
        PO_Struct.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim()
        PO_Struct.HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim()
        PO_Struct.HAIT_JOKEN = CStr(PI_dr.Item("HAIT_JOKEN")).Trim()
        PO_Struct.END_YMD = CStr(PI_dr.Item("END_YMD")).Trim()
        PO_Struct.HENK_TIME = CStr(PI_dr.Item("HENK_TIME")).Trim()
        PO_Struct.HENK_KBN = CStr(PI_dr.Item("HENK_KBN")).Trim()
        PO_Struct.HENK_JOKEN = CStr(PI_dr.Item("HENK_JOKEN")).Trim()
        PO_Struct.KIKAN = CStr(PI_dr.Item("KIKAN")).Trim()
        PO_Struct.TIKU_CD = CStr(PI_dr.Item("TIKU_CD")).Trim()
        PO_Struct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_Struct.SEQSK_CD = CStr(PI_dr.Item("SEQSK_CD")).Trim()
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim()
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim()
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim()
        PO_Struct.UNSOU_CD = CStr(PI_dr.Item("UNSOU_CD")).Trim()
        PO_Struct.SOUFU_CD = CStr(PI_dr.Item("SOUFU_CD")).Trim()
        PO_Struct.KOSUU = CInt(PI_dr.Item("KOSUU"))
        PO_Struct.MAISUU = CInt(PI_dr.Item("MAISUU"))
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim()
        ' CType turns the stored number straight into the enum without checking it is a defined
        ' member, so an unexpected code passes through as an undefined enum value.
        PO_Struct.SIME_TYPE = CType(PI_dr.Item("SIME_TYPE"), FKDef.genmSimeType)
        PO_Struct.GENKAKE_FL = CType(PI_dr.Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.JDATA_NO = CInt(PI_dr.Item("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim()
        PO_Struct.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim()
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim()
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim()
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim()
        PO_Struct.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim()
        PO_Struct.NOUNYU_CD = CStr(PI_dr.Item("NOUNYU_CD")).Trim()
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr.Item("NOUNYU_NM1")).Trim()
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr.Item("NOUNYU_NM2")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim()
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim()
        PO_Struct.SIME_YMD = CStr(PI_dr.Item("SIME_YMD")).Trim()
        PO_Struct.KAISYU_YMD = CStr(PI_dr.Item("KAISYU_YMD")).Trim()
        PO_Struct.KEIJO_FL = CType(PI_dr.Item("KEIJO_FL"), FKDef.genmKeijoFl)
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim()
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim()
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim()
        PO_Struct.TORIHIKI_HOU = CStr(PI_dr.Item("TORIHIKI_HOU")).Trim()
        PO_Struct.SIHARAI_CD = CStr(PI_dr.Item("SIHARAI_CD")).Trim()
        PO_Struct.MOKUTEKI_CD = CStr(PI_dr.Item("MOKUTEKI_CD")).Trim()
        PO_Struct.CHECK_FL = CInt(PI_dr.Item("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr.Item("DEN_FL"))
        PO_Struct.OKURI_FL = CInt(PI_dr.Item("OKURI_FL"))
        PO_Struct.RABEL_FL = CInt(PI_dr.Item("RABEL_FL"))
        PO_Struct.BATCH_JYU_RELAY_FL = CInt(PI_dr.Item("BATCH_JYU_RELAY_FL"))
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), FKDef.genmTensoFl)
        PO_Struct.SEIQ_FL = CInt(PI_dr.Item("SEIQ_FL"))
        PO_Struct.SYUKKA_KENPIN_FL = CType(PI_dr.Item("SYUKKA_KENPIN_FL"), FKDef.genmSyukkaKenpinFl)
        PO_Struct.IMPORT_FL = CInt(PI_dr.Item("IMPORT_FL"))
        ' Timestamps are kept as strings in a fixed pattern; InvariantInfo makes the "/" and ":"
        ' separators literal whatever the current culture, and the pattern drops any fraction of a
        ' second.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim()
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))
        PO_Struct.CNTER_Jyu = CInt(PI_dr.Item("CNTER_Jyu"))
        ' Columns with M27_ or M32_ prefixes are aliases in the same row, so they do not clash
        ' with the header's own TAN_CD, POST_NO, ADR1, ADR2 and TELNO.
        PO_Struct.M27_TAN_CD = CStr(PI_dr.Item("M27_TAN_CD")).Trim()
        PO_Struct.M32_TAN_CD = CStr(PI_dr.Item("M32_TAN_CD")).Trim()
        PO_Struct.KNG_HSU_FL = CType(PI_dr.Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr.Item("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
        PO_Struct.CNTER_Tok = CInt(PI_dr.Item("CNTER_Tok"))
        ' Name and display columns (_NM, _RM) come in on the same row and are copied like the
        ' stored codes.
        PO_Struct.TIKU_NM = CStr(PI_dr.Item("TIKU_NM")).Trim()
        PO_Struct.TOKSK_RM = CStr(PI_dr.Item("TOKSK_RM")).Trim()
        PO_Struct.M32_POST_NO = CStr(PI_dr.Item("M32_POST_NO")).Trim()
        PO_Struct.M32_ADR1 = CStr(PI_dr.Item("M32_ADR1")).Trim()
        PO_Struct.M32_ADR2 = CStr(PI_dr.Item("M32_ADR2")).Trim()
        PO_Struct.M32_TELNO = CStr(PI_dr.Item("M32_TELNO")).Trim()
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim()
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim()
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim()

    End Sub

    ''' <summary>
    ''' [ 売上明細 全項目](内部処理)
    ''' </summary>
    ''' <remarks>
    ''' 1行分のデータをセットする
    ''' </remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypUriHd)

        ' A new detail is made for every row, so each call adds its own entry to the list.
        Dim wk_Bd As New gtypUriBd

        wk_Bd.Initialize()

        wk_Bd.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        wk_Bd.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        wk_Bd.DENKU_CD = CStr(PI_dr.Item("DENKU_CD")).Trim()
        ' Detail columns whose names match header columns are read under a Bd_ prefix
        ' (Bd_JDATA_NO, Bd_KIKAN, Bd_TRK_YMD, Bd_INPMAN, Bd_CNTER and others), so the query must
        ' alias them that way.
        wk_Bd.JDATA_NO = CInt(PI_dr.Item("Bd_JDATA_NO"))
        wk_Bd.JYU_NO = CStr(PI_dr.Item("Bd_JYU_NO")).Trim()
        wk_Bd.CNTER_Jyu = CInt(PI_dr.Item("Bd_CNTER_Jyu"))
        wk_Bd.JMEI_SEQ = CInt(PI_dr.Item("JMEI_SEQ"))
        wk_Bd.JLINE_NO = CInt(PI_dr.Item("JLINE_NO"))
        wk_Bd.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim()
        wk_Bd.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim()
        wk_Bd.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim()
        wk_Bd.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim()
        wk_Bd.HIN_SYU_CD = CStr(PI_dr.Item("HIN_SYU_CD")).Trim()
        wk_Bd.KOUSEIHIN_FL = CType(PI_dr.Item("KOUSEIHIN_FL"), FKDef.genmKouseiHinFl)
        wk_Bd.SET_MEI_SEQ = CInt(PI_dr.Item("SET_MEI_SEQ"))
        ' Quantity and money columns use CDec so decimals are kept exactly rather than through
        ' floating point.
        wk_Bd.KOUSEI_SUR = CDec(PI_dr.Item("KOUSEI_SUR"))
        ' 販売セット時の子データの、設定された親伝区を取得しておく。
        wk_Bd.SET_OYAKO_FL = CType(PI_dr.Item("SET_OYAKO_FL"), FKDef.genmSetOyakoFl)
        wk_Bd.SetOyaDenkuCd = CStr(PI_dr.Item("D12_OYA_DENKU_CD")).Trim()
        wk_Bd.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim()
        ' CInt rounds to the nearest even integer, so a fractional value here would not be kept,
        ' for example 8.5 becomes 8.
        wk_Bd.ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))
        wk_Bd.SUR = CDec(PI_dr.Item("SUR"))
        wk_Bd.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim()
        wk_Bd.TANKA = CDec(PI_dr.Item("TANKA"))
        wk_Bd.KIN = CDec(PI_dr.Item("KIN"))
        wk_Bd.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        wk_Bd.ZEI = CDec(PI_dr.Item("ZEI"))
        wk_Bd.IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))
        wk_Bd.GENTANKA = CDec(PI_dr.Item("GENTANKA"))
        wk_Bd.GENKA = CDec(PI_dr.Item("GENKA"))
        wk_Bd.GEN_ZEIOFF = CDec(PI_dr.Item("GEN_ZEIOFF"))
        wk_Bd.GEN_ZEI = CDec(PI_dr.Item("GEN_ZEI"))
        wk_Bd.MEI_START_YMD = CStr(PI_dr.Item("MEI_START_YMD")).Trim()
        wk_Bd.MEI_END_YMD = CStr(PI_dr.Item("MEI_END_YMD")).Trim()
        wk_Bd.KIKAN = CStr(PI_dr.Item("Bd_KIKAN")).Trim()
        wk_Bd.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim()
        wk_Bd.BIKOU2 = CStr(PI_dr.Item("BIKOU2")).Trim()
        wk_Bd.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim()
        wk_Bd.SIR_DATA_NO = CInt(PI_dr.Item("SIR_DATA_NO"))
        wk_Bd.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))
        wk_Bd.MEI_SYUKKA_KENPIN_FL = CType(PI_dr.Item("MEI_SYUKKA_KENPIN_FL"), FKDef.genmSyukkaKenpinFl)
        ' Same invariant timestamp pattern as the header, read from the Bd_-prefixed columns.
        wk_Bd.TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        wk_Bd.MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        wk_Bd.CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        wk_Bd.INPMAN = CStr(PI_dr.Item("Bd_INPMAN")).Trim()
        wk_Bd.CNTER = CInt(PI_dr.Item("Bd_CNTER"))
        ' JyuSur and JyuKin are read as decimals next to the detail's own SUR and KIN.
        wk_Bd.JyuSur = CDec(PI_dr.Item("JyuSur"))
        wk_Bd.JyuKin = CDec(PI_dr.Item("JyuKin"))
        wk_Bd.SYUKKA_FL = CType(PI_dr.Item("SYUKKA_FL"), FKDef.genmSyukkaFl)

        ' 出荷が存在する場合は、自分以外の出荷分を求める
        If CDec(PI_dr.Item("SyukkaCnt")) <> 0 Then
            wk_Bd.SyukkaCnt_Other = CInt(PI_dr.Item("SyukkaCnt")) - 1
            wk_Bd.SyukkaSur_Other = CDec(PI_dr.Item("SyukkaSur")) - CDec(PI_dr.Item("SUR"))
            wk_Bd.SyukkaKin_Other = CDec(PI_dr.Item("SyukkaKin")) - CDec(PI_dr.Item("KIN"))
        End If

        ' The HENK_ minimum, maximum and total arrive as values in the row, and are trimmed or
        ' converted like the other columns.
        wk_Bd.HENK_YMD_Min = CStr(PI_dr.Item("HENK_YMD_Min")).Trim()
        wk_Bd.HENK_YMD_Max = CStr(PI_dr.Item("HENK_YMD_Max")).Trim()
        wk_Bd.HENK_SUR_Total = CDec(PI_dr.Item("HENK_SUR_Total"))
        wk_Bd.TANKA_UPD_FL = CType(PI_dr.Item("TANKA_UPD_FL"), FKDef.genmTankaUpdFl)

        ' Name columns and codes from related rows are copied from the same row, so no further
        ' lookup is made here.
        wk_Bd.DENKU_RM = CStr(PI_dr.Item("DENKU_RM")).Trim()
        wk_Bd.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim()
        wk_Bd.Sou_JIGYOU_CD = CStr(PI_dr.Item("Sou_JIGYOU_CD")).Trim()
        wk_Bd.Sou_SOUKO_KBN = CType(PI_dr.Item("Sou_SOUKO_KBN"), FKDef.genmSoukoKbn)
        wk_Bd.HIN_SYU_RM = CStr(PI_dr.Item("HIN_SYU_RM")).Trim()
        wk_Bd.HIN_SYU_BNR = CType(PI_dr.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
        wk_Bd.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim()
        wk_Bd.KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim()
        wk_Bd.Hin_JIGYOU_CD = CStr(PI_dr.Item("Hin_JIGYOU_CD")).Trim()
        wk_Bd.Hin_KAZEI_URICD = CStr(PI_dr.Item("Hin_KAZEI_URICD")).Trim()
        wk_Bd.Hin_KAZEI_SIRCD = CStr(PI_dr.Item("Hin_KAZEI_SIRCD")).Trim()
        ' Hin_-prefixed columns hold item values carried on the row, read as decimals or enums
        ' under the same null and range rules as the other columns.
        wk_Bd.Hin_HGEN_TNK_NUKI = CDec(PI_dr.Item("Hin_HGEN_TNK_NUKI"))
        wk_Bd.Hin_HGEN_TNK_NUKI_RENT = CDec(PI_dr.Item("Hin_HGEN_TNK_NUKI_RENT"))
        wk_Bd.Hin_MESSON_TNK_NUKI = CDec(PI_dr.Item("Hin_MESSON_TNK_NUKI"))
        wk_Bd.Hin_MESSON_TNK_KOMI = CDec(PI_dr.Item("Hin_MESSON_TNK_KOMI"))
        wk_Bd.Hin_TANI_JUR = CDec(PI_dr.Item("Hin_TANI_JUR"))
        wk_Bd.Hin_ZAIKO_YOUHI = CType(PI_dr.Item("Hin_ZAIKO_YOUHI"), FKDef.genmZaikoYouhi)
        wk_Bd.Hin_GENKA_HOU = CType(PI_dr.Item("Hin_GENKA_HOU"), FKDef.genmGenkaHou)

        ' Keeps the largest MEI_SEQ seen across calls on the same header; for rows with MEI_SEQ 1,
        ' 3 and 2 it ends at 3. It is not reset here, so it builds on whatever value the header
        ' already holds. The detail is then added at the end of Bd, so the list follows the order
        ' in which rows are passed in.
        If PO_Struct.Max_MEI_SEQ < wk_Bd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = wk_Bd.MEI_SEQ
        End If

        ' 構造体に明細を追加
        PO_Struct.Bd.Add(wk_Bd)

    End Sub

#End Region

End Class
