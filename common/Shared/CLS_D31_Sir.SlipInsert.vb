' Adds one slip to the database as a header row plus body rows. Two entry points are split by the
' sentinel DEN_NO 999999999: InsertOneDenpyo handles ordinary slips, InsertOneDenpyo_IkkatuZei
' handles sentinel-numbered ones, and each refuses the other's input. Both follow the same order:
' check the slip date against the gunyINP_MIN_YMD/gunyINP_MAX_YMD window, optionally open a
' transaction on m_Com01, take numbers from FK01.FK01_GetSaiban, lock related rows, insert header
' and bodies, insert the R-series rows, then run the optional InsertKesaiYoteiDataToDB and
' history-log steps. The new DATA_NO is written into the ByRef PI_HdStruct and keys every later
' insert. A return of 0 means success, -100 and -150 are passed through from helpers, and anything
' else is -255 with PO_ErrMsg filled in.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine


Partial Public Class CLS_D31_Sir

#Region "伝票追加関数(1件)"
    ''' <summary>
    ''' Returns 0, -100, -150 or -255 as described for the file. PI_MntYmd is forwarded unchanged to
    ''' every insert and update call. When PI_CanCommit is False no transaction is opened or ended
    ''' here, so the caller must commit or roll back. PI_AutoUpdate_HtuNyuukaFl controls only the
    ''' Update_D22_HTU_BD step.
    ''' </summary>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String, _
                                    Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        ' Receives every output of FK01_GetSaiban. MAX_NO and DATA_NO are read again after commit
        ' for the numbering-range warning.
        Dim typSaiban As FK01.typSaiban

        Dim iHtuNyuukaNoMax As Integer

        ' Stays -255 for every failure except the -100/-150 pass-throughs and an exception. It
        ' becomes 0 only when every step has succeeded.
        Dim L_iRet As Integer = -255
        Dim L_iRtn As Integer
        ' True only between a successful BeginTrans and Commit. Finally reads it to decide whether
        ' a rollback is needed.
        Dim blnBeginTran As Boolean = False

        ' Filled by MakeHtuUpdList. Each entry supplies the HDATA_NO and CNTER used to lock and
        ' then update one record via Lock_D21_HTU_HD and Update_D21_HTU_HD.
        Dim wHtuUpdStruct As New List(Of CLS_D31_Sir.typHtuUpd)

        Dim wkTanCd As String = ""

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' The sentinel value routes the slip to InsertOneDenpyo_IkkatuZei. Rejecting it here
            ' keeps the two insert paths from overlapping.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "支払時一括消費税伝票の追加処理をこの関数で行うことはできません。" + vbCrLf + _
                            "InsertOneDenpyo_IkkatuZei関数の方を利用してください。" + vbCrLf + _
                            "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" + vbCrLf + _
                            vbNullString + vbCrLf + _
                            "<CLS_D31_Sir.InsertOneDenpyo関数>"
                L_iRet = -255
                Exit Try
            End If

            '入力可能年月日自・至チェック
            If Trim(gunyINP_MIN_YMD) <> vbNullString Then
                ' The check compares strings, so DEN_YMD and the bounds must share the same
                ' fixed-width digit format for the ordering to match calendar order. A blank bound
                ' disables its side of the check.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    L_iRet = -255
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> vbNullString Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    L_iRet = -255
                    Exit Try
                End If
            End If

            '発注データ更新リスト作成
            L_iRtn = MakeHtuUpdList(enmKouSiji.Add, PI_HdStruct, wHtuUpdStruct, PO_ErrMsg)
            ' MakeHtuUpdList runs before any transaction is opened. Its -100 result is passed
            ' through, while any other nonzero result keeps -255 and the message it wrote.
            If L_iRtn <> 0 Then
                If L_iRtn = -100 Then
                    L_iRet = -100
                End If
                Exit Try
            End If

            '入力チェック
            If (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> vbNullString) Or _
               (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = vbNullString) Then
            Else

                ' Reached when only one of JDATA_NO and JYU_NO is set, because the header must
                ' carry both or neither. For example, JDATA_NO = 5 with a blank JYU_NO fails here.
                PO_ErrMsg = "仕入ヘッダ更新用構造体の設定に矛盾があります。" + vbCrLf + _
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" + vbCrLf + _
                            vbNullString + vbCrLf + _
                            "<CLS_D31_Sir.InsertOneDenpyo関数>"
                L_iRet = -255
                Exit Try

            End If
            ' Only rows marked Add are validated. The insert loop below also skips every other
            ' KousinSiji value.
            For I As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(I)
                    Select Case .KousinSiji
                        Case enmKouSiji.Add
                            ' An Add row must either carry both JDATA_NO and JYU_NO, or carry
                            ' neither and also have JMEI_SEQ = 0. For example, JDATA_NO 0, blank
                            ' JYU_NO and JMEI_SEQ 3 is rejected.
                            If (.JDATA_NO <> 0 And .JYU_NO.Trim <> vbNullString) OrElse _
                               (.JDATA_NO = 0 And .JYU_NO.Trim = vbNullString And .JMEI_SEQ = 0) Then
                            Else

                                PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" + vbCrLf + _
                                            "（PI_HdStruct.Bd(" & I & ").JDATA_NO = " & .JDATA_NO & "、PI_HdStruct.Bd(" & I & ").JYU_NO = '" & .JYU_NO & "'" + vbCrLf + _
                                            "　PI_HdStruct.Bd(" & I & ").JMEI_SEQ = " & .JMEI_SEQ & "）" + vbCrLf + _
                                            vbNullString + vbCrLf + _
                                            "<CLS_D31_Sir.InsertOneDenpyo関数>"
                                L_iRet = -255
                                Exit Try

                            End If
                    End Select
                End With
            Next

            '"配送納品のデフォルト"が
            Select Case gunyHAISO_SET_DEFAULT_TIME
            End Select

            '"配送納品のデフォルト"が
            Select Case gunyHAISO_SET_DEFAULT_TANTO
                ' With FromMaster the value prefers M27_TAN_CD and falls back to M42_TAN_CD when
                ' that is blank. With FromDenpyo, wkTanCd stays empty.
                Case genmHaisoDefaultTanto.FromMaster
                    If PI_HdStruct.M27_TAN_CD.Trim <> vbNullString Then
                        wkTanCd = PI_HdStruct.M27_TAN_CD.Trim
                    Else
                        wkTanCd = PI_HdStruct.M42_TAN_CD.Trim
                    End If
                Case genmHaisoDefaultTanto.FromDenpyo
            End Select

            ' The transaction is opened only after every validation has passed, so the early exits
            ' above need no rollback. If BeginTrans fails, blnBeginTran stays False and Finally
            ' does nothing.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnBeginTran = True
            End If


            '伝票NO取得
            L_iRtn = FK01.FK01_GetSaiban(True, "1", PI_HdStruct.DEN_YMD, typSaiban.SAIBANHOU, typSaiban.DATA_NO, typSaiban.DEN_NO, PO_ErrMsg, typSaiban.MIN_NO, typSaiban.MAX_NO)
            If L_iRtn <> 0 Then
                Exit Try
            End If
            ' PI_HdStruct is ByRef, so the caller sees the new DATA_NO after return even when a
            ' later step fails and the work is rolled back.
            PI_HdStruct.DATA_NO = typSaiban.DATA_NO
            ' DEN_NO is overwritten only when SAIBANHOU is not Nyuryoku. With Nyuryoku, the DEN_NO
            ' already in PI_HdStruct is inserted as is.
            If typSaiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = typSaiban.DEN_NO
            End If

            '発注データ更新処理
            For ii As Integer = 0 To wHtuUpdStruct.Count - 1
                With wHtuUpdStruct(ii)
                    ' Each record is locked with the caller's CNTER and then updated before the
                    ' next entry is handled. A -150 or -100 lock result is passed through, and any
                    ' other failure returns -255.
                    L_iRtn = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, .HDATA_NO, PO_ErrMsg, .CNTER)
                    Select Case L_iRtn
                        Case 0
                        Case -150, -100
                            L_iRet = L_iRtn
                            Exit Try
                        Case Else
                            Exit Try
                    End Select
                End With
                With wHtuUpdStruct(ii)
                    L_iRtn = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, .HDATA_NO, PO_ErrMsg)
                    Select Case L_iRtn
                        Case 0
                        Case Else
                            Exit Try
                    End Select
                End With
            Next

            '発注がなく受注データNoが指定されているとき、受注ヘッダを更新する
            If PI_HdStruct.HDATA_NO = 0 And PI_HdStruct.JDATA_NO <> 0 Then
                ' This runs only when the header has no HDATA_NO but does have a JDATA_NO, using
                ' the caller's CNTER_Jyu. Its return codes map the same way as the D21 lock.
                L_iRtn = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER_Jyu)
                Select Case L_iRtn
                    Case 0
                    Case -150, -100
                        L_iRet = L_iRtn
                        Exit Try
                    Case Else
                        Exit Try
                End Select

                L_iRtn = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
            End If

            '非連動で、売上ヘッダをMAKEしている場合、売上ヘッダの仕入No(元伝票No)を更新する
            If PI_HdStruct.URI_DATA_NO <> 0 Then
                ' This runs only when URI_DATA_NO is nonzero. The record is locked with URI_CNTER
                ' and then updated, with the same return-code mapping as above.
                L_iRtn = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.URI_DATA_NO, PO_ErrMsg, PI_HdStruct.URI_CNTER)
                Select Case L_iRtn
                    Case 0
                    Case -150, -100
                        L_iRet = L_iRtn
                        Exit Try
                    Case Else
                        Exit Try
                End Select

                L_iRtn = Update_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.URI_DATA_NO, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
            End If

            '仕入先マスターの排他制御
            L_iRtn = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The SIRSK_CD master row is locked last, after all related data rows. Its result maps
            ' the same way: -150 or -100 is passed through, anything else gives -255.
            Select Case L_iRtn
                Case 0
                Case -150, -100
                    L_iRet = L_iRtn
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '仕入データのヘッダの登録
            L_iRtn = Insert_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header insert uses the DATA_NO and DEN_NO just written into PI_HdStruct, so it
            ' must follow numbering.
            Select Case L_iRtn
                Case 0
                Case Else
                    Exit Try
            End Select

            With PI_HdStruct
                '仕入データのボディの登録
                For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    ' Only Add rows are inserted. Rows with any other KousinSiji are ignored
                    ' entirely, including the D22, D23 and D12 steps.
                    Select Case .Bd(ii).KousinSiji
                        Case enmKouSiji.Add
                            ' Each body row is keyed by the header's new DATA_NO, so it must be
                            ' inserted after the header.
                            L_iRtn = Insert_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, .Bd(ii), PI_MntYmd, PO_ErrMsg)
                            Select Case L_iRtn
                                Case 0
                                Case Else
                                    Exit Try
                            End Select

                            '充当データの更新＋充当入力データの追加
                            If PI_HdStruct.Bd(ii).HMEI_SEQ > 0 Then

                                '充当入力データの枝番の最大値を取得
                                With PI_HdStruct.Bd(ii)
                                    ' This block runs only for rows with HMEI_SEQ > 0. The new D23
                                    ' row is numbered max + 1, so an existing maximum of 2
                                    ' produces entry 3.
                                    L_iRtn = GetNyuukaNoMax(PI_HdStruct.KAISYA_CD, .HDATA_NO, .HMEI_SEQ, iHtuNyuukaNoMax, 0, PO_ErrMsg)
                                End With
                                Select Case L_iRtn
                                    Case 0
                                    Case Else
                                        Exit Try
                                End Select

                                ' Passing False skips only this D22 update. The D23 row below is
                                ' still inserted.
                                If PI_AutoUpdate_HtuNyuukaFl = True Then
                                    '充当データの更新
                                    With PI_HdStruct.Bd(ii)
                                        L_iRtn = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, .HDATA_NO, .HMEI_SEQ, .NYUUKA_FL, PI_MntYmd, PO_ErrMsg)
                                    End With
                                    Select Case L_iRtn
                                        Case 0
                                        Case Else
                                            Exit Try
                                    End Select

                                End If

                                '充当入力データの追加
                                With PI_HdStruct.Bd(ii)
                                    ' The new row links back to this slip through
                                    ' PI_HdStruct.DATA_NO and the body's MEI_SEQ, and copies the
                                    ' body's SUR and KIN.
                                    L_iRtn = Insert_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, _
                                                                   .HDATA_NO, .HTU_NO, .HMEI_SEQ, iHtuNyuukaNoMax + 1, PI_HdStruct.DATA_NO, .MEI_SEQ, .SUR, .KIN, PI_MntYmd, PO_ErrMsg)
                                End With
                                Select Case L_iRtn
                                    Case 0
                                    Case Else
                                        Exit Try
                                End Select
                            End If

                            ' The update pairs the header's URI_DATA_NO with this row's
                            ' URI_MEI_SEQ and writes the new DATA_NO into that body row.
                            If PI_HdStruct.Bd(ii).URI_MEI_SEQ <> 0 Then
                                '非連動で、売上ヘッダをMAKEしている場合、売上ボディの仕入No(元伝票No)を更新する
                                L_iRtn = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.URI_DATA_NO, PI_HdStruct.Bd(ii).URI_MEI_SEQ, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                                Select Case L_iRtn
                                    Case 0
                                    Case Else
                                        Exit Try
                                End Select
                            End If

                    End Select
                Next
                ' Each R-series insert receives only the company code and the new DATA_NO, so they
                ' all run after the header and body inserts. Any failure returns -255, and the
                ' work rolls back when this method owns the transaction.
                L_iRtn = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
                L_iRtn = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
                L_iRtn = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
                L_iRtn = Insert_R31_SOUKO_HIN_Sir(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select

                ' This is the second R31 insert after Insert_R31_SOUKO_HIN_Sir. Both are keyed by
                ' the same DATA_NO.
                L_iRtn = Insert_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select

                ' This runs only when AutoMake_KesaiYoteiData is ReMake. It passes the three
                ' precomputed amounts and KaisyuMstRec from the header, along with the new
                ' DATA_NO.
                If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                    L_iRtn = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIHSK_CD, _
                                                      PI_HdStruct.SIME_YMD, _
                                                      PI_HdStruct.GokeiKin_for_KesaiYoteiData, PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                                      PI_HdStruct.KaisyuMstRec, _
                                                      PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                    Select Case L_iRtn
                        Case 0
                            '正常
                        Case Else
                            Exit Try
                    End Select
                End If


                '直送先マスタの使用頻度(HINDO)を更新する
                If Trim(PI_HdStruct.CHOKUSO_CD) <> vbNullString Then
                    ' This runs only when CHOKUSO_CD is not blank after trimming.
                    L_iRtn = Update_M34_CHOKUSOSAKI(PI_HdStruct.KAISYA_CD, PI_HdStruct.CHOKUSO_CD, PI_MntYmd, PO_ErrMsg)
                    Select Case L_iRtn
                        Case 0
                        Case Else
                            Exit Try
                    End Select
                End If

                ' History rows are written only when gunyRIREKI_KBN is Yes, with log kind Insert,
                ' after all data rows exist.
                If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                    '仕入ヘッダー、明細履歴の追加
                    L_iRtn = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                    Select Case L_iRtn
                        Case 0
                        Case Else
                            Exit Try
                    End Select
                    L_iRtn = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                    Select Case L_iRtn
                        Case 0
                        Case Else
                            Exit Try
                    End Select
                End If
            End With

            ' Clearing the flag after Commit stops Finally from rolling back the committed work.
            If PI_CanCommit Then
                m_Com01.Commit()
                blnBeginTran = False
            End If

            ' A MAX_NO of 0 disables the warning. With MAX_NO 999999 and DATA_NO 960000, the 39999
            ' numbers left are below 50000, so the message reports "39,999" while the return value
            ' is still 0.
            If typSaiban.MAX_NO <> 0 Then
                If (typSaiban.MAX_NO - typSaiban.DATA_NO) < 50000 Then
                    '警告メッセージを設定するのみで、正常終了とする
                    PO_SaiWrnMsg = "*** 警告 ***" + vbCrLf + vbCrLf + _
                                   "伝票分類＝仕入のデータNoが、" + vbCrLf + _
                                   "あと " & Format(typSaiban.MAX_NO - typSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" + vbCrLf + _
                                   vbNullString + vbCrLf + _
                                   "システム担当者に連絡して下さい。"
                End If
            End If

            L_iRet = 0

        Catch ex As Exception
            Dim typStackFrame As StackFrame

            ' A new StackTrace built inside the catch has the current method at frame 0. The
            ' message therefore names this class and method rather than the code that threw.
            typStackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        typStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        typStackFrame.GetMethod.Name

        Finally
            ' This runs on every exit path. It rolls back only when this method opened the
            ' transaction and has not yet committed it.
            If PI_CanCommit Then
                If blnBeginTran Then
                    m_Com01.RollBack()
                    blnBeginTran = False
                End If
            End If
        End Try
        Return L_iRet
    End Function
#End Region

#Region "伝票追加関数(支払時一括消費税・1件)"
    ''' <summary>
    ''' This variant has no order, receiving-order or sales handling, no R31 inserts and no
    ''' CHOKUSO_CD update. It requires at least one body row. PI_NeedSirskLock = False skips the
    ''' SIRSK_CD master lock.
    ''' </summary>
    Public Function InsertOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String, _
                                              Optional ByVal PI_NeedSirskLock As Boolean = True) As Integer

        Dim typSaiban As FK01.typSaiban

        Dim L_iRet As Integer = -255
        Dim L_iRtn As Integer
        Dim blnBeginTran As Boolean = False


        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Only headers that carry the sentinel DEN_NO 999999999 are accepted here. All other
            ' slips must go through InsertOneDenpyo.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の追加処理をこの関数で行うことはできません。" + vbCrLf + _
                            "InsertOneDenpyo関数の方を利用してください。" + vbCrLf + _
                            "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" + vbCrLf + _
                            vbNullString + vbCrLf + _
                            "<CLS_D31_Sir.InsertOneDenpyo_IkkatuZei関数>"
                L_iRet = -255
                Exit Try
            End If

            ' The check requires at least one body row and rejects an empty list before any
            ' transaction is opened.
            If PI_HdStruct.Bd.Count < 1 Then
                '↑ InsertOneDenpyo_IkkatuZei関数は、ボディの日付（一括消費税の計上日）を使うため、ボディが必須とする
                PO_ErrMsg = "ボディのリストの件数が不正です。" + vbCrLf + _
                            "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" + vbCrLf + _
                            vbNullString + vbCrLf + _
                            "<CLS_D31_Sir.InsertOneDenpyo_IkkatuZei関数>"
                L_iRet = -255
                Exit Try
            End If

            '入力可能年月日自・至チェック
            If Trim(gunyINP_MIN_YMD) <> vbNullString Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    L_iRet = -255
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> vbNullString Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    L_iRet = -255
                    Exit Try
                End If
            End If


            If PI_CanCommit Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnBeginTran = True
            End If


            '伝票NO取得
            L_iRtn = FK01.FK01_GetSaiban(True, "1", PI_HdStruct.DEN_YMD, _
                                         typSaiban.SAIBANHOU, typSaiban.DATA_NO, typSaiban.DEN_NO, PO_ErrMsg, _
                                         typSaiban.MIN_NO, typSaiban.MAX_NO)
            If L_iRtn <> 0 Then
                Exit Try
            End If
            ' Only DATA_NO is taken from numbering. DEN_NO stays at the sentinel whatever
            ' SAIBANHOU is returned.
            PI_HdStruct.DATA_NO = typSaiban.DATA_NO

            '仕入先マスターの排他制御
            If PI_NeedSirskLock Then
                ' This lock runs only when PI_NeedSirskLock is True. The result mapping matches
                ' InsertOneDenpyo.
                L_iRtn = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                Select Case L_iRtn
                    Case 0
                    Case -150, -100
                        L_iRet = L_iRtn
                        Exit Try
                    Case Else
                        Exit Try
                End Select
            End If

            '仕入データのヘッダの登録
            L_iRtn = Insert_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            Select Case L_iRtn
                Case 0
                Case Else
                    Exit Try
            End Select

            '仕入データのボディの登録
            If PI_HdStruct.Bd.Count > 0 Then
                '↑ InsertOneDenpyo_IkkatuZei関数は、ボディの日付（一括消費税の計上日）を使うため、ボディが必須とする
                '　　（今のところ、Bd.Countは 1 である）
                For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    ' Every body row is inserted whatever its KousinSiji, and none is validated
                    ' for JDATA_NO or JYU_NO consistency.
                    L_iRtn = Insert_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(ii), PI_MntYmd, PO_ErrMsg)
                    Select Case L_iRtn
                        Case 0
                        Case Else
                            Exit Try
                    End Select
                Next
            End If
            Select Case L_iRtn
                Case 0
                Case Else
                    Exit Try
            End Select

            ' Only R21, R22 and R24 rows are added for this kind of slip, each keyed by the new
            ' DATA_NO.
            L_iRtn = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            Select Case L_iRtn
                Case 0
                Case Else
                    Exit Try
            End Select

            L_iRtn = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            Select Case L_iRtn
                Case 0
                Case Else
                    Exit Try
            End Select

            L_iRtn = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            Select Case L_iRtn
                Case 0
                Case Else
                    Exit Try
            End Select

            ' This step runs only for ReMake and takes the same arguments as in InsertOneDenpyo.
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                L_iRtn = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIHSK_CD, _
                                                  PI_HdStruct.SIME_YMD, _
                                                  PI_HdStruct.GokeiKin_for_KesaiYoteiData, PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.KaisyuMstRec, _
                                                  PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                Select Case L_iRtn
                    Case 0
                        '正常
                    Case Else
                        Exit Try
                End Select
            End If

            ' History logging is again controlled only by gunyRIREKI_KBN.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '仕入ヘッダー、明細履歴の追加
                L_iRtn = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
                L_iRtn = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                Select Case L_iRtn
                    Case 0
                    Case Else
                        Exit Try
                End Select
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                blnBeginTran = False
            End If

            ' The numbering-range warning uses the same 50000 threshold and never changes the 0
            ' return.
            If typSaiban.MAX_NO <> 0 Then
                If (typSaiban.MAX_NO - typSaiban.DATA_NO) < 50000 Then
                    '警告メッセージを設定するのみで、正常終了とする
                    PO_SaiWrnMsg = "*** 警告 ***" + vbCrLf + vbCrLf + _
                                   "伝票分類＝仕入のデータNoが、" + vbCrLf + _
                                   "あと " & Format(typSaiban.MAX_NO - typSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" + vbCrLf + _
                                   vbNullString + vbCrLf + _
                                   "システム担当者に連絡して下さい。"
                End If
            End If

            L_iRet = 0

        Catch ex As Exception
            Dim typStackFrame As StackFrame

            typStackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        typStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        typStackFrame.GetMethod.Name

        Finally
            ' Finally rolls back only when this method opened the transaction and did not commit
            ' it.
            If PI_CanCommit Then
                If blnBeginTran Then
                    m_Com01.RollBack()
                    blnBeginTran = False
                End If
            End If
        End Try
        Return L_iRet

    End Function

#End Region
End Class
