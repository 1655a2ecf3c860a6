' Deletes one sales slip and every related record inside a database transaction, with one variant
' for ordinary slips and one for the slip whose DEN_NO is 999999999, the billing-time bulk
' consumption-tax slip; each variant refuses the other kind up front. Both check the slip date
' against the FK01 input range, optionally open a transaction, lock the customer master and the
' sales header with the counters carried in PI_HdStruct, write delete-log rows when gunyRIREKI_KBN
' is Yes, update M32_TOKSK and then delete the related tables one after another. Before that, the
' ordinary variant calls MakeJyuUpdList to collect the linked order headers, then locks and
' updates each of them and resets the order-detail shipping flags. Every step leaves early through
' PROC_EXIT, and the Finally block rolls back any transaction the method began but did not commit.
' The result is 0 on success, -100 or -150 when MakeJyuUpdList or a lock step reports them, and
' -255 otherwise, with the text in PO_ErrMsg.
Partial Public Class CLS_D11_Uri

    '------------------------------------------------------
    '各クラス変数宣言
    '------------------------------------------------------

    '------------------------------------------------------
    'DeleteOneDenpyo
    '機能：売上伝票1件を削除する
    '　　　（後の関数呼び出し、伝票表示・印字用のSELECT処理実行で最新の"状態"に更新されるよう、
    '　　　　インスタンス変数にはすべて反映させておくこと）
    '引数：PI_HdStruct  ：売上伝票のヘッダ情報を格納した構造体
    '                     関数内では内容を参照するのみで値は変更しない
    '　　　PI_MntYmd    ：保守年月日（年月日10桁（YYYY/MM/DD形式）または空文字(CalenderDay()で取得))
    '　　　PI_CanCommit ：True（この関数内でトランザクション処理を行う場合にTrue）
    '　　　PO_ErrMsg    ：エラーメッセージ
    '戻値：-255（その他エラー）
    '　　　0（削除成功）
    '　　　-100（同時更新チェックエラー/ロックエラー）、
    '　　　-150（対象レコードが存在しない）
    'PI_AutoUpdate_JyuSyukkaFl ：（省略可．省略時はTrueとしてのみ動く）
    '           True  ：受注データの出荷状況フラグを更新する
    '           False ：受注データの出荷状況フラグを更新しない
    '備考：１）削除対象は以下の全て
    '           売上ヘッダデータ、売上ボディデータ、受注出荷データ、
    '           入金相殺テーブル、請求残高テーブル、入金前相殺テーブル
    '           在庫引当テーブル、請求時消費税デ－タテーブル、
    '           赤伝取消テーブル、返品テーブル
    '           品物追跡テーブル、配送データ、
    '　　　　　会社・請求先(M32_TOKSK)のTorihikiOK_DTM 2020/05/01 MOD
    '        ２）PI_HdStruct.DEN_NO = 999999999（一括消費税伝票）の場合は
    '           この関数で処理を行わず、必ず以下の関数で処理を行うこと
    '　　　　　DeleteOneDenpyo_IkkatuZei関数
    '　　　３）ロックチェックは以下を対象とする
    '           M32_TOKSK（得意先マスタ）
    '           D11_URI_HD
    '           D06_JYU_HD ※PI_HdStruct内に存在する受注データ
    '------------------------------------------------------
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypUriHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer

        ' Starts at -255, so any exit before the success assignment returns the generic failure
        ' code, exceptions included; only -100 and -150 are ever copied in explicitly.
        Dim iRetVal As Integer = -255
        Dim iRet As Integer
        ' True only between a successful BeginTrans and the Commit. The Finally block uses it to
        ' decide whether to roll back, so it stays False whenever PI_CanCommit is False and the
        ' caller owns the transaction.
        Dim bTran As Boolean = False

        ' Filled by MakeJyuUpdList with one entry per distinct order header (JDATA_NO), each with
        ' the counter to check when that header is locked.
        Dim typJyuUpdList As New List(Of typJyuUpd)

        Try

            PO_ErrMsg = ""

            Const cst_newLine2 As String = vbNewLine & vbNewLine
            Const cst_newLine As String = vbNewLine

            '引数チェック(PI_HdStruct.DEN_NO＝999999999の場合のエラーをPO_ErrMsgにセットする)
            If PI_HdStruct.DEN_NO = 999999999 Then
                ' The bulk consumption-tax slip has no order or shipment side to unwind and goes
                ' through DeleteOneDenpyo_IkkatuZei instead; rejecting it here returns -255 before
                ' any lock or transaction.
                PO_ErrMsg = "請求時一括消費税伝票の削除処理をこの関数で行うことはできません。" & cst_newLine & _
                            "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。" & cst_newLine & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & cst_newLine2 & _
                            "<CLS_D11_Uri.DeleteOneDenpyo関数>"
                GoTo PROC_EXIT
            End If

            '入力制限チェック 2020/02/04 ADD
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                ' An empty or blank bound turns off that side of the check. A slip dated outside
                ' the allowed input range cannot be deleted, and because nothing has been touched
                ' yet, no rollback is involved.
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                GoTo PROC_EXIT
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                GoTo PROC_EXIT
            End If

            '各更新実行用のLOCK、削除、更新ロジックに渡すための情報を設定
            iRet = MakeJyuUpdList(enmKouSiji.Del, PI_HdStruct, typJyuUpdList, PO_ErrMsg)
            ' MakeJyuUpdList is called with Del, so it considers every body row. It returns -100
            ' when rows point at the same order header with different counters; any other nonzero
            ' result keeps -255.
            If iRet <> 0 Then
                If iRet = -100 Then iRetVal = -100
                GoTo PROC_EXIT
            End If

            'Tran開始
            If PI_CanCommit = True Then

                ' This method owns the transaction only when PI_CanCommit is True. Otherwise the
                ' work runs in whatever transaction state the caller set up, and after a nonzero
                ' result any steps already done are left for the caller to undo.
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                bTran = True

            End If

            'updateする受注レコードのLOCK、D06_JYU_HDの更新
            For iLoop As Integer = 0 To typJyuUpdList.Count - 1
                With typJyuUpdList(iLoop)
                    ' Locks each collected order header with the counter read when the slip was
                    ' loaded, so a concurrent change to the order yields -100 before anything is
                    ' deleted.
                    iRet = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg, .CNTER)
                End With
                ' A missing order header (-150) does not stop the deletion: there is nothing to
                ' update, and the loop moves to the next entry without calling Update_D06_JYU_HD.
                If iRet = -150 Then
                    '対象レコードが存在しない場合は更新しない
                ElseIf iRet = -100 Then
                    iRetVal = iRet
                    GoTo PROC_EXIT
                ElseIf iRet <> 0 Then
                    GoTo PROC_EXIT
                Else
                    With typJyuUpdList(iLoop)
                        ' Each header is updated right after its own lock succeeds, so headers are
                        ' locked and updated one at a time in list order.
                        iRet = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg)
                    End With
                    If iRet <> enmUpdRet.OK Then
                        GoTo PROC_EXIT
                    End If
                End If
            Next

            'M32_TOKSK(得意先マスタ）のロック
            '以下の場合は、TorihikiOK_DTM列に値が設定されている
            If PI_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi AndAlso PI_HdStruct.SIME_TYPE = FKDef.genmSimeType.Tuki Then
                ' SIME_YMD is passed only for a posted slip (KEIJO_FL Sumi) with monthly closing
                ' (SIME_TYPE Tuki), the case in which TorihikiOK_DTM holds a value; every other
                ' combination passes an empty string. The third argument is fixed at True here,
                ' unlike in the bulk-tax variant.
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, PI_HdStruct.CNTER_Tok, PI_HdStruct.SIME_YMD) 'TorihikiOK_DTMに変更が生じたので"CNTER_Tok"にする 2020/05/01 MOD
            Else
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, PI_HdStruct.CNTER_Tok, "") 'TorihikiOK_DTMに変更が生じたので"CNTER_Tok"にする 2020/05/01 MOD
            End If
            ' Unlike the order-header lock, a missing customer row (-150) stops the deletion; it
            ' is returned to the caller just as -100 is.
            If iRet = -150 OrElse iRet = -100 Then
                iRetVal = iRet
                GoTo PROC_EXIT
            ElseIf iRet <> enmUpdRet.OK Then
                GoTo PROC_EXIT
            End If

            'D11_URI_HDのロック
            iRet = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, _
                                   PO_ErrMsg, _
                                   PI_HdStruct.CNTER)
            ' The sales header is locked after the customer. A counter mismatch returns -100, and
            ' a header that is already gone returns -150.
            If iRet = -150 OrElse iRet = -100 Then
                iRetVal = iRet
                GoTo PROC_EXIT
            ElseIf iRet <> enmUpdRet.OK Then
                GoTo PROC_EXIT
            End If

            '売上履歴ヘッダー（DR11_URI_HD_LOG）の生成 2019/12/13
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' The log rows are written before the deletes below, while the header and body
                ' rows for this KAISYA_CD and DATA_NO still exist. They are tagged with the Delete
                ' log kind and PI_MntYmd.
                iRet = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                              PI_HdStruct.DATA_NO, _
                                              FKDef.genmLogKbn.Delete, _
                                              PI_MntYmd, _
                                              PO_ErrMsg)
                If iRet <> enmInsRet.OK Then
                    GoTo PROC_EXIT
                End If
            End If

            '売上履歴ボディー（DR12_URI_BD_LOG）の生成 2019/12/13
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRet = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.DATA_NO, _
                                                  FKDef.genmLogKbn.Delete, _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                If iRet <> enmInsRet.OK Then
                    GoTo PROC_EXIT
                End If
            End If

            'D07_JYU_BDの出荷状況フラグの更新
            If PI_AutoUpdate_JyuSyukkaFl = True Then
                ' Runs only when PI_AutoUpdate_JyuSyukkaFl is True; with False, the caller has to
                ' set the order-detail shipping flags itself.
                For iUriBdLoop As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    ' Rows with a JMEI_SEQ of 0 are not linked to an order detail and are skipped.
                    If PI_HdStruct.Bd(iUriBdLoop).JMEI_SEQ > 0 Then

                        '取込み済みデータと手入力データが混在している場合も、この値でOK
                        '（D07_JYU_BD.SYUKKA_FLはD06_JYU_HD絡みでないと更新されないため、
                        'この関数を呼ぶ時にPI_HdStruct.Bd(iUriBdLoop)で指定する値はD08_JYU_SYUKKAの集計結果で正しい）
                        Dim reSyukkaFl As FKDef.genmSyukkaFl
                        With PI_HdStruct.Bd(iUriBdLoop)
                            ' The flag comes from the count and quantity fields already in the
                            ' body row. For example, with JyuSur 10 and SyukkaCnt_Other 2,
                            ' SyukkaSur_Other 10 gives All and SyukkaSur_Other 6 gives Itibu;
                            ' SyukkaCnt_Other 0 gives Mi whatever the quantities are.
                            If .SyukkaCnt_Other > 0 Then
                                If .SyukkaSur_Other >= .JyuSur Then
                                    reSyukkaFl = FKDef.genmSyukkaFl.All
                                Else
                                    reSyukkaFl = FKDef.genmSyukkaFl.Itibu
                                End If
                            Else
                                reSyukkaFl = FKDef.genmSyukkaFl.Mi
                            End If
                        End With

                        With PI_HdStruct.Bd(iUriBdLoop)
                            ' Each linked order-detail row gets the recomputed flag and PI_MntYmd.
                            ' The first failure ends the loop, and the Finally block rolls back if
                            ' this method opened the transaction.
                            iRet = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                                     .JDATA_NO, _
                                                     .JMEI_SEQ, _
                                                     reSyukkaFl, _
                                                     PI_MntYmd, _
                                                     PO_ErrMsg)
                            If iRet <> enmUpdRet.OK Then
                                GoTo PROC_EXIT
                            End If
                        End With

                    End If
                Next
            Else
                '呼び出し元で必要であれば自前で
            End If

            '請求締済情報更新（M32_TOKSK）
            iRet = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.TOKSK_CD, _
                                               PI_HdStruct.SIME_YMD, _
                                               PI_MntYmd, _
                                               PO_ErrMsg)
            ' The customer update receives only TOKSK_CD, SIME_YMD and PI_MntYmd. It runs after
            ' the customer row was locked above and before any delete.
            If iRet <> enmUpdRet.OK Then
                GoTo PROC_EXIT
            End If

            'D11_URI_HDの削除
            iRet = Delete_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg)
            ' From here on, every delete is keyed by KAISYA_CD and DATA_NO from PI_HdStruct. Each
            ' delete must return enmDelRet.OK, or the whole deletion is abandoned at that point.
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D12_URI_BDの削除
            iRet = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg, -1)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D08_JYU_SYUKKAの削除
            iRet = Delete_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, _
                                         PI_HdStruct.DATA_NO, _
                                         PO_ErrMsg, -1)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'R11_URINYUKNの削除
            iRet = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                       PI_HdStruct.DATA_NO, False, _
                                       PO_ErrMsg)
            ' R11, R12 and R14 receive False as their third argument here, while
            ' DeleteOneDenpyo_IkkatuZei passes True for the same calls.
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If
            'R12_SEIQの削除
            iRet = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, False, _
                                   PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If
            'R14_URINYUKNMAEの削除
            iRet = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, False, _
                                          PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If
            'R31_SOUKO_HIN_Uriの削除（DenNo指定を省略なので伝票単位での削除）
            iRet = Delete_R31_SOUKO_HIN_Uri(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If
            'R31_SOUKO_HIN_Henkyakの削除（DenNo指定を省略なので伝票単位での削除）
            iRet = Delete_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, 0, _
                                                PI_HdStruct.DATA_NO, _
                                                PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D16_URI_KESIの削除
            iRet = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, _
                                       PI_HdStruct.DATA_NO, _
                                       PO_ErrMsg, -1)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D13_URI_HENKYAKの削除
            iRet = Delete_D13_URI_HENKYAK(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, -1, -1)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'R32_HIN_TUISEKIの削除
            iRet = Delete_R32_HIN_TUISEKI(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, -1, -1)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            '取込み済み請求時消費税データテーブル（R13_KAISYU_YOTEI）削除
            iRet = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, _
                                           PI_HdStruct.DATA_NO, _
                                           PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D91_HAISO削除  2019/12/19
            iRet = Delete_D91_HAISO(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' D91_HAISO is the last table removed; the transaction is committed only after it
            ' succeeds.
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            If PI_CanCommit = True Then
                ' bTran is cleared after the Commit so the Finally block does not roll back the
                ' committed work.
                m_Com01.Commit()
                bTran = False
            End If

            ' Reached only when every step above has succeeded.
            iRetVal = 0

            'エラー時の処理
PROC_EXIT:
        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with this class and
            ' method name after the exception text; iRetVal stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = (ex.Message + ControlChars.CrLf) + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + sf.GetMethod().Name
        Finally
            ' Runs on every exit, including GoTo PROC_EXIT and exceptions. bTran is still True
            ' only when a transaction was begun here and not committed, so any partial deletes are
            ' rolled back.
            If PI_CanCommit = True Then
                If bTran = True Then
                    m_Com01.RollBack()
                    bTran = False
                End If
            End If

        End Try

        Return iRetVal

    End Function

    '------------------------------------------------------
    'DeleteOneDenpyo_IkkatuZei
    '機能：請求時一括消費税伝票1件を削除する
    '　　　（後の関数呼び出し、伝票表示・印字用のSELECT処理実行で最新の"状態"に更新されるよう、
    '　　　　インスタンス変数にはすべて反映させておくこと）
    '引数：PI_HdStruct        ：売上伝票のヘッダ情報を格納した構造体
    '　　　　　　　　　　　　　関数内では内容を参照するのみで値は変更しない
    '　　　PI_MntYmd          ：保守年月日（年月日10桁（YYYY/MM/DD形式）または空文字(CalenderDay()で取得))
    '　　　PI_CanCommit       ：True（この関数内でトランザクション処理を行う場合にTrue）
    '　　　PO_ErrMsg          ：エラーメッセージ
    '　　　PI_NeedTokskLock   ：得意先ロック要否
    '戻値：-255（その他エラー）
    '　　　0（削除成功）
    '　　　-100（同時更新チェックエラー/ロックエラー）、
    '　　　-150（対象レコードが存在しない）
    '備考：１）一括消費税データの場合、以下を実施しない
    '　　　　　元請求伝票のD06_JYU_HD、D07_JYU_BD、D08_JYU_SYUKKA
    '　　　２）削除対象は以下のとおり
    '　　　　　D11_URI_HD、D12_URI_BD、
    '             D16_URI_KESI、R11_URINYUKN、R12_SEIQ、R14_URINYUKNMAE、R13_KAISYU_YOTEI、
    '           　会社・請求先(M32_TOKSK)のTorihikiOK_DTM ※請求伝票の場合 2020/05/01 MOD
    'PI_NeedTokskLock    ：（省略可．省略時はTrueとしてのみ動く）得意先ロック要否
    '                 True  ：得意先のロックを行う 
    '                 False ：得意先のロックを行わない 
    '           呼び出し元で既に強制ロックを掛けている場合にFalseとする
    '------------------------------------------------------
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, _
                                              ByVal PI_MntYmd As String, _
                                              ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, _
                                              Optional ByVal PI_NeedTokskLock As Boolean = True) As Integer

        ' As in DeleteOneDenpyo, -255 is kept unless a lock step reports -100 or -150 or every
        ' step succeeds.
        Dim iRetVal As Integer = -255
        Dim iRet As Integer
        Dim bTran As Boolean = False

        Try

            PO_ErrMsg = ""

            Const cst_newLine2 As String = vbNewLine & vbNewLine
            Const cst_newLine As String = vbNewLine

            '引数チェック(PI_HdStruct.DEN_NO≠999999999の場合のエラーをPO_ErrMsgにセットする)
            If PI_HdStruct.DEN_NO <> 999999999 Then
                ' Only the bulk consumption-tax slip (DEN_NO 999999999) is accepted here; ordinary
                ' slips are refused before any lock is taken.
                PO_ErrMsg = "通常伝票の削除処理をこの関数で行うことはできません。" & cst_newLine & _
                            "DeleteOneDenpyo関数の方を利用してください。" & cst_newLine & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & cst_newLine2 & _
                            "<CLS_D11_Uri.DeleteOneDenpyo_IkkatuZei関数>"
                GoTo PROC_EXIT
            End If

            '入力制限チェック 2020/02/04 ADD
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                GoTo PROC_EXIT
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                GoTo PROC_EXIT
            End If

            'Tran開始
            If PI_CanCommit = True Then

                ' There is no MakeJyuUpdList call or order-header locking in this variant.
                ' D06_JYU_HD, D07_JYU_BD and D08_JYU_SYUKKA are left untouched, so the transaction
                ' begins straight after the date checks.
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                bTran = True

            End If

            'M32_TOKSK(得意先マスタ）のロック
            '以下の場合は、TorihikiOK_DTM列に値が設定されている
            If PI_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi AndAlso PI_HdStruct.SIME_TYPE = FKDef.genmSimeType.Tuki Then
                ' PI_NeedTokskLock is passed where the ordinary variant passes True, so a caller
                ' that already holds a forced lock on the customer can skip taking it again. The
                ' SIME_YMD rule is the same as for ordinary slips.
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_NeedTokskLock, PO_ErrMsg, PI_HdStruct.CNTER_Tok, PI_HdStruct.SIME_YMD)
            Else
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_NeedTokskLock, PO_ErrMsg, PI_HdStruct.CNTER_Tok, "")
            End If
            ' Both -150 and -100 from the customer lock are returned as they are, and the header
            ' lock below handles them the same way.
            If iRet = -150 OrElse iRet = -100 Then
                iRetVal = iRet
                GoTo PROC_EXIT
            ElseIf iRet <> enmUpdRet.OK Then
                GoTo PROC_EXIT
            End If

            'D11_URI_HDのロック
            iRet = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, _
                                   PO_ErrMsg, _
                                   PI_HdStruct.CNTER)
            If iRet = -150 OrElse iRet = -100 Then
                iRetVal = iRet
                GoTo PROC_EXIT
            ElseIf iRet <> enmUpdRet.OK Then
                GoTo PROC_EXIT
            End If

            '売上履歴ヘッダー（DR11_URI_HD_LOG）の生成 2019/12/13
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' As in the ordinary variant, the delete log is written while the slip rows still
                ' exist.
                iRet = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                              PI_HdStruct.DATA_NO, _
                                              FKDef.genmLogKbn.Delete, _
                                              PI_MntYmd, _
                                              PO_ErrMsg)
                If iRet <> enmInsRet.OK Then
                    GoTo PROC_EXIT
                End If
            End If

            '売上履歴ボディー（DR12_URI_BD_LOG）の生成 2019/12/13
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRet = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.DATA_NO, _
                                                  FKDef.genmLogKbn.Delete, _
                                                  PI_MntYmd, _
                                                  PO_ErrMsg)
                If iRet <> enmInsRet.OK Then
                    GoTo PROC_EXIT
                End If
            End If

            '請求締済情報更新（M32_TOKSK）
            iRet = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.TOKSK_CD, _
                                               PI_HdStruct.SIME_YMD, _
                                               PI_MntYmd, _
                                               PO_ErrMsg)
            ' The customer update is the same as in the ordinary variant and comes before the
            ' first delete.
            If iRet <> enmUpdRet.OK Then
                GoTo PROC_EXIT
            End If

            'D11_URI_HDの削除
            iRet = Delete_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D12_URI_BDの削除
            iRet = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, _
                                     PI_HdStruct.DATA_NO, _
                                     PO_ErrMsg, -1)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'R11_URINYUKNの削除
            iRet = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                       PI_HdStruct.DATA_NO, True, _
                                       PO_ErrMsg)
            ' R11, R12 and R14 receive True as their third argument here, where DeleteOneDenpyo
            ' passes False.
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If
            'R12_SEIQの削除
            iRet = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                   PI_HdStruct.DATA_NO, True, _
                                   PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If
            'R14_URINYUKNMAEの削除
            iRet = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, True, _
                                          PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            'D16_URI_KESIの削除
            iRet = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, _
                                       PI_HdStruct.DATA_NO, _
                                       PO_ErrMsg, -1)
            ' D16 and R13 are deleted by both variants. D08, R31, D13, R32 and D91 are deleted
            ' only for ordinary slips.
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            '取込み済み請求時消費税データテーブル（R13_KAISYU_YOTEI）削除
            iRet = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, _
                                           PI_HdStruct.DATA_NO, _
                                           PO_ErrMsg)
            If iRet <> enmDelRet.OK Then
                GoTo PROC_EXIT
            End If

            ' bTran is cleared after the Commit so the Finally block leaves the committed work
            ' alone.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                bTran = False
            End If

            iRetVal = 0

            'エラー時の処理
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message ends with this method's class and name; the return value stays -255.
            PO_ErrMsg = (ex.Message + ControlChars.CrLf) + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + sf.GetMethod().Name
        Finally
            ' Rolls back only a transaction this method began and did not commit, whatever path
            ' led here.
            If PI_CanCommit = True Then
                If bTran = True Then
                    m_Com01.RollBack()
                    bTran = False
                End If
            End If

        End Try

        Return iRetVal

    End Function

    '------------------------------------------------------
    'MakeJyuUpdList
    '機能：Update等実施時に必要となる条件（関係する受注データのペア）のリストを作成する
    '備考：消費税出荷一括データは含めないことに注意
    'PI_DenpyoSyori ：処理区分（以下のいずれか）
    '           enmKouSiji.Add
    '           enmKouSiji.Upd
    '           enmKouSiji.Del
    '           （上記以外が指定された場合は条件でなしとして全ての売上部を対象とする）
    'PI_HdStruct    ：売上ヘッダ構造体
    'PO_JyuUpdList  ：受注データのペア（構造体typJyuUpd）
    'PO_ErrMsg        ：エラーメッセージ 
    '戻値：-255（その他エラー）
    '　　　0（正常）         
    '　　　-100（同時更新チェックエラー）
    '------------------------------------------------------
    Private Function MakeJyuUpdList(ByVal PI_DenpyoSyori As enmKouSiji, _
                                    ByRef PI_HdStruct As gtypUriHd, _
                                    ByRef PO_JyuUpdList As List(Of typJyuUpd), _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255. Only the counter-mismatch path sets -100, and only full success sets 0.
        Dim iRet As Integer = -255

        ' One work variable is reused for every entry and reset with Initialize before each one is
        ' filled, so no field values carry over from the previous entry.
        Dim wkJyuUpd As New typJyuUpd

        Try

            PO_ErrMsg = ""

            ' The list is cleared first, so entries from an earlier call on the same list never
            ' survive.
            PO_JyuUpdList.Clear()


            '基本の受注NOをセット
            If PI_HdStruct.JDATA_NO <> 0 And Trim(PI_HdStruct.JYU_NO) <> "" Then
                ' The header's own order link is added first, with the header's CNTER_Jyu.
                ' JDATA_NO and JYU_NO must be both set or both empty, and a header with neither
                ' contributes no entry.
                wkJyuUpd.Initialize()
                wkJyuUpd.JDATA_NO = PI_HdStruct.JDATA_NO
                wkJyuUpd.CNTER = PI_HdStruct.CNTER_Jyu
                PO_JyuUpdList.Add(wkJyuUpd)
            ElseIf PI_HdStruct.JDATA_NO = 0 And Trim(PI_HdStruct.JYU_NO) = "" Then
            Else
                ' A header with one key set but not the other is inconsistent, and the function
                ' ends with -255.
                PO_ErrMsg = "売上ヘッダ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbNewLine & _
                            vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                GoTo PROC_EXIT
            End If

            For uri_bd_index As Integer = 0 To PI_HdStruct.Bd.Count - 1

                Dim bSearch As Boolean = False

                ' Add considers only rows marked Add, and Upd considers rows marked Del, Add or
                ' Upd, so rows with any other instruction are left out. Any other processing kind,
                ' such as the Del passed by DeleteOneDenpyo, considers every row.
                Select Case PI_DenpyoSyori
                    Case enmKouSiji.Add
                        If PI_HdStruct.Bd(uri_bd_index).KousinSiji = enmKouSiji.Add Then
                            bSearch = True
                        End If
                    Case enmKouSiji.Upd
                        Select Case PI_HdStruct.Bd(uri_bd_index).KousinSiji
                            Case enmKouSiji.Del, enmKouSiji.Add, enmKouSiji.Upd
                                bSearch = True
                        End Select
                    Case Else
                        bSearch = True
                End Select

                If bSearch = True Then

                    ' A row linked to an order detail (nonzero JMEI_SEQ) must carry both JDATA_NO
                    ' and JYU_NO, or the function returns -255.
                    If PI_HdStruct.Bd(uri_bd_index).JMEI_SEQ <> 0 Then

                        '基本の受注NO、明細SEQが同一のSEQを排除
                        If PI_HdStruct.Bd(uri_bd_index).JDATA_NO <> 0 And Trim(PI_HdStruct.Bd(uri_bd_index).JYU_NO) <> "" Then

                            Dim iJyuIdx As Integer = -1
                            Dim iMeiSeqIdx As Integer = -1

                            ' A linear search for an entry with the same JDATA_NO, so each order
                            ' header appears only once in the list.
                            For iLoop As Integer = 0 To PO_JyuUpdList.Count - 1
                                If PO_JyuUpdList(iLoop).JDATA_NO = PI_HdStruct.Bd(uri_bd_index).JDATA_NO Then
                                    iJyuIdx = iLoop
                                    Exit For
                                End If
                            Next

                            If iJyuIdx = -1 Then
                                wkJyuUpd.Initialize()
                                wkJyuUpd.JDATA_NO = PI_HdStruct.Bd(uri_bd_index).JDATA_NO
                                wkJyuUpd.CNTER = PI_HdStruct.Bd(uri_bd_index).CNTER_Jyu
                                PO_JyuUpdList.Add(wkJyuUpd)
                                iJyuIdx = PO_JyuUpdList.Count - 1
                            Else
                                ' All rows pointing at one order header must carry the counter
                                ' already recorded for it. For example, a header for order 500
                                ' with CNTER_Jyu 3 and a body row for order 500 with CNTER_Jyu 4
                                ' return -100, because the order was read at two different
                                ' versions.
                                If PO_JyuUpdList(iJyuIdx).CNTER <> PI_HdStruct.Bd(uri_bd_index).CNTER_Jyu Then
                                    iRet = -100
                                    PO_ErrMsg = "対象の受注データに対して、他処理から更新処理が行われています。" & vbNewLine & _
                                                "(受注データヘッダ　データNo[" & PI_HdStruct.Bd(uri_bd_index).JDATA_NO & "])"
                                    GoTo PROC_EXIT
                                End If
                            End If

                            ' Checks whether an earlier considered row has already claimed this
                            ' order detail under the same order header.
                            For iLoop As Integer = 0 To PO_JyuUpdList(iJyuIdx).JMEI_SEQ.Count - 1
                                If PO_JyuUpdList(iJyuIdx).JMEI_SEQ(iLoop) = PI_HdStruct.Bd(uri_bd_index).JMEI_SEQ Then
                                    iMeiSeqIdx = iLoop
                                    Exit For
                                End If
                            Next

                            If iMeiSeqIdx = -1 Then
                                ' On first occurrence, the JMEI_SEQ is appended to the entry found
                                ' by index, whether that entry came from the header or from an
                                ' earlier row.
                                PO_JyuUpdList(iJyuIdx).JMEI_SEQ.Add(PI_HdStruct.Bd(uri_bd_index).JMEI_SEQ)
                                iMeiSeqIdx = PO_JyuUpdList(iJyuIdx).JMEI_SEQ.Count - 1
                            Else
                                ' Two considered rows naming the same JDATA_NO and JMEI_SEQ are
                                ' rejected with -255; for example, rows 1 and 3 both pointing at
                                ' detail 2 of order 500.
                                PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                                            "更新指示がSkipでない行で同一の受注明細SEQを設定している行が複数あります。" & vbNewLine & _
                                            "（JDATA_NO = " & PI_HdStruct.Bd(uri_bd_index).JDATA_NO & "、" & vbNewLine & _
                                            "  JMEI_SEQ = " & PI_HdStruct.Bd(uri_bd_index).JMEI_SEQ & "）" & vbNewLine & _
                                            vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                                GoTo PROC_EXIT
                            End If

                        Else
                            '上矛盾
                            PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                                        "（PI_HdStruct.Bd(" & uri_bd_index & ").JDATA_NO = " & PI_HdStruct.Bd(uri_bd_index).JDATA_NO & "、" & vbNewLine & _
                                        "  PI_HdStruct.Bd(" & uri_bd_index & ").JYU_NO = '" & PI_HdStruct.Bd(uri_bd_index).JYU_NO & "、" & vbNewLine & _
                                        "  PI_HdStruct.Bd(" & uri_bd_index & ").JMEI_SEQ = " & PI_HdStruct.Bd(uri_bd_index).JMEI_SEQ & "）" & vbNewLine & _
                                        vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                            GoTo PROC_EXIT
                        End If

                    Else
                        '上矛盾
                        If (PI_HdStruct.Bd(uri_bd_index).JDATA_NO <> 0 And Trim(PI_HdStruct.Bd(uri_bd_index).JYU_NO) <> "") OrElse _
                           (PI_HdStruct.Bd(uri_bd_index).JDATA_NO = 0 And Trim(PI_HdStruct.Bd(uri_bd_index).JYU_NO) = "") Then
                        Else
                            ' A row with no order-detail link may carry both order keys or
                            ' neither, but not just one. Such rows add nothing to the list.
                            PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                                        "（PI_HdStruct.Bd(" & uri_bd_index & ").JDATA_NO = " & PI_HdStruct.Bd(uri_bd_index).JDATA_NO & "、" & vbNewLine & _
                                        "  PI_HdStruct.Bd(" & uri_bd_index & ").JYU_NO = '" & PI_HdStruct.Bd(uri_bd_index).JYU_NO & "、" & vbNewLine & _
                                        vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                            GoTo PROC_EXIT
                        End If
                    End If
                End If
            Next

            ' Reached only when every considered row passed. The list then holds distinct JDATA_NO
            ' entries, each with its counter and distinct JMEI_SEQ values.
            iRet = 0

            'エラー時の処理
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' An exception leaves iRet at -255, with the exception text and this method's name in
            ' PO_ErrMsg.
            PO_ErrMsg = (ex.Message + ControlChars.CrLf) + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + sf.GetMethod().Name
        End Try

        Return iRet

    End Function

End Class
