' Maps joined purchase-voucher rows into header and detail structures, and writes a batch of
' headers to the database, optionally inside one transaction. SetToStructHd fills a header from
' one row; SetToStructBd turns a row into a detail entry, appends it to that header's Bd list and
' raises Max_MEI_SEQ. WriteFromList walks the header list and sends each entry to an insert,
' update or delete routine according to its KousinSiji. When DEN_NO equals 999999999 it uses the
' _IkkatuZei routines instead. The first failure stops the batch, and a transaction opened here is
' rolled back.
Option Explicit On 

Imports FKCom.Vb
Imports FKCom.DB
Imports FKDef.CLS_010_Kaisya
Imports FKDef.CLS_015_Users
Imports FKDef.CLS_020_Bumon
Imports FKDef.CLS_025_Tanto
Imports FKDef.CLS_030_AstShain
Imports FKDef.CLS_050_Zeiritu
Imports FKDef.CLS_055_Tax
Imports FKDef.CLS_060_Hanbaika
Imports FKDef.CLS_070_Serial
Imports FKDef.CLS_085_Item
Imports FKDef.CLS_090_RkSeikyu
Imports FKDef.CLS_100_RkNyuukin
Imports FKDef.CLS_150_OKurisiPrm
Imports FKComD.CLS500_WrkTnk
Imports FKDef.CLS_175_Takaino_Prm
Imports FKDefD.D_Sir
Imports FKDefD.D_Kanren
Imports System.Globalization

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' Holds the BeginTrans, Commit and RollBack calls used by WriteFromList. It must be set before
    ''' WriteFromList runs with PI_CanCommit True, because BeginTrans is called on it directly.
    ''' </summary>
    Private m_Com01 As Com01

#Region "SetToStruct"
    ''' <summary>
    ''' Resets the structure with Initialize and then copies every header column from the row. Each
    ''' listed column must be present and non-null: CStr, CInt and CDate on DBNull throw
    ''' InvalidCastException, and a missing column throws ArgumentException. String values have
    ''' surrounding spaces trimmed.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSirHd)

        '初期化
        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.SIYO_NITTEI = CStr(PI_dr("SIYO_NITTEI")).Trim
        PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim
        PO_Struct.HAIT_TIME = CStr(PI_dr("HAIT_TIME")).Trim
        PO_Struct.HAIT_KBN = CStr(PI_dr("HAIT_KBN")).Trim
        PO_Struct.HAIT_JOKEN = CStr(PI_dr("HAIT_JOKEN")).Trim
        PO_Struct.END_YMD = CStr(PI_dr("END_YMD")).Trim
        PO_Struct.HENK_TIME = CStr(PI_dr("HENK_TIME")).Trim
        PO_Struct.HENK_KBN = CStr(PI_dr("HENK_KBN")).Trim
        PO_Struct.HENK_JOKEN = CStr(PI_dr("HENK_JOKEN")).Trim
        PO_Struct.KIKAN = CStr(PI_dr("KIKAN")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SIHSK_CD = CStr(PI_dr("SIHSK_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        PO_Struct.GENKAKE_FL = CInt(PI_dr("GENKAKE_FL"))
        PO_Struct.TAX_PROC_FL = CInt(PI_dr("TAX_PROC_FL"))
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.CHOKUSO_CD = CStr(PI_dr("CHOKUSO_CD")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr("CHOKUSO_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim
        PO_Struct.KEIJO_FL = CInt(PI_dr("KEIJO_FL"))
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.TORIHIKI_HOU = CStr(PI_dr("TORIHIKI_HOU")).Trim
        PO_Struct.FILE_PATH = CStr(PI_dr("FILE_PATH")).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr("DEN_FL"))
        PO_Struct.TENSO_FL = CInt(PI_dr("TENSO_FL"))
        PO_Struct.SIH_FL = CInt(PI_dr("SIH_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        ' The timestamps are formatted with the invariant culture so that "/" and ":" come out
        ' literally. Under other cultures those format characters can become a different
        ' separator.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        PO_Struct.CNTER_Htu = CInt(PI_dr("CNTER_Htu"))
        PO_Struct.CNTER_Jyu = CInt(PI_dr("CNTER_Jyu"))
        PO_Struct.M27_TAN_CD = CStr(PI_dr("M27_TAN_CD")).Trim
        PO_Struct.M42_TAN_CD = CStr(PI_dr("M42_TAN_CD")).Trim
        PO_Struct.KNG_HSU_FL = CInt(PI_dr("KNG_HSU_FL"))
        PO_Struct.TAX_HSU_FL = CInt(PI_dr("TAX_HSU_FL"))

        ' The fields from here down come from columns outside the header itself, such as the
        ' counter and names or abbreviations of codes. The source query must therefore supply them
        ' under exactly these column names.
        PO_Struct.CNTER_Sir = CInt(PI_dr("CNTER_Sir"))
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim

    End Sub

    ''' <summary>
    ''' Expects a row that carries both header and detail columns. Detail columns whose names clash
    ''' with header ones are read with a "Bd_" prefix, for example Bd_JDATA_NO and Bd_KIKAN.
    ''' PO_Struct.Bd must already be a list. Call it once per detail row of the same voucher;
    ''' Max_MEI_SEQ then ends as the largest MEI_SEQ seen, since it is only ever raised.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSirHd)

        Dim WV_BdStruct As New gtypSirBd
        WV_BdStruct.Initialize()
        WV_BdStruct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        WV_BdStruct.LINE_NO = CInt(PI_dr("LINE_NO"))
        WV_BdStruct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        WV_BdStruct.JDATA_NO = CInt(PI_dr("Bd_JDATA_NO"))
        WV_BdStruct.JYU_NO = CStr(PI_dr("Bd_JYU_NO")).Trim
        WV_BdStruct.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        WV_BdStruct.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        WV_BdStruct.HDATA_NO = CInt(PI_dr("Bd_HDATA_NO"))
        WV_BdStruct.HTU_NO = CStr(PI_dr("Bd_HTU_NO")).Trim
        WV_BdStruct.CNTER_Htu = CInt(PI_dr("Bd_CNTER_Htu"))
        WV_BdStruct.HMEI_SEQ = CInt(PI_dr("HMEI_SEQ"))
        WV_BdStruct.HLINE_NO = CInt(PI_dr("HLINE_NO"))
        WV_BdStruct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        WV_BdStruct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        WV_BdStruct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim
        WV_BdStruct.KIKAKU = CStr(PI_dr("KIKAKU")).Trim
        WV_BdStruct.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        WV_BdStruct.KOUSEIHIN_FL = CInt(PI_dr("KOUSEIHIN_FL"))     '構成品FL
        WV_BdStruct.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        WV_BdStruct.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        WV_BdStruct.SUR = CDec(PI_dr("SUR"))
        WV_BdStruct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        WV_BdStruct.TANKA = CDec(PI_dr("TANKA"))
        WV_BdStruct.TANKA_ZEIOFF = CDec(PI_dr("TANKA_ZEIOFF"))
        WV_BdStruct.KIN = CDec(PI_dr("KIN"))
        WV_BdStruct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        WV_BdStruct.ZEI = CDec(PI_dr("ZEI"))
        WV_BdStruct.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
        WV_BdStruct.KAIK_IKKATUZEI = CDec(PI_dr("KAIK_IKKATUZEI"))
        WV_BdStruct.MIHA_IKKATUZEI = CDec(PI_dr("MIHA_IKKATUZEI"))
        WV_BdStruct.MEI_START_YMD = CStr(PI_dr("MEI_START_YMD")).Trim
        WV_BdStruct.MEI_END_YMD = CStr(PI_dr("MEI_END_YMD")).Trim
        WV_BdStruct.KIKAN = CStr(PI_dr("Bd_KIKAN")).Trim
        WV_BdStruct.BIKOU = CStr(PI_dr("BIKOU")).Trim
        WV_BdStruct.BIKOU2 = CStr(PI_dr("BIKOU2")).Trim
        WV_BdStruct.SEI_DATA_NO = CInt(PI_dr("SEI_DATA_NO"))
        WV_BdStruct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        '2019/10/01 シンクライアント対応
        WV_BdStruct.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        WV_BdStruct.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        WV_BdStruct.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        WV_BdStruct.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        WV_BdStruct.CNTER = CInt(PI_dr("Bd_CNTER"))

        WV_BdStruct.HtuSur = CDec(PI_dr("HtuSur"))
        WV_BdStruct.HtuKin = CDec(PI_dr("HtuKin"))
        WV_BdStruct.NYUUKA_FL = CInt(PI_dr("NYUUKA_FL"))
        'この仕入明細を除く入荷数量
        If CDec(PI_dr("NyuukaCnt")) <> 0 Then
            WV_BdStruct.NyuukaCnt_Other = CInt(PI_dr("NyuukaCnt")) - 1
            WV_BdStruct.NyuukaSur_Other = CDec(PI_dr("NyuukaSur")) - CDec(PI_dr("SUR"))
            WV_BdStruct.NyuukaKin_Other = CDec(PI_dr("NyuukaKin")) - CDec(PI_dr("KIN"))
        End If
        WV_BdStruct.HENK_YMD_Min = CStr(PI_dr("HENK_YMD_Min")).Trim
        WV_BdStruct.HENK_YMD_Max = CStr(PI_dr("HENK_YMD_Max")).Trim
        WV_BdStruct.HENK_SUR_Total = CDec(PI_dr("HENK_SUR_Total"))

        WV_BdStruct.TANKA_UPD_FL = CInt(PI_dr("TANKA_UPD_FL"))
        WV_BdStruct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        WV_BdStruct.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        WV_BdStruct.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        WV_BdStruct.HIN_SYU_BNR = CInt(PI_dr("HIN_SYU_BNR"))
        WV_BdStruct.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim
        WV_BdStruct.Hin_JIGYOU_CD = CStr(PI_dr("Hin_JIGYOU_CD")).Trim
        WV_BdStruct.Hin_SYOKEIHI_FL = CInt(PI_dr("Hin_SYOKEIHI_FL"))
        WV_BdStruct.Hin_KAZEI_SIRCD = CStr(PI_dr("Hin_KAZEI_SIRCD")).Trim
        WV_BdStruct.Hin_MESSON_TNK_NUKI = CDec(PI_dr("Hin_MESSON_TNK_NUKI"))
        WV_BdStruct.Hin_MESSON_TNK_KOMI = CDec(PI_dr("Hin_MESSON_TNK_KOMI"))
        WV_BdStruct.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))
        WV_BdStruct.Hin_ZAIKO_YOUHI = CInt(PI_dr("Hin_ZAIKO_YOUHI"))

        '最大行数更新
        If PO_Struct.Max_MEI_SEQ < WV_BdStruct.MEI_SEQ Then PO_Struct.Max_MEI_SEQ = WV_BdStruct.MEI_SEQ

        '明細に追加
        PO_Struct.Bd.Add(WV_BdStruct)

    End Sub
#End Region

#Region "ListのWrite処理(まとめての入力)"
    ''' <summary>
    ''' Returns 0 when every entry is written, or when the list is Nothing or empty. Update and
    ''' delete can pass back -150 or -100 unchanged. Any other failure returns -255, with PO_ErrMsg
    ''' filled in by the sub routine or by the exception handler. PO_SaiWrnMsg is passed only to the
    ''' insert routines.
    ''' </summary>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypSirHd), ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String, Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        '********************************************************************************
        '機能      :仕入伝票の新規追加、更新、削除、複数処理
        '                                                                              
        '返り値    :0     :正常
        '           -255  :エラー（登録失敗、エラーメッセージ設定済み）
        '                                                                              
        '機能説明  :                                                                    
        '引数      :ARG1 - PI_HdList()    :登録する仕入伝票情報(ヘッダ部、明細部含む)（参照渡し）
        '          :ARG2 - PI_MntYmd      :処理年月
        '          :ARG3 - PI_CanCommit   :コミットするしないのフラグ
        '        　:ARG4 - PO_ErrMsg     :エラーメッセージ
        '        　:ARG5 - PO_SaiWrnMsg  :ワーニングメッセージ
        '          :ARG6 - PI_AutoUpdate_HtuNyuukaFl       :発注入荷FLの自動更新有無(省略可、省略時有り)
        '　　　　　　　　　　　　　　　　　┗発注・受注伝票入力画面からの呼出し時は自動更新しない(False)
        '　　　　　　　　　　　　　　　　　　 それ以外は自動更新する(True)                      
        '********************************************************************************

        '戻値の初期化（異常値NGをセットしておく）
        Dim WV_Ret As Integer = -255

        ' True only while a transaction opened by this method is still uncommitted. Finally relies
        ' on it to decide whether to roll back.
        Dim WV_TransStart As Boolean = False

        Try

            '初期化
            PO_ErrMsg = ""
            '初期化
            '~~~~~~~

            'データ件数ゼロならば終了
            If PI_HdList Is Nothing Then
                ' A null or empty list returns success without touching the database or opening a
                ' transaction.
                WV_Ret = 0 : Exit Try
            Else
                If PI_HdList.Count = 0 Then WV_Ret = 0 : Exit Try
            End If

            ' With PI_CanCommit False, the caller owns any transaction: this method neither
            ' begins, commits nor rolls back.
            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    WV_TransStart = True
                End If
            End If

            ' Entries are processed in list order. Entries before a failing one have already been
            ' written; they are undone only through the rollback of a transaction this method
            ' opened.
            For WV_I As Integer = 0 To PI_HdList.Count - 1

                Dim WV_Ret_Sub As Integer

                ' KousinSiji chooses the action for each entry. Within each action, DEN_NO
                ' 999999999 routes to the _IkkatuZei variant.
                Select Case PI_HdList(WV_I).KousinSiji
                    Case enmKouSiji.Add
                        '新規
                        If PI_HdList(WV_I).DEN_NO = 999999999 Then
                            ' The _IkkatuZei insert always gets True as its last argument, whereas
                            ' the normal insert gets PI_AutoUpdate_HtuNyuukaFl.
                            WV_Ret_Sub = InsertOneDenpyo_IkkatuZei(PI_HdList(WV_I), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                        Else
                            WV_Ret_Sub = InsertOneDenpyo(PI_HdList(WV_I), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, PI_AutoUpdate_HtuNyuukaFl)
                        End If
                        ' On insert, the sub routine's code is not kept: any nonzero result jumps
                        ' to the failure label with WV_Ret still -255.
                        If WV_Ret_Sub <> 0 Then GoTo Write_fromList_End


                    Case enmKouSiji.Upd
                        '更新
                        If PI_HdList(WV_I).DEN_NO = 999999999 Then
                            WV_Ret_Sub = UpdateOneDenpyo_IkkatuZei(PI_HdList(WV_I), PI_MntYmd, False, PO_ErrMsg, True)
                        Else
                            WV_Ret_Sub = UpdateOneDenpyo(PI_HdList(WV_I), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_HtuNyuukaFl)
                        End If
                        ' -150 and -100 from an update are copied into WV_Ret so the caller sees
                        ' them. Any other nonzero code falls through with -255.
                        If WV_Ret_Sub = -150 OrElse WV_Ret_Sub = -100 Then
                            WV_Ret = WV_Ret_Sub
                            GoTo Write_fromList_End
                        ElseIf WV_Ret_Sub <> 0 Then
                            GoTo Write_fromList_End
                        End If

                    Case enmKouSiji.Del
                        '削除
                        If PI_HdList(WV_I).DEN_NO = 999999999 Then
                            WV_Ret_Sub = DeleteOneDenpyo_IkkatuZei(PI_HdList(WV_I), PI_MntYmd, False, PO_ErrMsg, True)
                        Else
                            WV_Ret_Sub = DeleteOneDenpyo(PI_HdList(WV_I), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_HtuNyuukaFl)
                        End If
                        ' The same rule as for updates: -150 and -100 are passed back to the
                        ' caller, and other nonzero codes become -255.
                        If WV_Ret_Sub = -150 OrElse WV_Ret_Sub = -100 Then
                            WV_Ret = WV_Ret_Sub
                            GoTo Write_fromList_End
                        ElseIf WV_Ret_Sub <> 0 Then
                            GoTo Write_fromList_End
                        End If

                    ' Entries whose KousinSiji is not Add, Upd or Del are skipped without any
                    ' database work.
                    Case Else
                        Continue For
                End Select

            Next

            ' The flag is cleared after Commit so that Finally does not roll back a transaction
            ' that has already been committed.
            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                WV_TransStart = False
            End If

            '完了
            WV_Ret = 0
            Exit Try

' Failure exit reached by GoTo. Control leaves the Try with WV_Ret still holding -255 or the
' propagated code, and Finally then rolls back if needed.
Write_fromList_End:
            '一度処理が正常に終了した後、何らかのエラーがあり終了した場合はここへ
            '------------------------------------------------------------------------

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gets the exception text
            ' followed by the declaring class and "WriteFromList". WV_Ret stays -255.
            Dim WV_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                      & WV_Sf.GetMethod.ReflectedType.ToString() & vbNewLine _
                      & WV_Sf.GetMethod.Name

        Finally

            ' Covers both the GoTo failure path and exceptions: a transaction begun here but not
            ' committed is rolled back. When PI_CanCommit is False nothing is done.
            If PI_CanCommit = True Then
                If WV_TransStart = True Then
                    'コミットされずにここに来た場合はロールバック
                    m_Com01.RollBack()
                    WV_TransStart = False
                End If
            End If

            '後処理
            '~~~~~~

        End Try

        ' At this point WV_Ret holds 0 for success or an empty list, -100 or -150 propagated from
        ' an update or delete, and -255 for every other failure.
        Return WV_Ret

    End Function

#End Region


End Class
