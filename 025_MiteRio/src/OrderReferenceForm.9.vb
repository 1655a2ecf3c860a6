Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.InputMan.Win.EventArgs
Imports FarPoint.Win

Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

    ''' <summary>
    ''' Call Initialize before use: a Structure's defaults leave the strings Nothing and DoujiHtuIdx
    ''' 0, which looks like a valid index.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim DoujiHtuIdx As Integer
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' Resets every field; -1 in DoujiHtuIdx means no index is set.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' sender is ByRef, so a handler can replace the caller's variable.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    Private Enum MyMode
        InitErr = 0
        KeyInp = 1
        RirekiDsp = 2
        QuickDsp = 3
    End Enum

    Private Enum bgKickResult
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType
        Empty = 0
    End Enum

    ''' <summary>
    ''' Members number from 0 in declaration order, so inserting one shifts every later value. For
    ''' example, DENKU_RM is 0 and KAZEI_RM is 18.
    ''' </summary>
    Private Enum fldId
        DENKU_RM
        NYUUKA_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_RM
        HIN_SYU_RM
        SUR
        TANI_NM
        MEI_END_YMD
        KIKAN
        TANKA
        KIN
        BIKOU '2023/05/24．追加
        BIKOU2 '2023/05/24．追加
        JYU_NO
        JLINE_NO
        CHECK_MK '2023/05/24．追加
        KAZEI_RM
        ''' <summary>
        ''' Equals the count of members above it: 19.
        ''' </summary>
        Count_Dsp
        ''' <summary>
        ''' Dummy takes Count_Dsp's value (19), so Count_All comes out as 20. Members added after
        ''' Dummy raise Count_All but not Count_Dsp.
        ''' </summary>
        Dummy = Count_Dsp
        Count_All
    End Enum

    ''' <summary>
    ''' This is a value type, so an item read from a List(Of DetailRecord) is a copy. To change it,
    ''' read it, change it and store it back.
    ''' </summary>
    Private Structure DetailRecord

        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim NYUUKA_FL As Definitions.genmNyuukaFl
        Dim NYUUKA_FL_NM As String
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_SYU_CD As String
        Dim HIN_SYU_RM As String
        Dim HIN_SYU_BNR As Definitions.genmHinSyuBnr
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim MEI_END_YMD As String
        Dim KIKAN As String
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim JYU_NO As String
        Dim JLINE_NO As Integer
        Dim CHECK_MK As Integer
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim Hin_TANI_JUR As Decimal
    End Structure

    Private Structure OrderHeader

        Dim KAISYA_CD As String
        Dim HDATA_NO As Integer
        Dim HTU_NO As String
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim SETL_YMD As String
        Dim DEN_YMD As String
        Dim SIYO_NITTEI As String
        Dim START_YMD As String
        Dim HAIT_YMD As String
        Dim HAIT_TIME As String
        Dim HAIT_KBN As String
        Dim HAIT_KBN_NM As String
        Dim HAIT_JOKEN As String
        Dim END_YMD As String
        Dim HENK_TIME As String
        Dim HENK_KBN As String
        Dim HENK_KBN_NM As String
        Dim HENK_JOKEN As String
        Dim KIKAN As String
        Dim TIKU_CD As String
        Dim TIKU_NM As String
        Dim SIRSK_CD As String
        Dim GOTANTOU As String
        Dim GENKAKE_FL As Definitions.genmGenKakeFl
        Dim TAX_PROC_FL As Definitions.genmTaxProcFl
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim KENMEI As String
        Dim CHOKUSO_CD As String
        Dim CHOKUSO_NM1 As String
        Dim CHOKUSO_NM2 As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim TELNO As String
        Dim HTU_STATE As Definitions.genmHtuState
        Dim TEKI_CD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim MEMO As String
        Dim FILE_PATH As String
        Dim TORIHIKI_HOU As String
        Dim DENHA_FL As Integer
        Dim LOG_FL As Definitions.genmLogKbn
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer
        Dim ZEIOFF_Sum As Decimal
        Dim ZEI_Sum As Decimal
        Dim IKKATUZEI_Sum As Decimal
        Dim ZEI_Denpyo As Decimal
        Dim Rental_Sum As Decimal
        Dim Hanbai_Sum As Decimal
        Dim Other_Sum As Decimal
        Dim KIN_Sum As Decimal
        Dim GokeiKin As Decimal
        Dim Jur_Sum As Decimal
        Dim IMPORT_FL As Integer
        ''' <summary>
        ''' A reference inside a value type: copies of an OrderHeader share one list. It stays
        ''' Nothing until a list is assigned.
        ''' </summary>
        Dim Bd As List(Of DetailRecord)

    End Structure

End Class
