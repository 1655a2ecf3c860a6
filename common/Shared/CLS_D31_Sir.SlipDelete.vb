' Deletes one purchase slip and the rows that depend on it, using one of two routines: one for
' ordinary slips and one for the slip whose DEN_NO is 999999999, and each routine refuses the
' other kind. Both check the slip date against the gunyINP_MIN_YMD and gunyINP_MAX_YMD bounds and
' may begin their own transaction. They then lock rows with the counters read earlier, so that a
' concurrent change returns -100 and a deleted row returns -150. After that they may write delete
' logs, remove rows table by table and commit. Any failed step leaves through Exit Try, and the
' Finally rolls back a transaction this code began. The ordinary routine first calls
' MakeHtuUpdList to group the order headers and order-detail sequences the slip refers to, then
' locks and updates those headers and resets each linked order detail's receipt flag.
Imports System.Data.OleDb

Imports FarPoint.Win.Spread

Partial Public Class CLS_D31_Sir

#Region "削除処理"

    ''' <summary>
    ''' 仕入１伝票削除処理（但し、支払時一括消費税伝票の削除を除く）（外部呼び出し用）
    ''' </summary>
    ''' <param name="PI_CanCommit">この関数の中でコミットを実施するか否か</param>
    ''' <param name="PI_MntYmd">(I)メンテナンス年月日</param>
    ''' <returns>0:OK、-255:NG、-100:他処理から更新、-150:対象データが削除済み</returns>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypSirHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        ' Starts at -255, so every exit through Exit Try or the Catch reports a general failure.
        ' Only the list-building and lock branches overwrite it with -100 or -150, and only full
        ' success sets 0.
        Dim RtnCode As Integer = -255
        Dim iRet As Integer
        ' True only between a successful BeginTrans made here and the Commit. The Finally reads it
        ' to decide whether to roll back, so a transaction owned by the caller is never committed
        ' or rolled back in this method.
        Dim AlreadyBegin As Boolean = False
        ' Filled by MakeHtuUpdList with one entry per order header that the slip header or any
        ' body row refers to, each holding its counter and its order-detail sequences.
        Dim HtuUpdList As New List(Of typHtuUpd)

        Try
            PO_ErrMsg = ""

            ' 999999999 marks the bulk tax-at-payment slip, which DeleteOneDenpyo_IkkatuZei
            ' deletes from a different set of tables. The slip is rejected before any transaction
            ' starts, so nothing needs undoing.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = _
                    "支払時一括消費税伝票の削除処理をこの関数で行うことはできません。" & vbNewLine & _
                    "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。" & vbNewLine & _
                    "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                    "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine
                PO_ErrMsg = PO_ErrMsg & vbNewLine & "<CLS_D31_Sir.DeleteOneDenpyo関数>"

                Exit Try
            End If

            '発注書データヘッダ更新用構造体作成処理
            iRet = MakeHtuUpdList(enmKouSiji.Del, PI_HdStruct, HtuUpdList, PO_ErrMsg)
            ' Passing Del makes MakeHtuUpdList take every body row whatever its KousinSiji. A -100
            ' from it means two references to one order header carried different counters, and
            ' that code is passed through. Any other nonzero result, such as a partial or
            ' duplicated order reference, leaves -255 with its message in PO_ErrMsg.
            Select Case iRet
                Case Is <> 0
                    If iRet = -100 Then
                        RtnCode = -100
                    End If
                    Exit Try
                Case 0
            End Select

            '------------------------------------------------------------------
            '入力可能日付チェック（伝票日付）
            '------------------------------------------------------------------
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' A blank bound is not applied. Only strict comparisons reject, so the window is
                ' inclusive: a slip dated exactly on either bound may be deleted, and one outside
                ' it is refused before any lock is taken.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = _
                        "伝票日付には、入力可能年月日自(" & _
                        Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                        ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = _
                        "伝票日付には、入力可能年月日至(" & _
                        Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                        ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------------------
            'トランザクション開始
            '-----------------------------------------------------------------------------
            If PI_CanCommit Then
                ' A transaction is begun only when this call owns it. Otherwise all work here runs
                ' in whatever transaction the caller manages, and the caller decides whether to
                ' commit or roll back.
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Set only after BeginTrans succeeds, so a failed start does not trigger a
                ' rollback in the Finally.
                AlreadyBegin = True
            End If

            '-----------------------------------------------------------------------------
            '販売予定データへのロック処理
            '-----------------------------------------------------------------------------
            '発注書データヘッダ
            For i As Integer = 0 To HtuUpdList.Count - 1
                ' The counter taken when the order was read goes with the lock. Per the return
                ' codes, -100 means another process has updated the record and -150 means the record
                ' has been deleted.
                iRet = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, _
                                       HtuUpdList(i).HDATA_NO, _
                                       PO_ErrMsg, _
                                       HtuUpdList(i).CNTER)
                Select Case iRet
                    ' Both -150 and -100 abort and are returned to the caller as is; any other
                    ' failure returns -255.
                    Case -150, -100
                        RtnCode = iRet
                        Exit Try
                    Case 0
                        ' Each order header is rewritten right after its own lock, inside the
                        ' loop. All order headers are therefore locked and updated before the
                        ' supplier and slip rows are locked.
                        iRet = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, _
                                                 HtuUpdList(i).HDATA_NO, _
                                                 PO_ErrMsg)
                        If iRet <> 0 Then
                            Exit Try
                        End If
                    Case Else
                        Exit Try
                End Select
            Next i

            '-----------------------------------------------------------------------------
            '仕入データへのロック処理
            '-----------------------------------------------------------------------------
            '仕入先マスタ
            iRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, _
                                  PI_HdStruct.SIRSK_CD, _
                                  PO_ErrMsg, _
                                  PI_HdStruct.CNTER_Sir)
            ' Both -150 and -100 abort and are returned as is, so the caller can tell a deleted
            ' record from a changed one. Any other failure returns -255.
            Select Case iRet
                Case -150, -100
                    RtnCode = iRet
                    Exit Try
                Case 0
                    '処理なし
                Case Else
                    Exit Try
            End Select
            '仕入ヘッダデータ
            iRet = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, _
                                   PO_ErrMsg, _
                                   PI_HdStruct.CNTER)
            ' The slip header is locked with the counter read along with the slip. A slip changed
            ' or removed since it was loaded therefore aborts here, before anything is logged,
            ' updated or deleted.
            Select Case iRet
                Case -150, -100
                    RtnCode = iRet
                    Exit Try
                Case 0
                    '処理なし
                Case Else
                    Exit Try
            End Select

            '-----------------------------------------------------------------------------
            '仕入ヘッダログファイル追加
            '-----------------------------------------------------------------------------
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' The log inserts receive only the company code and DATA_NO, not the slip data,
                ' and they are called before any slip row is deleted. Both use the Delete log kind
                ' and the maintenance date.
                iRet = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                              PI_HdStruct.DATA_NO, _
                                              genmLogKbn.Delete, _
                                              PI_MntYmd, _
                                              PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
                '仕入ボディログファイル追加
                iRet = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.DATA_NO, _
                                                  genmLogKbn.Delete, _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------------------
            '販売予定データに仕入実績回数・数量の逆更新処理
            '-----------------------------------------------------------------------------
            If PI_AutoUpdate_HtuNyuukaFl Then
                ' PI_AutoUpdate_HtuNyuukaFl False leaves order details untouched. Otherwise only
                ' body rows with HMEI_SEQ above zero, that is rows tied to an order detail, are
                ' processed.
                For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    If PI_HdStruct.Bd(i).HMEI_SEQ > 0 Then
                        Dim NyuukaFl As genmNyuukaFl
                        With PI_HdStruct.Bd(i)
                            ' The flag is derived only from receipts other than this slip, since
                            ' this slip's receipts are being removed. Example with HtuSur 10: two
                            ' other receipts totalling 6 give Itibu, totalling 10 or 12 give All,
                            ' and no other receipts give Mi whatever the quantities.
                            If (.NyuukaCnt_Other > 0) Then
                                If .NyuukaSur_Other >= .HtuSur Then
                                    NyuukaFl = genmNyuukaFl.All
                                Else
                                    NyuukaFl = genmNyuukaFl.Itibu
                                End If
                            Else
                                NyuukaFl = genmNyuukaFl.Mi
                            End If
                        End With
                        With PI_HdStruct.Bd(i)
                            iRet = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, _
                                                     .HDATA_NO, _
                                                     .HMEI_SEQ, _
                                                     NyuukaFl, _
                                                     PI_MntYmd, _
                                                     PO_ErrMsg)
                        End With
                        ' Order details are updated one at a time, so when a later row fails, the
                        ' earlier ones are undone only by a rollback of the surrounding
                        ' transaction.
                        If iRet <> 0 Then
                            Exit Try
                        End If
                    End If
                Next i
            End If

            '-----------------------------------------------------------------------------
            '仕入データの削除処理
            '-----------------------------------------------------------------------------
            '仕入ボディデータの削除
            '仕入入荷データの削除
            '仕入ヘッダデータの削除
            iRet = Delete_D31_SIR_HD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg)
            ' The deletes below run in a fixed order and stop at the first nonzero result. There
            ' is no recovery per table, so a partial deletion is undone only by a transaction
            ' rollback.
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg, _
                                     -1)
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, _
                                         PI_HdStruct.DATA_NO, _
                                         PO_ErrMsg, _
                                         -1)
            If iRet <> 0 Then
                Exit Try
            End If

            ' R21, R22 and R24 are deleted with False here, while DeleteOneDenpyo_IkkatuZei passes
            ' True to the same three calls.
            iRet = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     False, _
                                     PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, _
                                   False, _
                                   PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        False, _
                                        PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            ' Stock rows are removed on both the purchase and the return side.
            ' DeleteOneDenpyo_IkkatuZei deletes neither of these, nor the receipt, return and
            ' delivery rows.
            iRet = Delete_R31_SOUKO_HIN_Sir(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, _
                                       PI_HdStruct.DATA_NO, _
                                       PO_ErrMsg, _
                                       -1)
            If iRet <> 0 Then
                Exit Try
            End If
            '返品データの削除
            iRet = Delete_D33_SIR_HENKYAK(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, _
                                          -1, _
                                          "")
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            ' Last delete; a failure here still rolls back every earlier delete, log and order
            ' update when the transaction is owned here.
            iRet = Delete_D91_HAISO(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------------
            'コミット(Finallyで設定されるトランザクション数も更新するため、ここでは下のCloseを実行しない)
            '-----------------------------------------------------------------------------
            If PI_CanCommit Then
                ' Clearing AlreadyBegin after Commit keeps the Finally from rolling back committed
                ' work. If Commit throws, the flag is still True and the Finally attempts a
                ' rollback.
                m_Com01.Commit()
                AlreadyBegin = False
            End If

            ' Reached only when every step above returned 0.
            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace made here is this method, so the message joins the
            ' exception text with the reflected type and the method name. RtnCode stays -255.
            Dim PosInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        PosInfo.GetMethod.ReflectedType.ToString & vbNewLine & PosInfo.GetMethod.Name

        Finally
            ' Runs on every exit, including Exit Try and exceptions, and rolls back only a
            ' transaction begun here and not yet committed.
            If PI_CanCommit Then
                If AlreadyBegin Then
                    '-----------------------------------------------------------------------------
                    'ロールバック(Finallyで設定されるトランザクション数も更新するため、ここでは下のCloseを実行しない)
                    '-----------------------------------------------------------------------------
                    m_Com01.RollBack()
                    AlreadyBegin = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 支払時一括消費税伝票削除処理（外部呼び出し用）
    ''' </summary>
    ''' <param name="PI_CanCommit">この関数の中でコミットを実施するか否か</param>
    ''' <param name="PI_MntYmd">(I)メンテナンス年月日</param>
    ''' <param name="PI_NeedSirskLock">[IN]仕入先マスタ更新時ロックの必要可否(初期設定:必要)</param>
    ''' <returns>0:OK、-255:NG、-100:他処理から更新、-150:対象データが削除済み</returns>
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, _
                                              ByVal PI_MntYmd As String, _
                                              ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, _
                                              Optional ByVal PI_NeedSirskLock As Boolean = True) As Integer

        ' Uses the same return codes as DeleteOneDenpyo: -255 unless a lock reports -100 or -150
        ' or every step succeeds.
        Dim RtnCode As Integer = -255
        Dim iRet As Integer
        Dim AlreadyBegin As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Only the slip with DEN_NO 999999999 is accepted. Ordinary slips are rejected here
            ' before any transaction starts.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = _
                    "通常伝票の削除処理をこの関数で行うことはできません。" & vbNewLine & _
                    "DeleteOneDenpyo関数の方を利用してください。" & vbNewLine & _
                    "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                    "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine
                PO_ErrMsg = PO_ErrMsg & vbNewLine & "<CLS_D31_Sir.DeleteOneDenpyo_IkkatuZei関数>"

                Exit Try
            End If

            '------------------------------------------------------------------
            '入力可能日付チェック（伝票日付）
            '------------------------------------------------------------------
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' Same inclusive date window as in DeleteOneDenpyo; a blank bound is not applied.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = _
                        "伝票日付には、入力可能年月日自(" & _
                        Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                        ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = _
                        "伝票日付には、入力可能年月日至(" & _
                        Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                        ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------------------
            'トランザクション開始
            '-----------------------------------------------------------------------------
            If PI_CanCommit Then
                ' As in DeleteOneDenpyo, a transaction is begun only when PI_CanCommit is True,
                ' and AlreadyBegin is set only after that start succeeds.
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                AlreadyBegin = True
            End If

            '-----------------------------------------------------------------------------
            '仕入データへのロック処理
            '-----------------------------------------------------------------------------
            '仕入先マスタ
            If PI_NeedSirskLock Then
                ' PI_NeedSirskLock False skips the supplier lock, so the supplier's counter is not
                ' checked at all. No order header is locked or updated anywhere in this routine.
                iRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, _
                                      PI_HdStruct.SIRSK_CD, _
                                      PO_ErrMsg, _
                                      PI_HdStruct.CNTER_Sir)
                Select Case iRet
                    Case -150, -100
                        RtnCode = iRet
                        Exit Try
                    Case 0
                        '処理なし
                    Case Else
                        Exit Try
                End Select
            End If
            '仕入ヘッダデータ
            iRet = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, _
                                   PO_ErrMsg, _
                                   PI_HdStruct.CNTER)
            ' The slip header lock runs whatever PI_NeedSirskLock is, so a changed or deleted slip
            ' still returns -100 or -150 before anything is logged or deleted.
            Select Case iRet
                Case -150, -100
                    RtnCode = iRet
                    Exit Try
                Case 0
                    '処理なし
                Case Else
                    Exit Try
            End Select

            '-----------------------------------------------------------------------------
            '仕入ヘッダログファイル追加
            '-----------------------------------------------------------------------------
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' Logged before deletion with only the keys passed, exactly as in DeleteOneDenpyo.
                iRet = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                              PI_HdStruct.DATA_NO, _
                                              genmLogKbn.Delete, _
                                              PI_MntYmd, _
                                              PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
                '仕入ボディログファイル追加
                iRet = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.DATA_NO, _
                                                  genmLogKbn.Delete, _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------------------
            '仕入データの削除処理
            '-----------------------------------------------------------------------------
            '仕入ボディデータの削除
            '仕入ヘッダデータの削除
            iRet = Delete_D31_SIR_HD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg)
            ' This routine deletes only the header, body, R21, R22, R24, D36 and R23 rows. It does
            ' no order-detail flag update, so PI_HdStruct.Bd is not read here.
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg, _
                                     -1)
            If iRet <> 0 Then
                Exit Try
            End If

            ' True is passed here and in the next two deletes, where DeleteOneDenpyo passes False.
            iRet = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     True, _
                                     PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, _
                                   True, _
                                   PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If
            iRet = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        True, _
                                        PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, _
                                       PI_HdStruct.DATA_NO, _
                                       PO_ErrMsg, _
                                       -1)
            If iRet <> 0 Then
                Exit Try
            End If
            ' Last delete; any failure from here back leaves RtnCode at -255 and rolls back when
            ' the transaction is owned here.
            iRet = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------------
            'コミット(Finallyで設定されるトランザクション数も更新するため、ここでは下のCloseを実行しない)
            '-----------------------------------------------------------------------------
            If PI_CanCommit Then
                ' Commit clears AlreadyBegin so that the Finally does not roll back; the following
                ' RtnCode = 0 is reached only after every step returned 0.
                m_Com01.Commit()
                AlreadyBegin = False
            End If

            RtnCode = 0

        Catch ex As Exception
            ' Same message construction as in DeleteOneDenpyo; RtnCode stays -255.
            Dim PosInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        PosInfo.GetMethod.ReflectedType.ToString & vbNewLine & PosInfo.GetMethod.Name

        Finally
            ' Rolls back only a transaction begun here and not yet committed, on any exit path.
            If PI_CanCommit Then
                If AlreadyBegin Then
                    '-----------------------------------------------------------------------------
                    'ロールバック(Finallyで設定されるトランザクション数も更新するため、ここでは下のCloseを実行しない)
                    '-----------------------------------------------------------------------------
                    m_Com01.RollBack()
                    AlreadyBegin = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

#End Region

#Region "更新用データ整理関数"

    ''' <summary>
    ''' 発注書データヘッダ更新用構造体作成処理
    ''' </summary>
    ''' <param name="PI_DenpyoSyori">[IN]処理内容(登録、更新、削除)</param>
    ''' <param name="PI_HdStruct">[IN]仕入データ情報</param>
    ''' <param name="PO_HtuUpdList">[OUT]発注書データ更新用構造体</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>処理プーリング(0:OK、-255:NG、-100:更新エラー)</returns>
    Private Function MakeHtuUpdList(ByVal PI_DenpyoSyori As enmKouSiji, _
                                    ByRef PI_HdStruct As gtypSirHd, _
                                    ByRef PO_HtuUpdList As List(Of typHtuUpd), _
                                    ByRef PO_ErrMsg As String) As Integer
        ' -255 stands for an inconsistent order reference or an exception, -100 only for
        ' conflicting counters on one order header, and 0 for a completed list.
        Dim RtnCode As Integer = -255
        Dim wkHtuUpd As New typHtuUpd

        Try
            PO_ErrMsg = ""
            ' Cleared first, so the list reflects only this slip even when the caller reuses it.
            ' On an error exit it may hold a partly built list.
            PO_HtuUpdList.Clear()

            '----------------------------------------------------------------------------------
            '仕入支払ヘッダ部情報の設定
            '----------------------------------------------------------------------------------
            If PI_HdStruct.HDATA_NO <> 0 And Trim(PI_HdStruct.HTU_NO) <> "" Then
                ' The slip header's own order reference is added first, with the header's
                ' CNTER_Htu. HDATA_NO and HTU_NO must be both set or both empty; either one alone
                ' is reported at the Else as inconsistent, returning -255.
                wkHtuUpd.Initialize()
                wkHtuUpd.HDATA_NO = PI_HdStruct.HDATA_NO
                wkHtuUpd.CNTER = PI_HdStruct.CNTER_Htu
                PO_HtuUpdList.Add(wkHtuUpd)

            ElseIf PI_HdStruct.HDATA_NO = 0 And Trim(PI_HdStruct.HTU_NO) = "" Then
                '処理なし
            Else
                PO_ErrMsg = _
                    "仕入ヘッダ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                    "（PI_HdStruct.HDATA_NO = " & PI_HdStruct.HDATA_NO & _
                    "、PI_HdStruct.HTU_NO = '" & PI_HdStruct.HTU_NO & "'）" & vbNewLine
                PO_ErrMsg = PO_ErrMsg & vbNewLine & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                Exit Try
            End If

            '------------------------------------------------------------
            '仕入ボディのヘッダデータNO・仕入明細SEQの設定
            '------------------------------------------------------------
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                Dim NeedAdd As Boolean = False
                ' Which body rows count depends on the operation. Add takes only rows marked Add,
                ' and Upd takes rows marked Del, Add or Upd and ignores any other marking. Every
                ' other operation, including the Del passed by DeleteOneDenpyo, takes all rows.
                Select Case PI_DenpyoSyori
                    Case enmKouSiji.Add
                        If PI_HdStruct.Bd(i).KousinSiji = enmKouSiji.Add Then
                            NeedAdd = True
                        End If
                    Case enmKouSiji.Upd
                        Select Case PI_HdStruct.Bd(i).KousinSiji
                            Case enmKouSiji.Del, enmKouSiji.Add, enmKouSiji.Upd
                                NeedAdd = True
                        End Select
                    Case Else
                        NeedAdd = True
                End Select

                If NeedAdd Then
                    ' A counted row must carry all three order references, HDATA_NO, HTU_NO and
                    ' HMEI_SEQ, or none of them. A row with none is ignored, and a partial set is
                    ' an error returning -255.
                    If PI_HdStruct.Bd(i).HDATA_NO <> 0 And Trim(PI_HdStruct.Bd(i).HTU_NO) <> "" And PI_HdStruct.Bd(i).HMEI_SEQ <> 0 Then

                        Dim IdxHtuUpdList As Integer = -1
                        Dim IdxHMEI_SEQ As Integer = -1

                        '------------------------------------------------------------
                        '発注書データを読み込む
                        '------------------------------------------------------------
                        '既存データを参照
                        For j As Integer = 0 To PO_HtuUpdList.Count - 1
                            ' A linear search by HDATA_NO groups every reference to the same order
                            ' header into one entry, including the entry the slip header added.
                            If PO_HtuUpdList(j).HDATA_NO = PI_HdStruct.Bd(i).HDATA_NO Then
                                IdxHtuUpdList = j
                                Exit For
                            End If
                        Next j

                        If IdxHtuUpdList = -1 Then
                            '発注書ヘッダデータを追加
                            wkHtuUpd.Initialize()
                            wkHtuUpd.HDATA_NO = PI_HdStruct.Bd(i).HDATA_NO
                            wkHtuUpd.CNTER = PI_HdStruct.Bd(i).CNTER_Htu
                            PO_HtuUpdList.Add(wkHtuUpd)
                            IdxHtuUpdList = PO_HtuUpdList.Count - 1
                        Else
                            ' All references to one order header must carry the same counter,
                            ' because that header is locked once with the counter stored here.
                            ' Example: if the header added entry 5 with counter 3, a body row for
                            ' 5 with counter 4 returns -100.
                            If PO_HtuUpdList(IdxHtuUpdList).CNTER <> PI_HdStruct.Bd(i).CNTER_Htu Then
                                RtnCode = -100
                                PO_ErrMsg = _
                                    "対象の発注データに対して、他処理から更新処理が行われています。" & vbNewLine & _
                                    "(発注データヘッダ　データNo[" & PI_HdStruct.Bd(i).HDATA_NO & "])"
                                Exit Try
                            End If
                        End If

                        '------------------------------------------------------------
                        '発注書データＳＥＱが存在するかチェックする
                        '------------------------------------------------------------
                        For j As Integer = 0 To PO_HtuUpdList(IdxHtuUpdList).HMEI_SEQ.Count - 1
                            ' Searches only the sequences already gathered under this order
                            ' header, so the same HMEI_SEQ under different headers is allowed.
                            If PO_HtuUpdList(IdxHtuUpdList).HMEI_SEQ.Item(j) = PI_HdStruct.Bd(i).HMEI_SEQ Then
                                IdxHMEI_SEQ = j
                                Exit For
                            End If
                        Next j

                        ' Each order-detail sequence may appear once per order header among the
                        ' counted rows. Example: rows (5,1), (5,2) and (7,1) build entry 5 with
                        ' [1,2] and entry 7 with [1]. A second (5,1) row is rejected, returning
                        ' -255.
                        If IdxHMEI_SEQ = -1 Then
                            '指定したＳＥＱは存在しないため、追加する
                            PO_HtuUpdList(IdxHtuUpdList).HMEI_SEQ.Add( _
                                PI_HdStruct.Bd(i).HMEI_SEQ)
                            IdxHMEI_SEQ = PO_HtuUpdList(IdxHtuUpdList).HMEI_SEQ.Count - 1
                        Else
                            PO_ErrMsg = _
                                "仕入ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                                "更新指示がSkipでない行で同一の発注明細SEQを設定している行が複数あります。" & vbNewLine & _
                                "（HDATA_NO = " & PI_HdStruct.Bd(i).HDATA_NO & "、" & vbNewLine & _
                                "  HMEI_SEQ = " & PI_HdStruct.Bd(i).HMEI_SEQ & "）" & vbNewLine
                            PO_ErrMsg = PO_ErrMsg & vbNewLine & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                            Exit Try
                        End If

                    ElseIf PI_HdStruct.Bd(i).HDATA_NO = 0 And _
                           Trim(PI_HdStruct.Bd(i).HTU_NO) = "" And _
                           PI_HdStruct.Bd(i).HMEI_SEQ = 0 Then
                        '処理なし
                    Else
                        PO_ErrMsg = _
                            "仕入ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                            "（PI_HdStruct.Bd(" & i & ").HDATA_NO = " & PI_HdStruct.Bd(i).HDATA_NO & "、" & vbNewLine & _
                            "  PI_HdStruct.Bd(" & i & ").HTU_NO = '" & PI_HdStruct.Bd(i).HTU_NO & "、" & vbNewLine & _
                            "  PI_HdStruct.Bd(" & i & ").HMEI_SEQ = " & PI_HdStruct.Bd(i).HMEI_SEQ & "）" & vbNewLine
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                        Exit Try
                    End If
                End If
            Next i

            RtnCode = 0

        Catch ex As Exception
            ' Same message construction as the delete routines. RtnCode stays -255 even if -100
            ' had not yet been set.
            Dim PosInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        PosInfo.GetMethod.ReflectedType.ToString & vbNewLine & PosInfo.GetMethod.Name

        End Try

        Return RtnCode
    End Function

#End Region

End Class
