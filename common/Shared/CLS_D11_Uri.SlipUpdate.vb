Option Strict Off
Option Explicit On

Partial Public Class CLS_D11_Uri

#Region "UpdateOneDenpyo"
    '################################################################################
    'Function       :   UpdateOneDenpyo
    'Parameter      :   [I/ ]PI_HdStruct    ...  更新したい1件のヘッダー部
    '                   [I/ ]PI_MntYmd      ...  処理年月日(更新日)
    '                   [I/ ]PI_CanCommit   ...  処理内でコミットするならTrue,しないならFalse
    '                   [ /O]PO_ErrMsg      ...  エラーメッセージ
    'Return         :   [O ]                ...   0   :正常
    '                                          = -100 :排他エラー（他ユーザーにより更新中
    '                                          < 0    :エラー
    'BIKO           :   既存のデータの削除＆新規データの作成を行う
    '
    '################################################################################
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypUriHd,
                             ByVal PI_MntYmd As String,
                             ByVal PI_CanCommit As Boolean,
                             ByRef PO_ErrMsg As String,
                             Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer
        '----------------------------------------------
        '   変数定義
        '----------------------------------------------
        Dim RtnCode As Integer = -255 '(初期値はかなりあり得ないだろうという値)
        ' Holds the result of the latest step. Only -100 and -150 from specific steps are copied
        ' into RtnCode. Any other nonzero result ends the method with RtnCode still at -255.
        Dim Ret As Integer
        ' True only between a successful BeginTrans and the Commit. This is the only window in
        ' which Finally rolls back.
        Dim TransStart As Boolean = False

        ' MakeJyuUpdList fills this with the order headers this slip touches. Each entry holds the
        ' JDATA_NO and the CNTER that the lock is checked against.
        Dim JyuUpdList As New List(Of typJyuUpd)

        ' Set by GetSyukkaNoMax in the Add branch and read right after that call. The same
        ' variable is reused for each added line that carries an order link.
        Dim Ret_Syukka_SEQ As Integer
        ' Set and used only in the Del branch. There the order line's flag is worked out from
        ' other slips' shipments, not taken from the line's SYUKKA_FL.
        Dim JyuSyukkaFl As FKDef.genmSyukkaFl

        ' Any exception from a step goes to Catch and leaves RtnCode at -255. Finally then runs
        ' the same rollback check as it does after a GoTo RTN.
        Try
            '----------------------------------------------
            '   初期化
            '----------------------------------------------
            PO_ErrMsg = ""

            '----------------------------------------------
            '   引数チェック
            '----------------------------------------------
            If PI_HdStruct.DEN_NO = 999999999 Then
                ' DEN_NO 999999999 is the one value UpdateOneDenpyo_IkkatuZei accepts, so the two
                ' functions split slips between them on this field alone. The message carries
                ' DATA_NO and DEN_NO so the caller can tell which slip was sent to the wrong
                ' function.
                PO_ErrMsg = "請求時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbCrLf &
                            "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf &
                            "（PI_HdStruct.DATA_NO = " & CStr(PI_HdStruct.DATA_NO) &
                            "、PI_HdStruct.DEN_NO = '" & CStr(PI_HdStruct.DEN_NO) & "'）" & vbCrLf &
                            vbCrLf & "<CLS_D11_Uri.UpdateOneDenpyo関数>"
                ' Leaves before MakeJyuUpdList runs and before any transaction exists. Nothing is
                ' locked or written, Finally has nothing to roll back, and the result is -255.
                GoTo RTN
            End If

            '############################################################################################'
            '############################################################################################'
            '############################################################################################'
            '  この時点での処理はミクロには必要ない処理。                                              '
            '  ただ、マクロにはこのチェックが必要なのだが、その場合、下記 条件ブロックでLockをすべて    '
            '  取り終わった時点でもう一度呼び出せば、下記メソッドで再度チェックを行う事になり、正しく  '
            '  チェックが行われる事になる。                                                            '
            '                                                                                          '
            '############################################################################################'
            '############################################################################################'
            '############################################################################################'

            Ret = MakeJyuUpdList(enmKouSiji.Upd, PI_HdStruct, JyuUpdList, PO_ErrMsg)
            ' Runs before BeginTrans and before any lock, so the list is built outside the
            ' transaction. The lock loop below checks each entry against the CNTER recorded here.
            If Ret <> 0 Then
                ' Only -100 is passed through from MakeJyuUpdList. Any other nonzero result, -150
                ' included, returns -255.
                If Ret = -100 Then RtnCode = -100
                GoTo RTN
            End If

            '--------------------------------------------------------------------------------
            '   伝票日付が    
            '      入力可能年月日(自) <= 伝票日付 <= 入力可能年月日(至)
            '   の範囲にあることを確認
            '--------------------------------------------------------------------------------
            '入力可能年月日(自)
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' Both bounds are inclusive: a DEN_YMD equal to a bound passes, and only one
                ' strictly earlier than the lower bound or strictly later than the upper bound is
                ' refused. A bound that is blank after trimming turns that side of the check off.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then

                    ' The bound is shown in slash form in the message. The method returns -255,
                    ' and no transaction has been opened yet.
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    GoTo RTN

                End If
            End If

            '入力可能年月日(至)
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then

                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    GoTo RTN

                End If
            End If

            Select Case gunyHAISO_SET_DEFAULT_TIME
                Case FKDef.genmHaisoDefaultTime.SyouhinBetu
                Case FKDef.genmHaisoDefaultTime.HeadOnly
            End Select

            Select Case gunyHAISO_SET_DEFAULT_TANTO
                Case FKDef.genmHaisoDefaultTanto.FromMaster
                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        PI_HdStruct.M27_TAN_CD.Trim()
                    Else
                        PI_HdStruct.M32_TAN_CD.Trim()
                    End If
                Case FKDef.genmHaisoDefaultTanto.FromDenpyo
            End Select


            ' All argument and date checks come before this point, so their failures return
            ' without a transaction. With PI_CanCommit False this method opens none, and every
            ' write below runs under whatever the caller has set up.
            If PI_CanCommit Then

                '----------------------------------------------
                '   トランザクション開始
                '----------------------------------------------
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo RTN
                End If

                ' Set only after BeginTrans returned 0, so a failed start never leads to a
                ' RollBack in Finally.
                TransStart = True

            End If

            '----------------------------------------------
            '   D06-JYU_HDをロック
            '----------------------------------------------
            For ii As Integer = 0 To JyuUpdList.Count - 1
                ' Order headers are locked before the customer and the slip header. Each header is
                ' updated right after its own lock succeeds, so some order headers may already be
                ' written when a later lock in this loop, or one below it, fails.
                With JyuUpdList.Item(ii)
                    Ret = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg, .CNTER)
                End With
                Select Case Ret

                    ' A -150 from an order header lock is passed over. That order is then neither
                    ' locked nor updated, and the loop goes on with the next one. The customer and
                    ' slip locks below abort on -150 instead.
                    Case -150

                    ' A -100 from any order header stops the loop at once and is returned to the
                    ' caller unchanged.
                    Case -100
                        RtnCode = Ret
                        GoTo RTN

                    Case 0
                        '----------------------------------------------
                        '   D06-JYU_HDを更新
                        '----------------------------------------------
                        With JyuUpdList.Item(ii)
                            ' Runs once for each order header whose lock returned 0. The update
                            ' receives only the company and JDATA_NO, not any line data.
                            Ret = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg)
                        End With
                        ' A failed header update stops the loop. Headers written before it are
                        ' undone only by a rollback, either in Finally or by the caller.
                        If Ret <> 0 Then
                            GoTo RTN
                        End If

                    ' Any lock result other than 0, -100 and -150 returns -255.
                    Case Else
                        GoTo RTN

                End Select
            Next

            '----------------------------------------------
            '   取引先マスタ内の締処理情報を更新
            '       （締日・前回請求残高）
            '----------------------------------------------
            '   マスタをロック
            If PI_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi _
                         AndAlso PI_HdStruct.SIME_TYPE = FKDef.genmSimeType.Tuki _
            Then
                ' SIME_YMD is passed to the lock only when KEIJO_FL is Sumi and SIME_TYPE is Tuki.
                ' Every other slip passes an empty string. The third argument is fixed at True
                ' here, whereas UpdateOneDenpyo_IkkatuZei passes its PI_NeedTokskLock.
                Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, PI_HdStruct.CNTER_Tok, PI_HdStruct.SIME_YMD)
            Else
                Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, PI_HdStruct.CNTER_Tok, "")
            End If

            ' Unlike in the order header loop, -150 is not passed over here. Both -150 and -100
            ' are returned to the caller as the result.
            Select Case Ret

                Case -150, -100
                    RtnCode = Ret
                    GoTo RTN

                Case 0
                    '処理継続

                Case Else
                    GoTo RTN

            End Select

            '----------------------------------------------
            '   D01-URI_HDをロック
            '----------------------------------------------
            Ret = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The slip header is locked after the customer, against the CNTER carried in
            ' PI_HdStruct, and its results are handled the same way as the customer lock's.
            Select Case Ret

                Case -150, -100
                    RtnCode = Ret
                    GoTo RTN

                Case 0
                    '処理継続

                Case Else
                    GoTo RTN

            End Select

            '----------------------------------------------
            '   取引先マスタ内の締処理情報を更新
            '       （締日・前回請求残高）
            '----------------------------------------------
            Ret = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            ' Update_M32_TOKSK_SimegoOnly runs only after both the customer lock and the slip
            ' header lock returned 0. It is called for every slip and passes SIME_YMD, even when
            ' an empty string went to the lock.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   D01-URI_HDを更新
            '----------------------------------------------
            Ret = Update_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header row is written before the line loop and before the rebuild calls, which
            ' receive only the company, DATA_NO and date.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   既存のデータの削除
            '       （R11-URINYUKN）
            '       （R12-SEIQ）
            '       （R14-URINYUKNMAE）
            '       （R31-HIN_TUISEKI） ※販社のみ
            '       （R31-HIN_TUISEKI） ※販社のみ（返却分）
            '       （R13-KAISYU_YOTEI）
            '----------------------------------------------
            '売上入金のデータ
            Ret = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            ' The slip's derived R11, R12 and R14 rows are cleared before any line changes. They
            ' are rebuilt after the line loop, so only the rebuilt rows remain. The third argument
            ' is False here and True in UpdateOneDenpyo_IkkatuZei.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '請求のデータ
            Ret = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '売上入金前のデータ
            Ret = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '商品追跡のデータ
            Ret = Delete_R31_SOUKO_HIN_Uri(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '商品追跡のデータ (返却分)
            Ret = Delete_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, 0, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' The second argument is 0 both here and in the matching Insert_R31_SOUKO_HIN_Henkyak
            ' after the line loop.
            If Ret <> 0 Then
                GoTo RTN
            End If

            ' Collection schedules are deleted only when automatic creation is not No. The rebuild
            ' after the line loop depends on the same field.
            If PI_HdStruct.AutoMake_KaisyuYoteiData <> enmAutoMakeKaisyuYotei.None Then
                Ret = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            '----------------------------------------------
            '   D02-URI_BDを展開してから更新・追加・クリア
            '----------------------------------------------
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' KousinSiji picks the branch for each line. A line whose value is none of Add,
                ' Upd or Del matches no Case and is left untouched.
                Select Case PI_HdStruct.Bd.Item(ii).KousinSiji

                    ' An added line is inserted first. Only if that succeeds and the line carries
                    ' an order link does the code look up the shipment sequence, optionally update
                    ' the order flag, and insert a D08 row. For example, a line with JMEI_SEQ 0
                    ' stops after the insert.
                    Case enmKouSiji.Add
                        Ret = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD,
                                                PI_HdStruct.DATA_NO,
                                                PI_HdStruct,
                                                PI_HdStruct.Bd.Item(ii),
                                                PI_MntYmd,
                                                PO_ErrMsg)

                        ' A failed insert returns before any order data for this line is touched.
                        ' Lines handled earlier in the loop have already been written.
                        If Ret <> 0 Then
                            GoTo RTN
                        End If

                        ' Only a line tied to an order line (JMEI_SEQ > 0) touches D07 and D08.
                        ' Lines without an order link skip these steps.
                        If PI_HdStruct.Bd.Item(ii).JMEI_SEQ > 0 Then

                            ' Reads the highest shipment sequence for this order line. The new D08
                            ' row takes that value + 1; for example, if the highest is 3, the new
                            ' row gets 4.
                            Ret = GetSyukkaNoMax(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd.Item(ii).JDATA_NO, PI_HdStruct.Bd.Item(ii).JMEI_SEQ, Ret_Syukka_SEQ, 0, PO_ErrMsg)
                            ' A failed lookup returns before the flag or the D08 row is written.
                            ' The D12 row just inserted is not undone here: Finally or the caller
                            ' must roll it back.
                            If Ret <> 0 Then
                                GoTo RTN
                            End If

                            ' With PI_AutoUpdate_JyuSyukkaFl False the order line's shipment flag
                            ' is left as it is, but the D08 shipment row is still written.
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                '----------------------------------------------------------------
                                '   D07-JYU_BD内の出荷フラグを更新
                                '----------------------------------------------------------------
                                Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                        PI_HdStruct.Bd.Item(ii).JDATA_NO,
                                                        PI_HdStruct.Bd.Item(ii).JMEI_SEQ,
                                                        PI_HdStruct.Bd.Item(ii).SYUKKA_FL,
                                                        PI_MntYmd,
                                                        PO_ErrMsg)
                                ' A failed flag update returns before the D08 row is inserted.
                                If Ret <> 0 Then
                                    GoTo RTN
                                End If
                            End If
                            '----------------------------------------------------------------
                            '   D08-JYU_SYUKKAを更新
                            '----------------------------------------------------------------
                            Ret = Insert_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD,
                                                    PI_HdStruct.Bd.Item(ii).JDATA_NO,
                                                    PI_HdStruct.Bd.Item(ii).JYU_NO,
                                                    PI_HdStruct.Bd.Item(ii).JMEI_SEQ,
                                                    Ret_Syukka_SEQ + 1,
                                                    PI_HdStruct.DATA_NO,
                                                    PI_HdStruct.Bd.Item(ii).MEI_SEQ,
                                                    PI_HdStruct.Bd.Item(ii).SUR,
                                                    PI_HdStruct.Bd.Item(ii).KIN,
                                                    PI_MntYmd,
                                                    PO_ErrMsg)

                            ' The new D08 row carries this slip's DATA_NO and the line's MEI_SEQ
                            ' as well as the order keys. These are the keys the Upd and Del
                            ' branches later use to find it.
                            If Ret <> 0 Then
                                GoTo RTN
                            End If
                        End If

                    ' An updated line never calls GetSyukkaNoMax. Its D08 row is rewritten through
                    ' the slip's DATA_NO and MEI_SEQ with the line's new SUR and KIN.
                    Case enmKouSiji.Upd
                        Ret = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD,
                                                PI_HdStruct.DATA_NO,
                                                PI_HdStruct,
                                                PI_HdStruct.Bd.Item(ii),
                                                PI_MntYmd,
                                                PO_ErrMsg)

                        If Ret <> 0 Then
                            GoTo RTN
                        End If

                        ' As in the Add branch, the order flag is taken straight from the line's
                        ' SYUKKA_FL, and only when PI_AutoUpdate_JyuSyukkaFl is True. Only the Del
                        ' branch works the flag out.
                        If PI_HdStruct.Bd.Item(ii).JMEI_SEQ > 0 Then
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                '----------------------------------------------------------------
                                '   D07-JYU_BD内の出荷フラグを更新
                                '----------------------------------------------------------------
                                Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                        PI_HdStruct.Bd.Item(ii).JDATA_NO,
                                                        PI_HdStruct.Bd.Item(ii).JMEI_SEQ,
                                                        PI_HdStruct.Bd.Item(ii).SYUKKA_FL,
                                                        PI_MntYmd,
                                                        PO_ErrMsg)
                                If Ret <> 0 Then
                                    GoTo RTN
                                End If
                            End If
                            '----------------------------------------------------------------
                            '   D08-JYU_SYUKKAを更新
                            '----------------------------------------------------------------
                            Ret = Update_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD,
                                                    PI_HdStruct.DATA_NO,
                                                    PI_HdStruct.Bd.Item(ii).MEI_SEQ,
                                                    PI_HdStruct.Bd.Item(ii).SUR,
                                                    PI_HdStruct.Bd.Item(ii).KIN,
                                                    PI_MntYmd,
                                                    PO_ErrMsg)

                            If Ret <> 0 Then
                                GoTo RTN
                            End If
                        End If

                        '商品追跡のデータ (倉庫からの商品)
                        If PI_HdStruct.Bd.Item(ii).MEI_SYUKKA_KENPIN_FL <> FKDef.genmSyukkaKenpinFl.Sumi Then
                            ' Warehouse tracking rows for an updated line are removed only when
                            ' its MEI_SYUKKA_KENPIN_FL is not Sumi, so a line marked Sumi keeps
                            ' its rows. The Del branch removes them in every case.
                            Ret = Delete_R32_HIN_TUISEKI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(ii).MEI_SEQ, -1)
                            If Ret <> 0 Then
                                GoTo RTN
                            End If

                        End If

                    ' A deleted line is removed from D12 first. Its order link is reset next, and
                    ' then its D16, D13 and R32 rows are removed, each found by this slip's
                    ' DATA_NO and the line's MEI_SEQ.
                    Case enmKouSiji.Del
                        '----------------------------------------------
                        '   D02-URI_BDを削除
                        '----------------------------------------------
                        Ret = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(ii).MEI_SEQ)
                        If Ret <> 0 Then
                            GoTo RTN
                        End If

                        If PI_HdStruct.Bd.Item(ii).JMEI_SEQ > 0 Then

                            ' SyukkaCnt_Other, SyukkaSur_Other and JyuSur are read from the line
                            ' struct as the caller filled them in. This method does not fetch them
                            ' from the database.
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                '----------------------------------------------------------------
                                '   D07-JYU_BD内の出荷フラグを更新
                                '----------------------------------------------------------------
                                With PI_HdStruct.Bd.Item(ii)
                                    ' The order line's flag is rebuilt from shipments on other
                                    ' slips only, since this line is being removed. With none the
                                    ' flag is Mi. If the other slips together ship at least the
                                    ' ordered quantity, it is All, otherwise Itibu. For example,
                                    ' with 10 ordered, 4 shipped elsewhere gives Itibu, and 10 or
                                    ' 12 gives All.
                                    If .SyukkaCnt_Other > 0 Then

                                        If .SyukkaSur_Other >= .JyuSur Then
                                            '全部出荷（＝受注数より出荷数の方が大きい場合） 
                                            JyuSyukkaFl = FKDef.genmSyukkaFl.All
                                        Else

                                            JyuSyukkaFl = FKDef.genmSyukkaFl.Itibu

                                        End If

                                    Else
                                        ' When SyukkaCnt_Other is 0 the flag is Mi, whatever
                                        ' SyukkaSur_Other holds. The quantities are compared only
                                        ' when at least one other shipment is counted.
                                        JyuSyukkaFl = FKDef.genmSyukkaFl.Mi
                                    End If
                                End With

                                With PI_HdStruct.Bd.Item(ii)
                                    ' The computed flag is written in place of the line's
                                    ' SYUKKA_FL, unlike in the Add and Upd branches.
                                    Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                            .JDATA_NO,
                                                            .JMEI_SEQ,
                                                            JyuSyukkaFl,
                                                            PI_MntYmd,
                                                            PO_ErrMsg)
                                    If Ret <> 0 Then
                                        GoTo RTN
                                    End If
                                End With
                            End If
                            '----------------------------------------------------------------
                            '   D08-JYU_SYUKKAを削除
                            '----------------------------------------------------------------
                            With PI_HdStruct.Bd.Item(ii)

                                ' The D08 row is found by this slip's DATA_NO and MEI_SEQ, not by
                                ' the order keys.
                                Ret = Delete_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD,
                                                        PI_HdStruct.DATA_NO,
                                                        PO_ErrMsg,
                                                        .MEI_SEQ)
                                If Ret <> 0 Then
                                    GoTo RTN
                                End If

                            End With

                        End If

                        '----------------------------------------------
                        '   D16-URI_KESIを削除
                        '   D13-URI_HENKYAKを削除
                        '----------------------------------------------
                        Ret = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(ii).MEI_SEQ)
                        ' D16 is removed per line here. For a slip whose KEIJO_FL is not Sumi,
                        ' another Delete_D16_URI_KESI call after the loop also runs, with -1 in
                        ' the line position.
                        If Ret <> 0 Then
                            GoTo RTN
                        End If

                        ' The D13 and R32 deletes both pass the line's MEI_SEQ and -1 as the last
                        ' argument. This is the same pair the Upd branch passes for R32.
                        Ret = Delete_D13_URI_HENKYAK(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(ii).MEI_SEQ, -1)
                        If Ret <> 0 Then
                            GoTo RTN
                        End If
                        '商品追跡のデータ (倉庫からの商品)
                        Ret = Delete_R32_HIN_TUISEKI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(ii).MEI_SEQ, -1)
                        If Ret <> 0 Then
                            GoTo RTN
                        End If

                End Select
            Next

            '----------------------------------------------
            '   売上入金テーブルのデータ作成
            '----------------------------------------------
            Ret = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' The rebuild runs after every line change has been written, so added, updated and
            ' deleted lines are all in place first. The calls come in the order R11, R12, R14,
            ' then R31 for sales and R31 for returns, mirroring the deletes made before the loop.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   請求テーブルのデータ作成
            '----------------------------------------------
            Ret = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   売上入金前テーブルのデータ作成
            '----------------------------------------------
            Ret = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   商品追跡のデータ作成 (倉庫からの出荷)
            '----------------------------------------------
            Ret = Insert_R31_SOUKO_HIN_Uri(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Sales-side and return-side R31 rows are rebuilt by separate calls, matching the two
            ' R31 deletes made before the line loop.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   商品追跡のデータ作成 (返却分)
            '----------------------------------------------
            Ret = Insert_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, 0, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   D16を削除して販社未集計のURI_KESIレコードを作成
            '----------------------------------------------
            If PI_HdStruct.KEIJO_FL <> FKDef.genmKeijoFl.Sumi Then
                ' Runs only when KEIJO_FL is not Sumi, after all line changes and rebuilds. It
                ' passes -1 where the per-line delete in the Del branch passes a MEI_SEQ.
                Ret = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            '----------------------------------------------
            '   自動再作成ならば、回収予定残高マスタを作り直す
            '----------------------------------------------
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                ' Rows are rebuilt only for ReMake and ReMake_Custum, but R13 was deleted earlier
                ' for every value except None. Any other value leaves those rows deleted without a
                ' rebuild. This path passes a trailing 0D.
                Ret = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0D)
                If Ret <> 0 Then
                    GoTo RTN
                End If

            ElseIf PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake_Custum Then
                ' The custom rebuild also passes KAISYU_YMD and has no trailing amount. Both paths
                ' pass False in the same argument position.
                Ret = InsertKaisyuYoteiDataToDB_Custom(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.KAISYU_YMD, PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)

                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            ' History rows are written last, so they hold the header and all lines as saved by
            ' this call. They are written only when the global history setting is Yes.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                '----------------------------------------------
                '   ヘッダー履歴データ作成
                '----------------------------------------------
                Ret = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                             FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                ' Header history is written before line history. Both use the Update log kind and
                ' PI_MntYmd.
                If Ret <> 0 Then
                    GoTo RTN
                End If

                '----------------------------------------------
                '   ボディー履歴データ作成
                '----------------------------------------------
                Ret = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                 FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            ' Commit is the last database step and comes after the history rows, so a failure
            ' anywhere earlier never reaches it.
            If PI_CanCommit Then
                '-------------------------
                '   コミット
                '-------------------------
                Call m_Com01.Commit()
                ' Cleared right after Commit so that Finally does not roll back work that is
                ' already committed.
                TransStart = False

            End If

            ' Reached only when every step returned 0. This is the only place the result becomes
            ' 0.
            RtnCode = 0
' Every GoTo RTN lands here and skips RtnCode = 0. The result then stays -255, or the -100/-150
' copied from a lock or MakeJyuUpdList, and Finally rolls back any transaction this call began.
RTN:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' function. RtnCode stays -255 on an exception.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Replaces any message set earlier with the exception text, then a blank line, then
            ' the class name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            ' When PI_CanCommit is False this method never begins, commits or rolls back. The
            ' caller owns the transaction and must roll it back itself on any nonzero return,
            ' because earlier steps may already have written rows.
            If PI_CanCommit Then
                If TransStart Then
                    Call m_Com01.RollBack()
                    TransStart = False

                End If
            End If

        End Try

        ' Returns 0 on success, -100 from MakeJyuUpdList or any lock, -150 from the customer or
        ' slip header lock, and -255 for every other failure or exception.
        Return RtnCode

    End Function
#End Region

#Region "UpdateOneDenpyo_IkkatuZei"
    '################################################################################
    'Function       :   UpdateOneDenpyo_IkkatuZei
    'Parameter      :   [I/ ]PI_HdStruct    ...  更新したい1件のヘッダー部
    '                   [I/ ]PI_MntYmd      ...  処理年月日(更新日)
    '                   [I/ ]PI_CanCommit   ...  処理内でコミットするならTrue,しないならFalse
    '                   [ /O]PO_ErrMsg      ...  エラーメッセージ
    'Return         :   [O ]                ...   0   :正常
    '                                          = -100 :排他エラー（他ユーザーにより更新中
    '                                          < 0    :エラー
    'BIKO           :   既存のデータの削除＆新規データの作成を行う
    '################################################################################
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd,
                                            ByVal PI_MntYmd As String,
                                            ByVal PI_CanCommit As Boolean,
                                            ByRef PO_ErrMsg As String,
                                            Optional ByVal PI_NeedTokskLock As Boolean = True) As Integer
        '----------------------------------------------
        '   変数定義
        '----------------------------------------------
        Dim RtnCode As Integer = -255 '(初期値はかなりあり得ないだろうという値)
        ' As in UpdateOneDenpyo, only -100 and -150 from the two locks reach RtnCode. Every other
        ' failure returns -255.
        Dim Ret As Integer
        Dim TransStart As Boolean = False


        Try
            '----------------------------------------------
            '   初期化
            '----------------------------------------------
            PO_ErrMsg = ""

            '----------------------------------------------
            '   引数チェック
            '----------------------------------------------
            If PI_HdStruct.DEN_NO <> 999999999 Then
                ' This is the reverse of UpdateOneDenpyo's guard: only a slip with DEN_NO
                ' 999999999 is accepted, so the two functions never handle the same slip.
                PO_ErrMsg = "通常伝票の更新処理をこの関数で行うことはできません。" & vbCrLf &
                            "UpdateOneDenpyo関数の方を利用してください。" & vbCrLf &
                            "（PI_HdStruct.DATA_NO = " & CStr(PI_HdStruct.DATA_NO) &
                            "、PI_HdStruct.DEN_NO = '" & CStr(PI_HdStruct.DEN_NO) & "'）" & vbCrLf &
                            vbCrLf & "<CLS_D11_Uri.UpdateOneDenpyo_IkkatuZei関数>"
                GoTo RTN
            End If

            ' A consolidated-tax slip must carry at least one line; an empty Bd list returns -255.
            If PI_HdStruct.Bd.Count < 1 Then
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf &
                            "（PI_HdStruct.Bd.Count = " & CStr(PI_HdStruct.Bd.Count) &
                            "'）" & vbCrLf &
                            vbCrLf & "<CLS_D11_Uri.UpdateOneDenpyo_IkkatuZei関数>"
                GoTo RTN
            End If

            '--------------------------------------------------------------------------------
            '   伝票日付が    
            '      入力可能年月日(自) <= 伝票日付 <= 入力可能年月日(至)
            '   の範囲にあることを確認
            '--------------------------------------------------------------------------------
            '入力可能年月日(自)
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' Uses the same inclusive bounds as UpdateOneDenpyo. A bound that is blank after
                ' trimming turns that side of the check off.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then

                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    GoTo RTN

                End If
            End If

            '入力可能年月日(至)
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then

                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    GoTo RTN

                End If
            End If

            ' The transaction starts only after the argument and date checks, so those failures
            ' return without touching the database.
            If PI_CanCommit Then

                '----------------------------------------------
                '   トランザクション開始
                '----------------------------------------------
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo RTN
                End If

                ' Set only after BeginTrans succeeded, so a failed start never leads to a RollBack
                ' in Finally.
                TransStart = True

            End If

            '----------------------------------------------
            '   取引先マスタ内の締処理情報を更新
            '       （締日・前回請求残高）
            '----------------------------------------------
            '   マスタをロック
            If PI_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi _
                      AndAlso PI_HdStruct.SIME_TYPE = FKDef.genmSimeType.Tuki _
            Then
                ' PI_NeedTokskLock is passed through to the customer lock; UpdateOneDenpyo always
                ' passes True.
                Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_NeedTokskLock, PO_ErrMsg, PI_HdStruct.CNTER_Tok, PI_HdStruct.SIME_YMD)

            Else
                Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PI_NeedTokskLock, PO_ErrMsg, PI_HdStruct.CNTER_Tok, "")

            End If

            ' The customer lock is the first lock taken here, because this function has no order
            ' header step. As in UpdateOneDenpyo, both -150 and -100 are returned.
            Select Case Ret
                Case -150, -100
                    RtnCode = Ret
                    GoTo RTN
                Case 0
                    '処理継続
                Case Else
                    GoTo RTN
            End Select


            '----------------------------------------------
            '   D01-URI_HDをロック
            '----------------------------------------------
            Ret = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The slip header is locked after the customer, against the CNTER carried in
            ' PI_HdStruct, in the same order as UpdateOneDenpyo.
            Select Case Ret
                Case -150, -100
                    RtnCode = Ret
                    GoTo RTN
                Case 0
                    '処理継続
                Case Else
                    GoTo RTN
            End Select

            '----------------------------------------------
            '   D01-URI_HDを更新
            '----------------------------------------------
            Ret = Update_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' No Update_M32_TOKSK_SimegoOnly call follows the locks here, so this function locks
            ' the customer master but does not write it.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   既存のデータの削除
            '       （R11-URINYUKN）
            '       （R12-SEIQ）
            '       （R14-URINYUKNMAE）
            '       （R13-KAISYU_YOTEI）
            '----------------------------------------------
            '売上入金のデータ
            Ret = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            ' True is passed as the third argument, where UpdateOneDenpyo passes False.
            ' UpdateOneDenpyo's R31 tracking deletes have no counterpart here.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '請求のデータ
            Ret = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '売上入金前のデータ
            Ret = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            ' Follows the same rule as UpdateOneDenpyo: R13 is cleared for any value except None
            ' and rebuilt below only for ReMake and ReMake_Custum.
            If PI_HdStruct.AutoMake_KaisyuYoteiData <> enmAutoMakeKaisyuYotei.None Then
                Ret = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            '----------------------------------------------
            '   D02-URI_BDを展開してから更新
            '----------------------------------------------
            If PI_HdStruct.Bd.Count > 0 Then
                ' Every line is updated in place whatever its KousinSiji. No line is added or
                ' deleted here, and no order, shipment or warehouse tracking rows are touched.
                For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    Ret = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD,
                                            PI_HdStruct.DATA_NO,
                                            PI_HdStruct,
                                            PI_HdStruct.Bd.Item(ii),
                                            PI_MntYmd,
                                            PO_ErrMsg
                                            )
                    ' The first failing line stops the loop. Lines before it have already been
                    ' updated and are undone only by a rollback.
                    If Ret <> 0 Then
                        GoTo RTN
                    End If

                Next
            End If

            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   売上入金テーブルのデータ作成
            '----------------------------------------------
            Ret = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Only R11, R12 and R14 are rebuilt, matching the deletes made before the line loop.
            ' No R31 rows are written.
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   請求テーブルのデータ作成
            '----------------------------------------------
            Ret = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   売上入金前テーブルのデータ作成
            '----------------------------------------------
            Ret = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo RTN
            End If

            '----------------------------------------------
            '   自動再作成ならば、回収予定残高マスタを作り直す
            '----------------------------------------------
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                ' Same call and arguments as in UpdateOneDenpyo, including the trailing 0D.
                Ret = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0D)
                If Ret <> 0 Then
                    GoTo RTN
                End If

            ElseIf PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake_Custum Then
                Ret = InsertKaisyuYoteiDataToDB_Custom(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.KAISYU_YMD, PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            ' History is written after all other steps and only when the global setting is Yes,
            ' with the header history first.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                '----------------------------------------------
                '   ヘッダー履歴データ作成
                '----------------------------------------------
                Ret = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                             FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo RTN
                End If

                '----------------------------------------------
                '   ボディー履歴データ作成
                '----------------------------------------------
                Ret = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                 FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo RTN
                End If
            End If

            ' Commit is the last step, and TransStart is cleared right after it so Finally does
            ' not roll back committed work.
            If PI_CanCommit Then
                '-------------------------
                '   コミット
                '-------------------------
                Call m_Com01.Commit()
                TransStart = False

            End If

            ' Reached only when every step returned 0. This is the only place the result becomes
            ' 0.
            RtnCode = 0
' As in UpdateOneDenpyo, every GoTo RTN skips RtnCode = 0, and Finally rolls back only a
' transaction this call began and did not commit.
RTN:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Uses the same message layout as UpdateOneDenpyo: the exception text, a blank line,
            ' then the class name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            ' With PI_CanCommit False the caller must roll back its own transaction on a nonzero
            ' return.
            If PI_CanCommit Then
                If TransStart Then
                    Call m_Com01.RollBack()
                    TransStart = False

                End If
            End If

        End Try

        ' Returns 0 on success, -100 or -150 from the customer or slip header lock, and -255 for
        ' every other failure or exception.
        Return RtnCode

    End Function
#End Region

End Class
