''' <summary>
''' Holds shared definitions only, with no methods and no state. The gbyt enums map each member name
''' to an Integer. The range constants pair each bound with a KETA count equal to its number of
''' digits. The byte constants repeat some gbyt values, the genm enums hold state and option codes,
''' and D31Denku holds code strings. Being a Public Module, its members are reachable from the rest
''' of the program without the FKDef prefix. Because so many numbers repeat across enums and
''' constants, a change to one value usually means checking the same name elsewhere.
''' </summary>
Public Module FKDef

#Region "Common変数の定義"
    ''' <summary>
    ''' Every gbyt enum here starts with KAISYA_CD = 4. Members freely share values: KAISYA_CD,
    ''' BUKA_CD, BUGYO_BMN and DAIJIN_BMN are all 4. A 4 converted back to gbytBuka cannot tell them
    ''' apart, and ToString on it may give any of those names, so refer to the member itself rather
    ''' than its name.
    ''' </summary>
    Enum gbytBuka
        KAISYA_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        BUKA_NM = 20
        BUKA_RM = 10
        YAYOI_BMN = 24
        BUGYO_BMN = 4
        DAIJIN_BMN = 4
    End Enum

    ''' <summary>
    ''' CHOKUSO_KM, both CHOKUSO_NM members, ADR1 and ADR2 are all 100. SIRSK_CD, CHOKUSO_CD and
    ''' UNSOU_CD are 14, the value that HIN_CD, TOKSK_CD and SIRSK_CD take in every enum of this
    ''' region.
    ''' </summary>
    Enum gbytChokuso
        KAISYA_CD = 4
        SIRSK_CD = 14
        CHOKUSO_CD = 14
        CHOKUSO_KM = 100
        CHOKUSO_NM1 = 100
        CHOKUSO_NM2 = 100
        KEISYO_NM = 4
        CHOKUSO_RM = 20
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        FAXNO = 15
        MAIL = 50
        URL = 50
        UNSOU_CD = 14
        JIGYOU_CD = 2
        BIKOU = 40
    End Enum

    ''' <summary>
    ''' All three members are 4, so the enum has one distinct value, yet Enum.GetValues still
    ''' returns three entries.
    ''' </summary>
    Enum gbytHaiHenKbn
        KAISYA_CD = 4
        HAIHEN_CD = 4
        HAIHEN_NM = 4
    End Enum

    ''' <summary>
    ''' HIN_KBN1 to HIN_KBN5 are each 1, and GAZO_PATH and COMMENT are 500, the largest value in any
    ''' gbyt enum. A member added without an initializer would take the previous value plus one, so
    ''' each new member needs an explicit value.
    ''' </summary>
    Enum gbytHin
        KAISYA_CD = 4
        HIN_CD = 14
        HIN_KM = 40
        HIN_NM = 40
        HIN_NM2 = 40
        HIN_RM = 20
        MEKAHIN = 15
        JIGYOU_CD = 2
        SOUKO_CD = 4
        HIN_BNR_CD1 = 4
        HIN_BNR_CD2 = 4
        HIN_BNR_CD3 = 4
        BUGYO_KARI_KMK = 4
        BUGYO_KARI_HJO = 4
        DAIJIN_KARI_KMK = 4
        DAIJIN_KARI_HJO = 4
        YAYOI_KARI_KMK = 24
        YAYOI_KARI_HJO = 24
        SYUTOKU_YMD = 8
        HIN_SYU_CD = 3
        HIN_KBN1 = 1
        HIN_KBN2 = 1
        HIN_KBN3 = 1
        HIN_KBN4 = 1
        HIN_KBN5 = 1
        KAZEI_URICD = 3
        KAZEI_SIRCD = 3
        ENDS_DAY = 8
        ENDU_DAY = 8
        TANI_NM = 4
        TOKSK_CD = 14
        SIRSK_CD = 14
        JUR_TANI_NM = 4
        GAZO_PATH = 500
        COMMENT = 500
        BIKOU = 40
        BIKOU2 = 40
        BIKOU3 = 40
    End Enum

    Enum gbytHinBnr
        KAISYA_CD = 4
        HIN_BNR_CD = 4
        HIN_BNR_NM = 20
    End Enum

    ''' <summary>
    ''' DEN_BNR_CD = 1 equals GC_BYTE_DEN_BNR_CD, and HIN_SYU_CD = 3 matches HIN_SYU_CD in gbytHin
    ''' and in each detail enum that has it.
    ''' </summary>
    Enum gbytHinSyu
        KAISYA_CD = 4
        DEN_BNR_CD = 1
        HIN_SYU_CD = 3
        HIN_SYU_NM = 20
        HIN_SYU_RM = 4
        YAYOI_KASI_KMK = 24
        YAYOI_KASI_HJO = 24
        BUGYO_KASI_KMK = 4
        BUGYO_KASI_HJO = 4
        DAIJIN_KASI_KMK = 4
        DAIJIN_KASI_HJO = 4
    End Enum

    ''' <summary>
    ''' The members SOUKO_CD through BIKOU2 recur with these same values in gbytJyuBd, gbytSirBd and
    ''' gbytUriBd, so a value changed in one of them no longer agrees with the others.
    ''' </summary>
    Enum gbytHtuBd
        KAISYA_CD = 4
        HTU_NO = 9
        DENKU_CD = 3
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        MEI_START_YMD = 8
        MEI_END_YMD = 8
        KIKAN = 8
        TAN_CD_HAIT = 4
        TAN_CD_HENK = 4
        BIKOU = 40
        BIKOU2 = 40
    End Enum

    ''' <summary>
    ''' HAIT_TIME and HENK_TIME are 5 in each header enum that has them. Every member whose name
    ''' ends in YMD, in any gbyt enum, is 8.
    ''' </summary>
    Enum gbytHtuHd
        KAISYA_CD = 4
        HTU_NO = 9
        JYU_NO = 9
        TOKSK_CD = 14
        SETL_YMD = 8
        DEN_YMD = 8
        SIYO_NITTEI = 40
        START_YMD = 8
        HAIT_YMD = 8
        HAIT_TIME = 5
        HAIT_KBN = 4
        HAIT_JOKEN = 40
        EMD_YMD = 8
        HENK_TIME = 5
        HENK_KBN = 4
        HENK_JOKEN = 40
        KIKAN = 8
        TIKU_CD = 4
        SIRSK_CD = 14
        GOTANTOU = 20
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        CHOKUSO_CD = 14
        CHOKUSO_NM1 = 100
        CHOKUSO_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
        TORIHIKI_HOU = 40
    End Enum

    ''' <summary>
    ''' KOZA_CD_1 to KOZA_CD_4 are 7, matching KOZA_CD in gbytKoza, gbytKaisya, gbytSirsk,
    ''' gbytToksk, gbytNyuknBd and gbytShaBd.
    ''' </summary>
    Enum gbytJigyou
        KAISYA_CD = 4
        JIGYOU_CD = 2
        JIGYOU_NM = 20
        JIGYOU_RM = 10
        PRINT_MOJI1 = 50
        PRINT_MOJI2 = 50
        PRINT_MOJI3 = 50
        KOZA_CD_1 = 7
        KOZA_CD_2 = 7
        KOZA_CD_3 = 7
        KOZA_CD_4 = 7
    End Enum

    ''' <summary>
    ''' JYU_NO, MIT_NO and HTU_NO are 9. That is the digit count of GC_DATA_NO_MAX 999999999 and
    ''' equals GC_DATA_NO_KETA_MAX.
    ''' </summary>
    Enum gbytJyuBd
        KAISYA_CD = 4
        JYU_NO = 9
        MIT_NO = 9
        DENKU_CD = 3
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        MEI_START_YMD = 8
        MEI_END_YMD = 8
        KIKAN = 8
        TAN_CD_HAIT = 4
        TAN_CD_HENK = 4
        BIKOU = 40
        BIKOU2 = 40
        SIRSK_CD = 14
        HTU_NO = 9
    End Enum

    ''' <summary>
    ''' The NM1 and NM2 members, ADR1 and ADR2 are 100, and MEMO is 200, as it is in every enum that
    ''' has MEMO.
    ''' </summary>
    Enum gbytJyuHd
        KAISYA_CD = 4
        MIT_NO = 9
        JYU_NO = 9
        SETL_YMD = 8
        DEN_YMD = 8
        SIYO_NITTEI = 40
        START_YMD = 8
        HAIT_YMD = 8
        HAIT_TIME = 5
        HAIT_KBN = 4
        HAIT_JOKEN = 40
        EMD_YMD = 8
        HENK_TIME = 5
        HENK_KBN = 4
        HENK_JOKEN = 40
        KIKAN = 8
        TIKU_CD = 4
        TOKSK_TNO = 20
        TOKSK_CD = 14
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        GOTANTOU = 20
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
        TORIHIKI_HOU = 40
    End Enum

    ''' <summary>
    ''' Here ADR1 and ADR2 are 30 and TELNO and FAXNO are 14. Most other enums use 100 and 15, and
    ''' gbytToksk uses 27 for TELNO and FAXNO, so the same member name does not promise the same
    ''' value across enums.
    ''' </summary>
    Enum gbytKaisya
        KAISYA_CD = 4
        KAISYA_KM = 40
        KAISYA_NM = 40
        KAISYA_RM = 10
        POST_NO = 8
        ADR1 = 30
        ADR2 = 30
        TELNO = 14
        FAXNO = 14
        MAIL = 50
        URL = 50
        TAXINVOICE_NO = 20
        KOZA_CD = 7
    End Enum

    Enum gbytKaisyu
        KAISYA_CD = 4
        KAISYU_CD = 4
        KAISYU_NM = 100
    End Enum

    Enum gbytKeisyo
        KAISYA_CD = 4
        KEISYO_CD = 3
        KEISYO_NM = 4
    End Enum

    ''' <summary>
    ''' PG_ID = 10 equals GC_BYTE_PGID, but the two are separate literals, so changing one leaves
    ''' the other at its old value.
    ''' </summary>
    Enum gbytKengen
        KAISYA_CD = 4
        TAN_CD = 4
        PG_ID = 10
    End Enum

    Enum gbytKikanTnk
        KAISYA_CD = 4
        HIN_CD = 14
        KIKAN_NM = 8
    End Enum

    ''' <summary>
    ''' KANSEIHIN_CD is 14 like HIN_CD, so both non-KAISYA members here share the value 14.
    ''' </summary>
    Enum gbytKouseiBd
        KAISYA_CD = 4
        KANSEIHIN_CD = 14
        HIN_CD = 14
    End Enum

    Enum gbytKouseiHd
        KAISYA_CD = 4
        KANSEIHIN_CD = 14
    End Enum

    ''' <summary>
    ''' YAYOI_HJO is 24 while BUGYO_HJO and DAIJIN_HJO are 4. Every YAYOI member in any gbyt enum is
    ''' 24, and BUGYO_TORISK in gbytSirsk and gbytToksk is the one BUGYO member at 13.
    ''' </summary>
    Enum gbytKoza
        KAISYA_CD = 4
        KOZA_CD = 7
        BANK_CD = 4
        SITEN_CD = 3
        KOZA_NO = 7
        KOZA_NM = 30
        BANK_KM = 15
        SITEN_KM = 15
        KANAMEIGI = 20
        FB_IRAI_CD = 10
        ITAKU_CD = 10
        ITAKU_NM = 40
        HIKI_FILE_NM = 20
        YAYOI_HJO = 24
        BUGYO_HJO = 4
        DAIJIN_HJO = 4
    End Enum

    ''' <summary>
    ''' Same values as gbytHtuBd from SOUKO_CD through BIKOU2, but without TAN_CD_HAIT and
    ''' TAN_CD_HENK.
    ''' </summary>
    Enum gbytMitBd
        KAISYA_CD = 4
        MIT_NO = 9
        DENKU_CD = 3
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        MEI_START_YMD = 8
        MEI_END_YMD = 8
        KIKAN = 8
        BIKOU = 40
        BIKOU2 = 40
        SIRSK_CD = 14
    End Enum

    ''' <summary>
    ''' SIHARAI_CD and MOKUTEKI_CD are 2, matching the codes in gbytSiharai and gbytMokuteki.
    ''' </summary>
    Enum gbytMitHd
        KAISYA_CD = 4
        MIT_NO = 9
        DEN_YMD = 8
        JYU_KAKUDO = 4
        SIYO_NITTEI = 40
        START_YMD = 8
        HAIT_YMD = 8
        HAIT_TIME = 5
        HAIT_KBN = 4
        HAIT_JOKEN = 40
        EMD_YMD = 8
        HENK_TIME = 5
        HENK_KBN = 4
        HENK_JOKEN = 40
        KIKAN = 8
        TIKU_CD = 4
        TOKSK_TNO = 20
        TOKSK_CD = 14
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        GOTANTOU = 20
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        KENMEI = 40
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
        TORIHIKI_HOU = 40
        SIHARAI_CD = 2
        MOKUTEKI_CD = 2
        YUKO_KIGEN = 20
    End Enum

    Enum gbytMokuteki
        KAISYA_CD = 4
        MOKUTEKI_CD = 2
        MOKUTEKI_NM = 10
    End Enum

    Enum gbytNounyu
        KAISYA_CD = 4
        TOKSK_CD = 14
        NOUNYU_CD = 14
        NOUNYU_KM = 100
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        KEISYO_NM = 4
        NOUNYU_RM = 20
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        FAXNO = 15
        MAIL = 50
        URL = 50
        UNSOU_CD = 14
        JIGYOU_CD = 2
        BIKOU = 40
    End Enum

    ''' <summary>
    ''' BIKOU is 20 here and in gbytShaBd but 40 everywhere else. TEG_NO = 10 equals GC_BYTE_TEGNO,
    ''' and gbytShaBd repeats this enum member for member.
    ''' </summary>
    Enum gbytNyuknBd
        KAISYA_CD = 4
        DENKU_CD = 3
        KAZEI_CD = 3
        TEG_NO = 10
        TEG_YMD = 8
        KOZA_CD = 7
        BIKOU = 20
    End Enum

    Enum gbytNyuknHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        TOKSK_CD = 14
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
    End Enum

    ''' <summary>
    ''' BIKOU sits before KAZEI_CD here, unlike the other detail enums; order does not affect any
    ''' value because each member is set explicitly.
    ''' </summary>
    Enum gbytNyusyuBd
        KAISYA_CD = 4
        DENKU_CD = 3
        SOUKO_CD = 4
        JYU_NO = 9
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        HIN_SYU_CD = 3
        BIKOU = 40
        KAZEI_CD = 3
        TANI_NM = 4
    End Enum

    ''' <summary>
    ''' NYUSOUKO_CD and SYUSOUKO_CD are 4, the same as SOUKO_CD elsewhere.
    ''' </summary>
    Enum gbytNyusyuHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        JYU_NO = 9
        DEN_YMD = 8
        DENKU_CD = 3
        NYUSOUKO_CD = 4
        SYUSOUKO_CD = 4
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
    End Enum

    ''' <summary>
    ''' Same shape as gbytSha, gbytSirsha and gbytUrinyukn: a 14 partner code, 8 for dates,
    ''' JIGYOU_CD 2, DEN_BNR_CD 1 and DENKU_CD 3. The last two equal GC_BYTE_DEN_BNR_CD and
    ''' GC_BYTE_DENKU_CD.
    ''' </summary>
    Enum gbytSeiq
        KAISYA_CD = 4
        TOKSK_CD = 14
        SEIQ_YMD = 8
        KAISYU_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    Enum gbytSha
        KAISYA_CD = 4
        SIRSK_CD = 14
        SIH_SIMYMD = 8
        KET_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    Enum gbytShaBd
        KAISYA_CD = 4
        DENKU_CD = 3
        KAZEI_CD = 3
        TEG_NO = 10
        TEG_YMD = 8
        KOZA_CD = 7
        BIKOU = 20
    End Enum

    ''' <summary>
    ''' Identical to gbytNyuknHd except that SIRSK_CD stands where that enum has TOKSK_CD, both 14.
    ''' </summary>
    Enum gbytShaHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        SIRSK_CD = 14
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
    End Enum

    Enum gbytSiharai
        KAISYA_CD = 4
        SIHARAI_CD = 2
        SIHARAI_NM = 10
    End Enum

    Enum gbytSirBd
        KAISYA_CD = 4
        DENKU_CD = 3
        JYU_NO = 9
        HTU_NO = 9
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        MEI_START_YMD = 8
        MEI_END_YMD = 8
        KIKAN = 8
        TAN_CD_HAIT = 4
        TAN_CD_HENK = 4
        BIKOU = 40
        BIKOU2 = 40
    End Enum

    ''' <summary>
    ''' Holds both SIRSK_CD and TOKSK_CD at 14 and both JYU_NO and HTU_NO at 9.
    ''' </summary>
    Enum gbytSirHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        SIYO_NITTEI = 40
        START_YMD = 8
        HAIT_YMD = 8
        HAIT_TIME = 5
        HAIT_KBN = 4
        HAIT_JOKEN = 40
        EMD_YMD = 8
        HENK_TIME = 5
        HENK_KBN = 4
        HENK_JOKEN = 40
        KIKAN = 8
        TIKU_CD = 4
        SIRSK_CD = 14
        GOTANTOU = 20
        JYU_NO = 9
        TOKSK_CD = 14
        HTU_NO = 9
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        CHOKUSO_CD = 14
        CHOKUSO_NM1 = 100
        CHOKUSO_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
        TORIHIKI_HOU = 40
    End Enum

    ''' <summary>
    ''' Same two members and values as gbytUriHenk.
    ''' </summary>
    Enum gbytSirHenk
        KAISYA_CD = 4
        HENK_YMD = 8
    End Enum

    Enum gbytSirsha
        KAISYA_CD = 4
        SIRSK_CD = 14
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    ''' <summary>
    ''' FB_BANK_NM and FB_SITEN_NM are 30 while their KN forms are 15, and FB_KOZA_NO 7 equals
    ''' KOZA_NO in gbytKoza.
    ''' </summary>
    Enum gbytSirsk
        KAISYA_CD = 4
        SIRSK_CD = 14
        SIRSK_KM = 100
        SIRSK_NM1 = 100
        SIRSK_NM2 = 100
        KEISYO_NM = 4
        SIRSK_RM = 20
        YAYOI_HJO = 24
        BUGYO_TORISK = 13
        BUGYO_HJO = 4
        DAIJIN_HJO = 4
        TIKU_CD = 4
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        FAXNO = 15
        MAIL = 50
        URL = 50
        KAISYU_CD_TUDO = 4
        KAISYU_CD1 = 4
        KAISYU_CD2 = 4
        KAISYU_CD3 = 4
        CHUKET_MD = 4
        CHUKET_KAISYU_CD = 4
        HONKET_MD = 4
        HONKET_KAISYU_CD = 4
        SIRSK_KBN1 = 1
        SIRSK_KBN2 = 1
        SIRSK_KBN3 = 1
        SIRSK_KBN4 = 1
        SIRSK_KBN5 = 1
        JIGYOU_CD = 2
        EIG_TNT_CD = 4
        SIRSK_BNR_CD = 4
        SIHSK_CD = 14
        KOZA_CD = 7
        SOUSAI_TOKSK_CD = 14
        BIKOU = 40
        BIKOU2 = 40
        BIKOU3 = 40
        SHA_SIM_YMD = 8
        FB_BANK_CD = 4
        FB_BANK_NM = 30
        FB_BANK_KN = 15
        FB_SITEN_CD = 3
        FB_SITEN_NM = 30
        FB_SITEN_KN = 15
        FB_KOZA_NO = 7
        FB_KOZA_KN = 30
    End Enum

    Enum gbytSirskBnr
        KAISYA_CD = 4
        SIRSK_BNR_CD = 4
        SIRSK_BNR_NM = 10
    End Enum

    Enum gbytSirskHinTnk
        KAISYA_CD = 4
        SIRSK_CD = 14
        HIN_CD = 14
    End Enum

    ''' <summary>
    ''' OUTHIN_CD is 20 here and in gbytTokskOuthinCd.
    ''' </summary>
    Enum gbytSirskOuthinCd
        KAISYA_CD = 4
        SIRSK_CD = 14
        HIN_CD = 14
        OUTHIN_CD = 20
        HIN_NM = 40
        HIN_NM2 = 40
    End Enum

    ''' <summary>
    ''' ADR1 and ADR2 are 40 here and in gbytSouko, not the 100 most enums use.
    ''' </summary>
    Enum gbytSoufu
        KAISYA_CD = 4
        SOUFU_CD = 14
        SOUFU_KM = 30
        SOUFU_NM1 = 40
        SOUFU_NM2 = 40
        KEISYO_NM = 4
        SOUFU_RM = 20
        POST_NO = 8
        ADR1 = 40
        ADR2 = 40
        TELNO = 15
        FAXNO = 15
        MAIL = 50
        URL = 50
    End Enum

    Enum gbytSouko
        KAISYA_CD = 4
        SOUKO_CD = 4
        SOUKO_KM = 30
        SOUKO_NM = 30
        SOUKO_RM = 10
        POST_NO = 8
        ADR1 = 40
        ADR2 = 40
        TELNO = 15
        FAXNO = 15
        SOUKO_BNR_CD = 4
        JIGYOU_CD = 2
        EIG_TNT_CD = 4
    End Enum

    Enum gbytSoukoBnr
        KAISYA_CD = 4
        SOUKO_BNR_CD = 4
        SOUKO_BNR_NM = 10
    End Enum

    Enum gbytSoukoHin
        KAISYA_CD = 4
        SOUKO_CD = 4
        HIN_CD = 14
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        INOUT_YMD = 8
        DEN_BNR_CD = 1
        DENKU_CD = 3
        HIN_SYU_CD = 3
    End Enum

    ''' <summary>
    ''' Each SYRSK member has the value of its NOUNYU or unprefixed counterpart: 14 for the code,
    ''' 100 for names and addresses, 8, 15 and 20.
    ''' </summary>
    Enum gbytSyuri
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        GOTANTOU = 20
        DENKU_CD = 3
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        SOUKO_CD = 4
        START_YMD = 8
        EMD_YMD = 8
        SYRSK_CD = 14
        SYRSK_NM1 = 100
        SYRSK_NM2 = 100
        SYRSK_POST_NO = 8
        SYRSK_ADR1 = 100
        SYRSK_ADR2 = 100
        SYRSK_TELNO = 15
        SYRSK_GOTANTOU = 20
        NAIYOU = 8
        KEKKA = 5
    End Enum

    Enum gbytTNHinSurTnk
        KAISYA_CD = 4
        TOKSK_CD = 14
        NOUNYU_CD = 14
        HIN_CD = 14
    End Enum

    Enum gbytTani
        KAISYA_CD = 4
        TANI_CD = 3
        TANI_NM = 4
    End Enum

    Enum gbytTanto
        KAISYA_CD = 4
        TAN_CD = 4
        TAN_NM = 20
        TAN_RM = 10
        BUKA_CD = 4
        PASS = 8
    End Enum

    Enum gbytTekiyou
        KAISYA_CD = 4
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
    End Enum

    Enum gbytTiku
        KAISYA_CD = 4
        TIKU_CD = 4
        TIKU_NM = 10
        TAN_CD = 4
    End Enum

    ''' <summary>
    ''' TELNO and FAXNO are 27, and GOATANTOU1 to GOATANTOU5 are 20, the value GOTANTOU has
    ''' elsewhere.
    ''' </summary>
    Enum gbytToksk
        KAISYA_CD = 4
        TOKSK_CD = 14
        TOKSK_KM = 100
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        KEISYO_NM = 4
        TOKSK_RM = 20
        YAYOI_HJO = 24
        BUGYO_TORISK = 13
        DAIJIN_HJO = 4
        TIKU_CD = 4
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 27
        FAXNO = 27
        MAIL = 50
        URL = 50
        KAISYU_CD_TUDO = 4
        KAISYU_CD1 = 4
        CHUKET_MD = 4
        CHUKET_KAISYU_CD = 4
        HONKET_MD = 4
        HONKET_KAISYU_CD = 4
        UNSOU_CD = 14
        SOUFU_CD = 14
        TOKSK_KBN1 = 1
        TOKSK_KBN2 = 1
        TOKSK_KBN3 = 1
        TOKSK_KBN4 = 1
        TOKSK_KBN5 = 1
        JIGYOU_CD = 2
        EIG_TNT_CD = 4
        TOKSK_BNR_CD = 4
        SEIQ_CD = 14
        NYUKIN_GRP_KBN = 10
        KOZA_CD = 7
        SOUSAI_SIRSK_CD = 14
        IRAININ_NM = 48
        JIDO_BANK_CD = 4
        JIDO_BANK_NM = 15
        JIDO_SITEN_CD = 3
        JIDO_SITEN_NM = 15
        JIDO_KOZA_NO = 7
        JIDO_MEIGI = 30
        GOATANTOU1 = 20
        GOATANTOU2 = 20
        GOATANTOU3 = 20
        GOATANTOU4 = 20
        GOATANTOU5 = 20
        YSN_T_DAY = 8
        YSN_R_DAY = 8
        BIKOU = 40
        BIKOU2 = 40
        BIKOU3 = 40
        SEIQ_SIM_YMD = 8
    End Enum

    Enum gbytTokskBnr
        KAISYA_CD = 4
        TOKSK_BNR_CD = 4
        TOKSK_BNR_NM = 10
    End Enum

    Enum gbytTokskHinTnk
        KAISYA_CD = 4
        TOKSK_CD = 14
        HIN_CD = 14
    End Enum

    Enum gbytTokskOuthinCd
        KAISYA_CD = 4
        TOKSK_CD = 14
        HIN_CD = 14
        OUTHIN_CD = 20
        HIN_NM = 40
        HIN_NM2 = 40
    End Enum

    Enum gbytUnsou
        KAISYA_CD = 4
        UNSOU_CD = 14
        UNSOU_NM = 20
    End Enum

    Enum gbytUriBd
        KAISYA_CD = 4
        DENKU_CD = 3
        JYU_NO = 9
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 40
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        MEI_START_YMD = 8
        MEI_END_YMD = 8
        KIKAN = 8
        TAN_CD_HAIT = 4
        TAN_CD_HENK = 4
        BIKOU = 40
        BIKOU2 = 40
        SIRSK_CD = 14
    End Enum

    ''' <summary>
    ''' UNSOU_CD and SOUFU_CD are 14, equal to UNSOU_CD in gbytUnsou and SOUFU_CD in gbytSoufu.
    ''' </summary>
    Enum gbytUriHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        KAISYU_YMD = 8
        SIYO_NITTEI = 40
        START_YMD = 8
        HAIT_YMD = 8
        HAIT_TIME = 5
        HAIT_KBN = 4
        HAIT_JOKEN = 40
        EMD_YMD = 8
        HENK_TIME = 5
        HENK_KBN = 4
        HENK_JOKEN = 40
        KIKAN = 8
        TIKU_CD = 4
        TOKSK_CD = 14
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        UNSOU_CD = 14
        SOUFU_CD = 14
        GOTANTOU = 20
        JYU_NO = 9
        TOKSK_TNO = 20
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        KENMEI = 40
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        TELNO = 15
        SIME_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
        TORIHIKI_HOU = 40
    End Enum

    Enum gbytUriHenk
        KAISYA_CD = 4
        HENK_YMD = 8
    End Enum

    Enum gbytUrinyukn
        KAISYA_CD = 4
        TOKSK_CD = 14
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

#End Region

#Region "定数"
    'データ№
    Public Const GC_DATA_NO_MAX As Integer = 999999999
    ''' <summary>
    ''' GC_DATA_NO_MAX 999999999 has nine digits and fits in Integer, whose maximum is 2147483647,
    ''' so the range is 1 to 999999999, with 0 and negatives outside it.
    ''' </summary>
    Public Const GC_DATA_NO_MIN As Integer = 1
    Public Const GC_DATA_NO_KETA_MAX As Integer = 9
    '行№
    Public Const GC_LINE_NO_MAX As Integer = 255
    ''' <summary>
    ''' The maximum, 255, is the largest value a Byte holds and has three digits, matching
    ''' GC_LINE_NO_KETA_MAX.
    ''' </summary>
    Public Const GC_LINE_NO_MIN As Integer = 1
    Public Const GC_LINE_NO_KETA_MAX As Integer = 3
    '未入出仕入の変動数
    Public Const GC_IRI_SUR_MAX As Integer = 999999
    ''' <summary>
    ''' The range is symmetric, -999999 to 999999. KETA 6 counts digits only, so the minus sign of
    ''' -999999 is extra to it.
    ''' </summary>
    Public Const GC_IRI_SUR_MIN As Integer = -999999
    Public Const GC_IRI_SUR_KETA_MAX As Integer = 6
    '数量マスタ用：数量のMAX、MIN
    Public Const GC_SUR_MAX As Decimal = 9999999
    ''' <summary>
    ''' These limits are Decimal, unlike the Integer ones above; 9999999 has seven digits, as
    ''' GC_SUR_KETA_MAX states.
    ''' </summary>
    Public Const GC_SUR_MIN As Decimal = -9999999
    Public Const GC_SUR_KETA_MAX As Integer = 7
    '受払用：数量のMAX、MIN
    Public Const GC_JUR_MAX As Decimal = 9999999
    ''' <summary>
    ''' Same numbers as the GC_SUR constants but defined separately, so either pair can change
    ''' without the other.
    ''' </summary>
    Public Const GC_JUR_MIN As Decimal = -9999999
    Public Const GC_JUR_KETA_MAX As Integer = 7
    '単価のMAX、MIN
    Public Const GC_TANKA_MAX As Decimal = 999999999
    ''' <summary>
    ''' The bounds are ±999999999, whose nine digits give GC_TANKA_KETA_MAX.
    ''' </summary>
    Public Const GC_TANKA_MIN As Decimal = -999999999
    Public Const GC_TANKA_KETA_MAX As Integer = 9
    '金額のMAX、MIN
    Public Const GC_KIN_MAX As Decimal = 99999999999
    ''' <summary>
    ''' 99999999999 exceeds Integer's 2147483647, so the literal is a Long that becomes Decimal at
    ''' compile time. It has eleven digits, matching GC_KIN_KETA_MAX.
    ''' </summary>
    Public Const GC_KIN_MIN As Decimal = -99999999999
    Public Const GC_KIN_KETA_MAX As Integer = 11
    'バイト数
    Public Const GC_BYTE_DEN_BNR_CD As Integer = 1
    ''' <summary>
    ''' Each GC_BYTE value is a literal copy of a gbyt member: DEN_BNR_CD 1, DENKU_CD 3, PG_ID 10,
    ''' KAZEI_CD 3, KENMEI 40, GOTANTOU 20, TOKSK_TNO 20, TEG_NO 10. The two sides must therefore be
    ''' edited together.
    ''' </summary>
    Public Const GC_BYTE_DENKU_CD As Integer = 3
    Public Const GC_BYTE_PGID As Integer = 10
    Public Const GC_BYTE_KAZEI As Integer = 3
    Public Const GC_BYTE_KENMEI As Integer = 40
    Public Const GC_BYTE_GOTNTO As Integer = 20
    Public Const GC_BYTE_TOKSKTNO As Integer = 20
    Public Const GC_BYTE_TEGNO As Integer = 10

#End Region

#Region "WR用の定数"
    ''' <summary>
    ''' Implicit numbering gives Muko 0, Yuko 1 and All 2. A member inserted before All would move
    ''' All to 3, and an Integer kept from before would then name a different member.
    ''' </summary>
    Enum genmWRStatus
        Muko
        Yuko
        All
    End Enum

    ''' <summary>
    ''' Mi 0, Sumi 1, Nasi 2, All 3. In this enum and in genmWRStatus, genmWRKokaiKbn and
    ''' genmWRRiyoKbn, All is last, so its value equals the count of members before it.
    ''' </summary>
    Enum genmWRRenkeiKbn
        Mi
        Sumi
        Nasi
        All
    End Enum

    ''' <summary>
    ''' Hikokai 0, Kokai 1, All 2.
    ''' </summary>
    Enum genmWRKokaiKbn
        Hikokai
        Kokai
        All
    End Enum

    ''' <summary>
    ''' The values are Toksk 0, Keiyakusya 1 and Lornefen 9. Values 2 to 8 are not members.
    ''' </summary>
    Enum genmWRUserRoleKbn
        Toksk
        Keiyakusya
        Lornefen = 9
    End Enum

    'ユーザー利用権限区分
    Enum genmWRRiyoKbn
        ''' <summary>
        ''' Teisi 0, Riyou 1, All 2.
        ''' </summary>
        Teisi
        Riyou
        All
    End Enum
#End Region

#Region "マスタ参照用の定数"
    ''' <summary>
    ''' Hanbai 0 through Rental 4, one apart in declaration order.
    ''' </summary>
    Enum genmHanBnrFl
        Hanbai
        Syuri
        Setuei
        Untin
        Rental
    End Enum

    ''' <summary>
    ''' The values have gaps: Hanbai 0, Messon 51, Rent_Ikkatu 101. A value such as 1 or 52 converts
    ''' without error, but Enum.IsDefined returns False for it.
    ''' </summary>
    Enum genmHinSyuBnr
        Hanbai
        Messon = 51
        Rent_Ikkatu = 101
    End Enum

    ''' <summary>
    ''' SiyoOff 0 and SiyoOn 1, the same values as the first two members of genmSiyoKbn.
    ''' </summary>
    Enum genmHinSyuSiyo
        SiyoOff
        SiyoOn
    End Enum

    Enum genmTokhinTankaKbn
        NoUse
        TokHin
        TokNouHin
    End Enum

    Enum genmSirhinTankaKbn
        NoUse
        SirHin
    End Enum

    ''' <summary>
    ''' HyojunUri takes 0, so UriTka1 to UriTka4 get 1 to 4, each UriTka n equal to n.
    ''' </summary>
    Enum genmTokskTkaSyurui
        HyojunUri
        UriTka1
        UriTka2
        UriTka3
        UriTka4
    End Enum

    ''' <summary>
    ''' HyojunUri is 0 here too, then HyojunSir 1 and HyojunGenka 2.
    ''' </summary>
    Enum genmSirskTkaSyurui
        HyojunUri
        HyojunSir
        HyojunGenka
    End Enum

    Enum genmHaihenFl
        UriHaitatu
        UriHenkyaku
        SirHaitatu
        SirHenkyaku
    End Enum

    Enum genmTankaUpdFl
        Nasi
        Kousin
    End Enum

    Enum genmZaikoKjn
        DenYmd
        HaitYmd
    End Enum

    ''' <summary>
    ''' Karibarai is set to 1 and Kariuke follows as 2. No member is 0, yet an unassigned genmHukbn
    ''' variable holds 0.
    ''' </summary>
    Enum genmHukbn
        Karibarai = 1
        Kariuke
    End Enum

    Enum genmYukoZaikoKbn
        No
        Yes
    End Enum

    Enum genmRirekiKbn
        No
        Yes
    End Enum

    Enum genmTesuuryoFl
        Touhou
        Senpou
    End Enum

    Enum genmTensoFl
        Mi
        Sumi
        Henko
    End Enum

    Enum genmJyuRelayFl
        Nasi
        Ari
    End Enum

    ''' <summary>
    ''' Uri is set to 1, so the rest count on: Nyukn 2, Sir 3, Sha 4, Zaiko 5. 0 is not a member.
    ''' </summary>
    Enum genmGyomuFl
        Uri = 1          '売上
        Nyukn            '入金
        Sir            '仕入
        Sha            '支払
        Zaiko            '在庫
    End Enum

    ''' <summary>
    ''' Uri 1, Sir 2, YukaSyoken 3, Kasidaore 4, then Sonota jumps to 9, leaving 5 to 8 undefined.
    ''' </summary>
    Enum genmZeibun
        Uri = 1
        Sir
        YukaSyoken
        Kasidaore
        Sonota = 9
    End Enum

    Enum genmZeidenFl
        NrmLine
        ZeiLine
    End Enum

    ''' <summary>
    ''' Nasi 0, Sur 1, Jur 2, Nagasa 3.
    ''' </summary>
    Enum genmTanaSurKbn
        Nasi
        Sur
        Jur
        Nagasa
    End Enum

    ''' <summary>
    ''' Only 1 and 3 are members; 2 and the default 0 are not.
    ''' </summary>
    Enum genmTanaHou
        LastSir = 1
        ZaikoTnk = 3
    End Enum

    Enum genmSiyoKbn
        SiyoOff
        SiyoOn
        SiyoTeisi
    End Enum

    Enum genmSoukoKbn
        ZaikoNotNeed
        Jisya
        Azuke
    End Enum

    ''' <summary>
    ''' Down 0, Up 1 and UpDown 2 come from order. Up_2dan 11 and UpDown_2dan 12 sit exactly 10
    ''' above Up and UpDown, and genmTaxHsuFl repeats only the first three.
    ''' </summary>
    Enum genmKngHsuFl
        Down
        Up
        UpDown
        Up_2dan = 11
        UpDown_2dan = 12
    End Enum

    ''' <summary>
    ''' Nasi 0 and Plus 1 come from implicit numbering, and Minus is set to -1, so Plus and Minus
    ''' are equal in size and opposite in sign. genmKasanFugo has the same three values.
    ''' </summary>
    Enum genmFugoHenkan
        Nasi
        Plus
        Minus = -1
    End Enum

    ''' <summary>
    ''' Tuki 0 and Tudo 2; 1 is not a member.
    ''' </summary>
    Enum genmSimeType
        Tuki
        Tudo = 2
    End Enum

    Enum genmKikanTnkFl
        Rit
        Tnk
    End Enum

    Enum genmTuisekiFl
        NotNeed
        Need
    End Enum

    Enum genmTuisekiSyoriFl
        Syukka
        Henk
    End Enum

    Enum genmZaikoYouhi
        NotNeed
        Need
    End Enum

    Enum genmKakerituYouhi
        NotNeed
        Need
    End Enum

    ''' <summary>
    ''' Mi 0, Itibu 1, All 2, whereas genmNyuukaFl and genmSyukkaFl put All at 1 and Itibu at 2. An
    ''' Integer meant for one of them, converted to the other, swaps those two meanings.
    ''' </summary>
    Enum genmKesiFl
        Mi
        Itibu
        All
    End Enum

    Enum genmNyuukaFl
        Mi
        All
        Itibu
    End Enum

    Enum genmSyukkaFl
        Mi
        All
        Itibu
    End Enum

    ''' <summary>
    ''' NotNeed 0, Mi 1, Sumi 2.
    ''' </summary>
    Enum genmSyukkaKenpinFl
        NotNeed
        Mi
        Sumi
    End Enum

    Enum genmSirskSyubetu
        Common
        Jisya
    End Enum

    ''' <summary>
    ''' Oya is 1 and Ko is 2 here, while genmOyaFl has Ko 0 and Oya 1.
    ''' </summary>
    Enum genmSetOyakoFl
        Nasi
        Oya
        Ko
    End Enum

    Enum genmAkakuroTenkiKbn
        Nasi
        Ari
    End Enum

    Enum genmTokskSyubetu
        Common
        Jisya
    End Enum

    Enum genmSiwakeFl
        Nasi
        Ari
    End Enum

    Enum genmSiwakeBmn
        Nasi
        Ari
    End Enum

    Enum genmKyokaKbn
        Nasi
        Ari
    End Enum

    ''' <summary>
    ''' 処理権限: the permission bits that FK01_Kengen_CanExecute checks (127 every right).
    ''' </summary>
    ''' <summary>
    ''' FB引落入金オプション（運用設定 FB_HIKI_NYUKIN_OPTION）
    ''' </summary>
    Enum genmFbHikiNyukinOption
        ''' <summary>
        ''' Nasi 0 and Ari 1, the same pair as genmSiwakeFl, genmMiharaiOption, genmHandyOption and
        ''' the other Nasi/Ari enums.
        ''' </summary>
        Nasi
        Ari
    End Enum

    ''' <summary>
    ''' msseiWrite = 127 is the only member, so any other value, the default 0 included, is not a
    ''' member, and ToString returns its digits.
    ''' </summary>
    Enum genmProcKengen
        msseiWrite = 127
    End Enum

    ''' <summary>
    ''' Numbering starts at 1: Nyuryoku 1, Tuki 2, Nen 3, EikyuRenban 4. An unset variable holds 0,
    ''' which matches none of them.
    ''' </summary>
    Enum genmSaibanHou
        Nyuryoku = 1
        Tuki
        Nen
        EikyuRenban
    End Enum

    Enum genmMiharaiOption
        Nasi
        Ari
    End Enum

    Enum genmZeiRitKbn
        Common
        Keigen
    End Enum

    Enum genmZeiSansyutu
        Denpyo
        Gyou
    End Enum

    Enum genmHandyOption
        Nasi
        Ari
    End Enum

    ''' <summary>
    ''' Nasi 0, FromMaster 1, FromDenpyo 2.
    ''' </summary>
    Enum genmHaisoDefaultTanto
        Nasi
        FromMaster
        FromDenpyo
    End Enum

    Enum genmInpTanKbn
        Master
        Login
    End Enum

    ''' <summary>
    ''' Nasi 0, TanJigyou 1, Sirsk 2. genmKnskInitSirHin uses the same names and values, and the two
    ''' Uri enums below put Toksk at 2.
    ''' </summary>
    Enum genmKnskInitSirChokuso
        Nasi
        TanJigyou
        Sirsk
    End Enum

    Enum genmKnskInitSirHin
        Nasi
        TanJigyou
        Sirsk
    End Enum

    Enum genmKnskInitJigyou
        Nasi
        LoginJigyou
    End Enum

    Enum genmKnskInitUriHin
        Nasi
        TanJigyou
        Toksk
    End Enum

    Enum genmKnskInitUriNounyu
        Nasi
        TanJigyou
        Toksk
    End Enum

    ''' <summary>
    ''' Hatyu 0 and Yoyaku 1, while genmSyuriState gives Yoyaku 0.
    ''' </summary>
    Enum genmHtuState
        Hatyu
        Yoyaku
    End Enum

    ''' <summary>
    ''' Yoyaku 0, Syuri 1, Maintenance 2, then Sumi 10; 3 to 9 are not members.
    ''' </summary>
    Enum genmSyuriState
        Yoyaku
        Syuri
        Maintenance
        Sumi = 10
    End Enum


    ''' <summary>
    ''' Sittyu is 0 here but 1 in genmMitLossFl, and KariMitumori 10 leaves 2 to 9 unused.
    ''' </summary>
    Enum genmMitState
        Sittyu = 0
        Mitumori = 1
        KariMitumori = 10
    End Enum

    ''' <summary>
    ''' MitumoriZan 0, JyutyuZumi 1 and Taisyogai 9; genmMitLossFl also puts Taisyogai at 9.
    ''' </summary>
    Enum genmJyuSumiFl
        MitumoriZan = 0
        JyutyuZumi = 1
        Taisyogai = 9
    End Enum

    Enum genmOyaFl
        Ko = 0
        Oya = 1
    End Enum

    Enum genmKouseiHinFl
        Ippan = 0
        KouseiHin = 1
        SetHin = 2
    End Enum

    ''' <summary>
    ''' Insert 1, Update 3 and Delete 4 leave 2 undefined. None and MAX_FKDef_genmLogKbn are both 0,
    ''' so they compare equal, and ToString on 0 may return either name.
    ''' </summary>
    Enum genmLogKbn
        ''' <summary>履歴でない現在のデータ（LOG_FL 0）</summary>
        None = 0
        Insert = 1
        Update = 3
        Delete = 4
        ''' <summary>履歴照会で現在のデータ（LOG_FL 0）を示す印</summary>
        MAX_FKDef_genmLogKbn = 0
    End Enum

    ''' <summary>
    ''' Nasi 0, Over 1, Ritu 2, while genmKijynWake gives Over 0.
    ''' </summary>
    Enum genmHaibunHouFl
        Nasi
        Over
        Ritu
    End Enum

    Enum genmKijynWake
        Over
        Zengaku
    End Enum

    Enum genmDownloadProtocol
        FTP
        HTTP
    End Enum

    Enum genmMailSecurity
        StartTLS
        SSL
    End Enum

    ''' <summary>
    ''' None 0, Toksk 1, Sirsk 2, JyuToksk 3.
    ''' </summary>
    Enum genmBubyoIToriskKbn
        None
        Toksk
        Sirsk
        JyuToksk
    End Enum


    ''' <summary>
    ''' none is 0 and fb_import is set to 2; 1 is not a member.
    ''' </summary>
    Enum genmNyuImportFl
        none
        fb_import = 2
    End Enum

    Enum genmFbFl
        Sinai
        Suru
    End Enum

    Enum genmFbNyukinFormat
        nyusyu
        nyufuri
    End Enum

    Enum genmFbNyukinSearch
        irainin
        koza
    End Enum
    Enum genmFbFuriHouFl
        Densin
        Bunsyo
    End Enum
    'FB手数料
    Enum genmFbTesuryoFl
        Jido
        Kotei
    End Enum
    ''' <summary>
    ''' Values rise Nasi 0, Warning 1, Err 2, so a numeric comparison ranks Err above Warning above
    ''' Nasi.
    ''' </summary>
    Enum genmCheck3Type
        Nasi
        Warning
        Err
    End Enum
    '変換タイプ
    Enum genmFbTakoFl
        DokoDoten
        DokoTaten
        Tako
    End Enum
    ''' <summary>
    ''' None 0, Kake 1, Cash 2, Mae 3.
    ''' </summary>
    Enum genmGenKakeFl
        None
        Kake
        Cash
        Mae
    End Enum
    '原価法
    Enum genmGenkaHou
        StandardCost
        LastSir
    End Enum

    'WEB帳票区分
    Enum genmWebReportOption
        Nasi
        Ari
    End Enum

    ''' <summary>
    ''' SeiqSoto 0, DenSoto 1, DenUti 2, DenMeisaiSoto 3 and DenMeisaiUti 4 come from order, then
    ''' Nasi is set to 9, leaving 5 to 8 undefined.
    ''' </summary>
    Enum genmTaxProcFl
        SeiqSoto
        DenSoto
        DenUti
        DenMeisaiSoto
        ''' <summary>明細内税（発注参照の消費税表示が扱う）</summary>
        DenMeisaiUti
        Nasi = 9
    End Enum

    ''' <summary>伝票の取込区分（IMPORT_FL）: No 0 = 画面入力（伝票インポートで取り込んでいない）</summary>
    Enum genmImportFl
        ''' <summary>
        ''' Since No is 0, a genmImportFl left unassigned reads as No.
        ''' </summary>
        No = 0
        ''' <summary>伝票インポート（C22）で取り込んだ伝票</summary>
        Tran = 1
    End Enum

    ''' <summary>仕入の伝区コード（伝票インポートの仕入が買掛・未払を分ける）</summary>
    Public NotInheritable Class D31Denku
        ''' <summary>
        ''' Each code is a three-character String, matching GC_BYTE_DENKU_CD 3, and comparison is by
        ''' text, so "110" and "0110" differ. Being Const, the text is copied into each caller at
        ''' compile time.
        ''' </summary>
        Public Const Sir_110_Sir As String = "110"
        Public Const Sir_111_Gen As String = "111"
        Public Const Sir_112_Kai As String = "112"
        Public Const Sir_113_KaiGen As String = "113"
        ''' <summary>内税割り（消耗品）</summary>
        Public Const Sir_114_NaiWari As String = "114"
    End Class

    '税額計算区分
    Enum genmZeiKeisan
        ''' <summary>
        ''' Ikkatu 0, DenpyoUti 1, DenpyoSoto 2, then Nasi 9, the same number Nasi has in
        ''' genmTaxProcFl.
        ''' </summary>
        Ikkatu
        DenpyoUti
        DenpyoSoto
        Nasi = 9
    End Enum

    '会計ソフト区分
    Enum genmKaikeiSoft
        ''' <summary>
        ''' Nasi 0, Yayoi 1, Bugyo 2, Bugyo_i 3, Daijin 4. A member inserted before Daijin would
        ''' shift its value.
        ''' </summary>
        Nasi
        Yayoi
        Bugyo
        Bugyo_i
        Daijin
    End Enum

    Enum genmTaxHsuFl
        Down
        Up
        UpDown
    End Enum

    ''' <summary>
    ''' Same values as genmFugoHenkan: Nasi 0, Plus 1, Minus -1.
    ''' </summary>
    Enum genmKasanFugo
        Nasi
        Plus
        Minus = -1
    End Enum

    Enum genmMitLossFl
        NotSittyu = 0
        Sittyu = 1
        Taisyogai = 9
    End Enum

    ''' <summary>
    ''' Nasi 0 through Koufuri 5 in declaration order.
    ''' </summary>
    Enum genmKaisyuSyuFl
        Nasi
        Furikomi
        Genkin
        Tegata
        Kogitte
        Koufuri
    End Enum

    '出力制御フラグ
    Enum genmChuPrnFL
        ''' <summary>
        ''' Nasi 0 and Common 1, the same in genmNhnPrnFl and genmSekPrnFl.
        ''' </summary>
        Nasi
        Common
    End Enum

    Enum genmNhnPrnFl
        Nasi
        Common
    End Enum

    Enum genmSekPrnFl
        Nasi
        Common
    End Enum

    Enum genmNyuShaDenSyuFl
        Normal
        Maeuke
        MaeFuri
    End Enum

    ''' <summary>
    ''' Nasi 0, Kasi 1, Kari 2, Both 3.
    ''' </summary>
    Enum genmUtiwakeFl
        Nasi
        Kasi
        Kari
        Both
    End Enum

    ''' <summary>
    ''' Mi 0 and Sumi 1, as in genmSeiqFl and genmShaFl.
    ''' </summary>
    Enum genmKeijoFl
        Mi
        Sumi
    End Enum

    Enum genmSeiqFl
        Mi
        Sumi
    End Enum

    Enum genmShaFl
        Mi
        Sumi
    End Enum

    ''' <summary>
    ''' Futu is set to 1 and Toza follows as 2; 0 is not a member.
    ''' </summary>
    Enum genmKozaSyu
        Futu = 1
        Toza
    End Enum

#End Region

End Module
