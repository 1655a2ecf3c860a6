' Declares the record shapes that CLS_D31_Sir passes around: a header structure that owns a list
' of row structures, a small record carrying date and quantity fields under the same DATA_NO and
' MEI_SEQ names, a set of search criteria, and two private helpers that only this class can use.
' Every structure has an Initialize method that replaces the zero values a bare structure starts
' with: strings become empty, counters become -1, and flags get specific enum members. Because
' these are structures, plain assignment copies the fields but shares any List they hold, so the
' header provides Clone to give each copy its own row list.
Imports FKCom.PstgreSQLAccess
Imports FKCom.Util
Imports FKCom.FKException
Imports MiteRio.FKDef
Imports MiteRio.CLS_D31_Sir.enumException
Imports GrapeCity.Win.Editors


Partial Public Class CLS_D31_Sir

#Region "構造体"
    ''' <summary>
    ''' Header record that owns its detail rows in Bd. Call Initialize before use, because a bare
    ''' instance has Bd set to Nothing, and both Clone and row access need a list.
    ''' </summary>
    Public Structure gtypSirHd
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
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
        Public DEN_NO As Integer
        Public SIHSK_CD As String
        Public SIRSK_CD As String
        Public GOTANTOU As String
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public KENMEI As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public SIME_YMD As String
        Public KEIJO_FL As genmKeijoFl
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public TORIHIKI_HOU As String
        Public FILE_PATH As String
        Public CHECK_FL As Integer
        Public DEN_FL As Integer
        Public TENSO_FL As genmTensoFl
        Public SIH_FL As Integer
        Public IMPORT_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Initialize sets the CNTER fields to -1 rather than the 0 a bare structure would hold, so
        ''' an untouched header can be told apart from one whose counters were filled in.
        ''' </summary>
        Public CNTER As Integer
        Public CNTER_Htu As Integer
        Public CNTER_Jyu As Integer
        Public M27_TAN_CD As String
        Public M42_TAN_CD As String
        Public KNG_HSU_FL As genmKngHsuFl
        Public TAX_HSU_FL As genmTaxHsuFl
        Public CNTER_Sir As Integer
        ''' <summary>
        ''' Rows are structures, so Bd(i) returns a copy. To change a row, read it, modify the copy,
        ''' and write it back by index.
        ''' </summary>
        Public Bd As List(Of gtypSirBd)
        ''' <summary>
        ''' A zero-filled header reads as Skip, because Skip is the enum member with value 0.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        Public URI_DATA_NO As Integer   '紐付き売上番号
        Public URI_CNTER As Integer

        Public TIKU_NM As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public SIRSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        Public Max_MEI_SEQ As Integer

        '仕入計上処理(課税自動処理)での仕入用件の
        '差異修正で使用
        Public AutoMake_KesaiYoteiData As enmAutoMakeKesaiYotei     '仕入用件に対して処理した結果  

        '「仕入用件計上予定」の計上も行ういくつかの処理で使用
        '（削除、取消、修正で差異がOKの時の処理等）
        Public GokeiKin_for_KesaiYoteiData As Decimal
        Public UtiKaikKin_for_KesaiYoteiData As Decimal
        Public UtiMihaKin_for_KesaiYoteiData As Decimal

        ''' <summary>
        ''' Nested structure. Initialize resets it through its own Initialize, and Clone copies it
        ''' memberwise along with the other fields.
        ''' </summary>
        Public KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu

        ''' <summary>
        ''' Resets every field to a fixed default and creates a new empty Bd. Any list the record
        ''' held before is dropped, not cleared.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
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
            Me.DEN_NO = 0
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = ""
            Me.GOTANTOU = ""
            Me.GENKAKE_FL = genmGenKakeFl.Kake
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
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
            Me.SIME_YMD = ""
            Me.KEIJO_FL = genmKeijoFl.Mi
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            Me.MEMO = ""
            Me.TORIHIKI_HOU = ""
            Me.FILE_PATH = ""
            Me.CHECK_FL = 0
            Me.DEN_FL = 0
            Me.TENSO_FL = genmTensoFl.Mi
            Me.SIH_FL = 0
            Me.IMPORT_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' All four header counters, and URI_CNTER below, start at -1. The plain number fields
            ' start at 0.
            Me.CNTER = -1
            Me.CNTER_Htu = -1
            Me.CNTER_Jyu = -1
            Me.M27_TAN_CD = ""
            Me.M42_TAN_CD = ""
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.CNTER_Sir = -1
            ' A new list is created here, so any other copy of this structure that still shares
            ' the old list is unaffected by the reset.
            Me.Bd = New List(Of gtypSirBd)
            Me.Bd.Clear()
            Me.KousinSiji = enmKouSiji.Skip

            Me.URI_DATA_NO = 0
            Me.URI_CNTER = -1

            Me.TIKU_NM = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""

            Me.Max_MEI_SEQ = 0

            Me.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.None
            Me.GokeiKin_for_KesaiYoteiData = 0
            Me.UtiKaikKin_for_KesaiYoteiData = 0
            Me.UtiMihaKin_for_KesaiYoteiData = 0

            ' Because this is a field of Me, the call resets the nested record in place rather
            ' than a temporary copy.
            Me.KaisyuMstRec.Initialize()
        End Sub

        ''' <summary>
        ''' Returns a copy whose Bd is a separate list of copied rows. For example, with 3 rows the
        ''' loop builds two lists of 3 copies each: one goes to the copy and one replaces the
        ''' source's own Bd. Adding or removing rows on either record then leaves the other
        ''' untouched. Throws if Bd is Nothing, that is, if Initialize was never called.
        ''' </summary>
        Public Function Clone() As gtypSirHd
            ' MemberwiseClone works on a boxed copy of the structure. Assigning the result unboxes
            ' it into a new value, which still shares the Bd list reference until it is replaced
            ' below.
            Dim objWork As gtypSirHd = MemberwiseClone()
            Dim lstSiireM As New List(Of gtypSirBd)
            Dim lstSiireD As New List(Of gtypSirBd)

            For i As Integer = 0 To Bd.Count - 1
                lstSiireM.Add(Bd(i).Clone)
                lstSiireD.Add(Bd(i).Clone)
            Next i
            ' The source record also receives a fresh list. Any other variable that still points
            ' at the old list no longer sees this record's rows.
            Bd = lstSiireM
            objWork.Bd = lstSiireD

            Return objWork
        End Function

    End Structure
    ''' <summary>
    ''' None has value 0, so a header that was never initialized also reads as None.
    ''' </summary>
    Public Enum enmAutoMakeKesaiYotei
        None        '処理無し
        DeleteOnly  '【仕入】修正時になくなった場合は削除のみ実施（仕訳なし）  
        ReMake      '仕訳パターン変更による再作成
    End Enum
    ''' <summary>
    ''' Del is -1 and the others are non-negative, so the delete case is the only negative value.
    ''' Skip is 0 and is the default for both header and row.
    ''' </summary>
    Public Enum enmKouSiji     'レコードの更新指示
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum
    ''' <summary>
    ''' Detail row held in gtypSirHd.Bd. It carries its own KousinSiji, separate from the header's,
    ''' so each row can be marked for a different action.
    ''' </summary>
    Public Structure gtypSirBd
        Public DelChk As Boolean
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public JMEI_SEQ As Integer
        Public JLINE_NO As Integer
        Public HDATA_NO As Integer
        Public HTU_NO As String
        ''' <summary>
        ''' Like the header counters, this row counter starts at -1 after Initialize, as does CNTER
        ''' below.
        ''' </summary>
        Public CNTER_Htu As Integer
        Public HMEI_SEQ As Integer
        Public HLINE_NO As Integer
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KOUSEIHIN_FL As genmKouseiHinFl
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public SUR As Decimal
        Public TANI_NM As String
        Public TANKA As Decimal
        Public TANKA_ZEIOFF As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public KAIK_IKKATUZEI As Decimal
        Public MIHA_IKKATUZEI As Decimal
        Public MEI_START_YMD As String
        Public MEI_END_YMD As String
        Public KIKAN As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public SEI_DATA_NO As Integer
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public HtuSur As Decimal
        Public HtuKin As Decimal
        Public NYUUKA_FL As genmNyuukaFl
        Public NyuukaCnt_Other As Integer
        Public NyuukaSur_Other As Decimal
        Public NyuukaKin_Other As Decimal
        Public HENK_YMD_Min As String
        Public HENK_YMD_Max As String
        Public HENK_SUR_Total As Decimal
        Public TANKA_UPD_FL As genmTankaUpdFl
        ''' <summary>
        ''' Starts as Skip after Initialize or as a bare value. Rows read from Bd must be written
        ''' back for a changed value to stick.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        Public URI_MEI_SEQ As Integer     '紐付き売上明細行番号
        Public URI_DATA_NO As Integer     '紐付き売上番号

        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As genmHinSyuBnr
        Public KAZEI_RM As String

        Public Hin_JIGYOU_CD As String
        Public Hin_SYOKEIHI_FL As Integer
        Public Hin_KAZEI_SIRCD As String
        Public Hin_MESSON_TNK_NUKI As Decimal
        Public Hin_MESSON_TNK_KOMI As Decimal
        Public Hin_TANI_JUR As Decimal
        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi

        ''' <summary>
        ''' Resets the row to fixed defaults. Unlike the header, it owns no list, so there is
        ''' nothing to allocate.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            Me.JLINE_NO = 0
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.CNTER_Htu = -1
            Me.HMEI_SEQ = 0
            Me.HLINE_NO = 0
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KOUSEIHIN_FL = genmKouseiHinFl.Ippan
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.TANKA = 0
            Me.TANKA_ZEIOFF = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.KAIK_IKKATUZEI = 0
            Me.MIHA_IKKATUZEI = 0
            Me.MEI_START_YMD = ""
            Me.MEI_END_YMD = ""
            Me.KIKAN = ""
            Me.BIKOU = ""
            Me.BIKOU2 = ""
            Me.SEI_DATA_NO = 0
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.HtuSur = 0
            Me.HtuKin = 0
            Me.NYUUKA_FL = genmNyuukaFl.Mi
            Me.NyuukaCnt_Other = 0
            Me.NyuukaSur_Other = 0
            Me.NyuukaKin_Other = 0
            Me.HENK_YMD_Min = ""
            Me.HENK_YMD_Max = ""
            Me.HENK_SUR_Total = 0
            Me.TANKA_UPD_FL = genmTankaUpdFl.Nasi
            Me.KousinSiji = enmKouSiji.Skip

            Me.URI_MEI_SEQ = 0
            Me.URI_DATA_NO = 0

            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = genmHinSyuBnr.Hanbai
            Me.KAZEI_RM = ""

            Me.Hin_JIGYOU_CD = ""
            Me.Hin_SYOKEIHI_FL = 0
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_MESSON_TNK_NUKI = 0
            Me.Hin_MESSON_TNK_KOMI = 0
            Me.Hin_TANI_JUR = 0
            Me.Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed

        End Sub

        ''' <summary>
        ''' Every field here is a string, a number, a Boolean or an enum, so a memberwise copy
        ''' leaves no shared mutable state between the two rows.
        ''' </summary>
        Public Function Clone() As gtypSirBd
            Return MemberwiseClone()
        End Function

    End Structure
    ''' <summary>
    ''' Carries DATA_NO and MEI_SEQ fields with the same names as gtypSirHd and gtypSirBd, plus one
    ''' HENK_YMD date string and one HENK_SUR quantity. Initialize only blanks the fields.
    ''' </summary>
    Public Structure gtypSirHenkyak
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public MEI_SEQ As Integer
        Public HENK_YMD As String
        Public HENK_SUR As Decimal
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.HENK_YMD = ""
            Me.HENK_SUR = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Search criteria, mostly as From/To pairs. Initialize sets each range end to 0 or an empty
    ''' string and creates DataNoLst, so Add can be called on it straight away.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        ''' <summary>
        ''' A separate list of DATA_NO values, held apart from the DataNo_Fr and DataNo_To pair. A
        ''' bare structure has this set to Nothing until Initialize runs.
        ''' </summary>
        Public DataNoLst As List(Of Integer)

        Public DenNo_Fr As String
        Public DenNo_To As String
        Public GenkakeFl As genmGenKakeFl
        Public HDataNo_Fr As Integer
        Public HDataNo_To As Integer
        Public HtuNo_Fr As String
        Public HtuNo_To As String
        Public JDataNo_Fr As Integer
        Public JDataNo_To As Integer
        Public JyuNo_Fr As String
        Public JyuNo_To As String
        Public SihskCd As String
        Public SirskCd As String
        Public TanCd As String
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public SimeYmd_Fr As String
        Public SimeYmd_To As String
        ''' <summary>
        ''' Typed as Integer rather than an enum, so Initialize can set it to -1, a value kept
        ''' distinct from 0. ImportFl below works the same way.
        ''' </summary>
        Public KeijoFl As Integer
        Public Inpman As String
        Public ImportFl As Integer
        Public Trk_Ymd_Fr As String
        Public Trk_Ymd_To As String
        Public DenkuCd As String

        ''' <summary>
        ''' Free text that Initialize leaves empty. It is a plain string, not a list of columns.
        ''' </summary>
        Public OrderBy As String

        Public Sub Initialize()
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.DataNoLst = New System.Collections.Generic.List(Of Integer)
            Me.DataNoLst.Clear()
            Me.DenNo_Fr = ""
            Me.DenNo_To = ""
            Me.GenkakeFl = genmGenKakeFl.None
            Me.HDataNo_Fr = 0
            Me.HDataNo_To = 0
            Me.HtuNo_Fr = ""
            Me.HtuNo_To = ""
            Me.JDataNo_Fr = 0
            Me.JDataNo_To = 0
            Me.JyuNo_Fr = ""
            Me.JyuNo_To = ""
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.SimeYmd_Fr = ""
            Me.SimeYmd_To = ""
            Me.KeijoFl = -1
            Me.Inpman = ""
            Me.ImportFl = -1
            Me.Trk_Ymd_Fr = ""
            Me.Trk_Ymd_To = ""
            Me.DenkuCd = ""
            Me.OrderBy = ""
        End Sub

    End Structure

    ''' <summary>
    ''' Private, so it can be used only inside CLS_D31_Sir, including its other partial parts. It
    ''' holds a date, a type flag that Initialize sets to Nasi, and three Decimal amounts.
    ''' </summary>
    Private Structure typKaisyuYotei
        Public KAISYA_CD As String
        Public SIHSK_CD As String
        Public DATA_NO As Integer
        Public SIME_YMD As String
        Public KAISYU_YMD As String
        Public KAISYU_SYU_FL As genmKaisyuSyuFl
        Public KAISYU_KIN As Decimal
        Public UTI_KAIK_KIN As Decimal
        Public UTI_MIHA_KIN As Decimal
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.SIHSK_CD = ""
            Me.DATA_NO = 0
            Me.SIME_YMD = ""
            Me.KAISYU_YMD = ""
            Me.KAISYU_SYU_FL = genmKaisyuSyuFl.Nasi
            Me.KAISYU_KIN = 0
            Me.UTI_KAIK_KIN = 0
            Me.UTI_MIHA_KIN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Groups a list of HMEI_SEQ values under one HDATA_NO and its CNTER. Copying this structure
    ''' shares the list, so a copy that adds items also changes the original.
    ''' </summary>
    Private Structure typHtuUpd
        Public HDATA_NO As Integer
        Public CNTER As Integer
        ''' <summary>
        ''' This list is Nothing until Initialize runs, so calling Add on a bare instance throws.
        ''' </summary>
        Public HMEI_SEQ As List(Of Integer)
        Public Sub Initialize()
            Me.HDATA_NO = 0
            Me.CNTER = -1
            ' A fresh list on every Initialize, so reusing one variable does not carry sequence
            ' numbers over from an earlier HDATA_NO.
            Me.HMEI_SEQ = New List(Of Integer)
            Me.HMEI_SEQ.Clear()
        End Sub
    End Structure
#End Region


End Class
