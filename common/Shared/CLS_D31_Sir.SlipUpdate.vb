' Updates one existing purchase slip, meaning its header in D31 and its body in D32. It also
' updates the order, receipt, aggregate, payment-schedule and history rows that depend on the
' slip, all inside a transaction when the caller allows one. UpdateOneDenpyo handles ordinary
' slips and UpdateOneDenpyo_IkkatuZei handles slips whose DEN_NO is 999999999; each rejects the
' other's kind, so the caller picks by DEN_NO. Both follow the same order: validate, begin the
' transaction, lock rows, update the header, delete derived rows, change body rows, insert derived
' rows again, optionally rebuild payment schedules and write history, then commit. Any Exit
' Function before the commit lets the Finally block roll back a transaction this code opened.
Option Strict On
Option Explicit On


Imports FKCommonClass

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 引数で指定の通常伝票のデータを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">構造体（ヘッダー部）</param>
    ''' <param name="PI_MntYmd">更新処理を行った年月日</param>
    ''' <param name="PI_CanCommit">Commit可能フラグ</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">True:発注Ｂｄの入荷フラグを自動的に更新する, False:更新しない</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（処理が失敗してエラーになった時）</param>
    ''' <returns>ステータス</returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        ' The result stays -255 for every failure except three: STS_LOCKED from MakeHtuUpdList,
        ' and RTN_INVDATA_ERR or STS_LOCKED from the lock calls, which are passed through. Callers
        ' must read PO_ErrMsg for the reason. Only the final step sets STS_OK.
        UpdateOneDenpyo = -255

        ' Holds the result of each helper call in turn. Every call is followed by its own check,
        ' so the first non-OK status ends the update.
        Dim status As Integer
        ' True only between a successful BeginTrans and the Commit. The Finally block reads it to
        ' decide whether a rollback is needed.
        Dim CommitFlg As Boolean = False
        ' Receives, ByRef, the highest existing receipt number for an order line. It is shared by
        ' all Add rows and overwritten by each GetNyuukaNoMax call.
        Dim usNyuukaCnt As Integer

        ' Filled by MakeHtuUpdList. Each entry supplies an HDATA_NO and CNTER for an order header
        ' that is locked and updated before the supplier and slip header are locked.
        Dim HtuUpdList As New List(Of typHtuUpd)

        Try
            ' Cleared first, so any message left on return was set during this call.
            PO_ErrMsg = ""

            '---------------------------------------------------------------------
            '   【実行条件】各種チェック
            '---------------------------------------------------------------------
            If PI_HdStruct.DEN_NO = 999999999 Then
                ' UpdateOneDenpyo_IkkatuZei accepts only this DEN_NO and refuses every other, so
                ' the two functions never process the same slip.
                PO_ErrMsg = "支払時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                            "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf
                ' The function name is appended so the caller can tell which routine produced the
                ' message.
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                Exit Function
            End If

            '入力可能年月日自、至より小さい日付は不可
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' The dates are compared as strings, so both sides must use the same fixed-width
                ' year-month-day digit form. A blank limit skips the check, and a slip dated
                ' exactly on the limit passes because the test is strictly greater-than.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自" & _
                                "(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")" & _
                                "以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                ' Upper bound under the same rule: a date equal to the limit passes, and only a
                ' later date is refused.
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至" & _
                                "(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")" & _
                                "以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            '---------------------------------------------------------------------
            '   発注更新用ワーク作成
            '---------------------------------------------------------------------
            status = MakeHtuUpdList(enmKouSiji.Upd, PI_HdStruct, HtuUpdList, PO_ErrMsg)
            ' MakeHtuUpdList builds the order-header work list for the Upd instruction and runs
            ' before any transaction opens. Only its STS_LOCKED is handed back; any other failure
            ' returns -255 with its message.
            If status <> STS_OK Then
                If status = STS_LOCKED Then
                    UpdateOneDenpyo = STS_LOCKED
                End If
                Exit Function
            End If

            '---------------------------------------------------------------------
            '   構造体の整合性チェック
            '---------------------------------------------------------------------
            '●ヘッダー部
            '仕入データ№と受発注№は「何れか一方が入力されている（０以外）」もしくは「何れも入力されていない（０）」のいずれか
            Dim ErrF As Boolean = False
            ' The header passes only when both JDATA_NO and JYU_NO are set, or when both are
            ' empty. A mix such as JDATA_NO 5 with a blank JYU_NO is refused before any write.
            If PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "" Then
                '==OK==
            ElseIf PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "" Then
                '==OK==
            Else
                ' ErrF is set in the mixed case only; the message below shows both values.
                ErrF = True
            End If
            If ErrF = True Then
                PO_ErrMsg = "仕入ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                Exit Function
            End If
            '●ボディ部
            '仕入データ№と受発注№は「何れか一方が入力されている（０以外）」もしくは「何れも入力されていない（０）」のいずれか
            '仕入明細シーケンスと受発注明細シーケンスは「何れか一方が入力されている（０以外）」もしくは「何れも入力されていない（０）」のいずれか
            '仕入データ№、受発注№、仕入明細シーケンス、受発注明細シーケンスは全て入力されているか、何れも入力されていないかのいずれか
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(i)
                    ' Only Upd and Del rows are checked here. Add rows and rows with any other
                    ' instruction are not checked.
                    Select Case .KousinSiji
                        Case enmKouSiji.Upd, enmKouSiji.Del
                            ErrF = False
                            ' When both link fields are set, JMEI_SEQ is not examined. When both
                            ' are empty, JMEI_SEQ must also be 0, so a row with no link but
                            ' JMEI_SEQ 3 is refused.
                            If .JDATA_NO <> 0 And .JYU_NO.Trim <> "" Then
                                '==OK==
                            ElseIf .JDATA_NO = 0 And .JYU_NO.Trim = "" Then
                                If .JMEI_SEQ <> 0 Then
                                    ErrF = True
                                Else
                                    '==OK==
                                End If
                            Else
                                ErrF = True
                            End If
                            If ErrF = True Then
                                ' The message carries the row index i and the three link values,
                                ' so the caller can find the offending body row.
                                PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                                            "（PI_HdStruct.Bd(" & i & ").JDATA_NO = " & .JDATA_NO & "、PI_HdStruct.Bd(" & i & ").JYU_NO = '" & .JYU_NO & "'" & vbCrLf & _
                                            "　" & "PI_HdStruct.Bd(" & i & ").JMEI_SEQ = " & .JMEI_SEQ & "）" & vbCrLf
                                PO_ErrMsg = PO_ErrMsg & vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                                Exit Function
                            End If
                        Case Else
                    End Select
                End With
            Next

            '---------------------------------------------------------------------
            '   デフォルト値の設定
            '   ※更新用構造体の各フィールドにデフォルト値を設定する
            '---------------------------------------------------------------------
            'ヘッダー部
            Select Case FK01.gunyHAISO_SET_DEFAULT_TIME
                ' None of these branches changes the structure, so the header's delivery time is
                ' left as the caller supplied it.
                Case FKDef.genmHaisoDefaultTime.SyouhinBetu
                    'デフォルトの配送時刻は商品マスターから取得されたもの＝特に何もしない
                Case FKDef.genmHaisoDefaultTime.HeadOnly
                    '倉庫から配送データの作成では使わない
                Case FKDef.genmHaisoDefaultTime.None
                    '倉庫から配送データの作成では使わない
            End Select
            Dim wkTanCd As String
            Select Case FK01.gunyHAISO_SET_DEFAULT_TANTO
                ' Under FromMaster, wkTanCd takes the trimmed M27_TAN_CD and falls back to
                ' M42_TAN_CD when that is blank. Under any other setting it is not assigned.
                Case FKDef.genmHaisoDefaultTanto.FromMaster
                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        wkTanCd = PI_HdStruct.M27_TAN_CD.Trim
                    Else
                        wkTanCd = PI_HdStruct.M42_TAN_CD.Trim
                    End If
                Case FKDef.genmHaisoDefaultTanto.FromDenpyo
                    '倉庫から配送データの作成では使わない
            End Select

            '---------------------------------------------------------------------
            '   トランザクション開始
            '---------------------------------------------------------------------
            If PI_CanCommit Then
                ' The transaction is opened only when PI_CanCommit is True. Otherwise the caller
                ' owns the transaction, and writes made before a failure remain in it for the
                ' caller to handle.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' Set only after BeginTrans succeeds, so a failed begin never leads to a rollback.
                CommitFlg = True
            End If

            '---------------------------------------------------------------------
            '   更新（発注ヘッダテーブル）
            '   ※更新処理の前に、現状の「入荷累計数」と「入荷累計金額」を「入荷累計数(Other)」および「入荷累計金額(Other)」に設定しておく
            '---------------------------------------------------------------------
            For iCnt As Integer = 0 To HtuUpdList.Count - 1
                'ロック
                With HtuUpdList.Item(iCnt)
                    ' Each order header is locked with its own CNTER and updated before the next
                    ' one is locked. The first failing lock or update ends the function, and the
                    ' headers already updated are undone only by a rollback.
                    status = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, .HDATA_NO, PO_ErrMsg, .CNTER)
                End With
                Select Case status
                    ' A -150 from an order-header lock is returned to the caller, as from the
                    ' M42 and D31 locks below.
                    Case RTN_INVDATA_ERR, STS_LOCKED
                        UpdateOneDenpyo = status : Exit Function
                    Case STS_OK
                        '更新
                        With HtuUpdList.Item(iCnt)
                            ' Runs only after this header's lock returned STS_OK.
                            status = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, .HDATA_NO, PO_ErrMsg)
                        End With
                        If status <> STS_OK Then
                            Exit Function
                        End If
                    Case Else
                        ' Any other lock status returns -255 with the lock's message.
                        Exit Function
                End Select
            Next

            '---------------------------------------------------------------------
            '   ロック
            '---------------------------------------------------------------------
            status = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier (M42) is locked with CNTER_Sir only after all order headers, and then
            ' the slip header (D31) is locked with CNTER. RTN_INVDATA_ERR and STS_LOCKED from
            ' either lock reach the caller unchanged.
            Select Case status
                Case RTN_INVDATA_ERR, STS_LOCKED
                    UpdateOneDenpyo = status : Exit Function
                ' STS_OK falls through to the slip header lock.
                Case STS_OK
                Case Else
                    Exit Function
            End Select

            '---------------------------------------------------------------------
            '   更新（仕入ヘッダーテーブル）
            '---------------------------------------------------------------------
            'ロック
            status = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            Select Case status
                Case RTN_INVDATA_ERR, STS_LOCKED
                    UpdateOneDenpyo = status : Exit Function
                Case STS_OK
                Case Else
                    Exit Function
            End Select

            '更新
            status = Update_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' Update_D31_SIR_HD receives the whole structure, so the header is written from
            ' PI_HdStruct exactly as the caller filled it.
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２１仕入集計テーブル）
            '---------------------------------------------------------------------
            status = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            ' The R21, R22, R24 and both R31 rows for this DATA_NO are deleted before any body row
            ' changes. The matching Insert calls after the body loop take only the keys and the
            ' date, so the rows they add follow all body changes. Here the third argument is
            ' False; UpdateOneDenpyo_IkkatuZei passes True.
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２２退避テーブル）
            '---------------------------------------------------------------------
            status = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２４仕入集計前テーブル）
            '---------------------------------------------------------------------
            status = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ３１倉庫品目テーブル）[仕入]
            '---------------------------------------------------------------------
            status = Delete_R31_SOUKO_HIN_Sir(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ３１倉庫品目テーブル）[返却]
            '---------------------------------------------------------------------
            status = Delete_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Both R31 variants are deleted by company and DATA_NO only, and both are inserted
            ' again after the loop.
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２３期間内支払予定）[再作成/更新の時、すなわち、支払が入力された時だけ]
            '---------------------------------------------------------------------
            If PI_HdStruct.AutoMake_KesaiYoteiData <> enmAutoMakeKesaiYotei.None Then
                ' Schedule rows are deleted for every mode except None. They are written
                ' again below only for ReMake, so any other mode but None leaves this slip
                ' with no R23 rows.
                status = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If status <> STS_OK Then Exit Function
            End If

            '---------------------------------------------------------------------
            '   仕入ボディテーブルの更新処理（追加、更新、削除）
            '   　※仕入ボディ１行ごとに処理
            '---------------------------------------------------------------------
            For iCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Each body row is handled by its KousinSiji: Add inserts, Upd updates, Del
                ' deletes, and other values are skipped. Order-link work runs only when HMEI_SEQ >
                ' 0, so an unlinked row touches only D32 and, for Del, D36 and D33.
                Select Case PI_HdStruct.Bd.Item(iCnt).KousinSiji
                    Case enmKouSiji.Add

                        '--------------
                        'データ追加
                        '--------------
                        '更新
                        status = Insert_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd.Item(iCnt), PI_MntYmd, PO_ErrMsg)

                        ' A failed insert stops the whole update. With PI_CanCommit set, Finally
                        ' rolls back the header, order headers and every earlier row.
                        If status <> STS_OK Then
                            Exit Function
                        End If

                        '更新（add/[Diff]update）
                        If PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ > 0 Then
                            '発注明細シーケンスが０より大きい場合
                            '[STEP1]その発注明細に対する現在の入荷№の最大値を求める（但しＤ２３入荷集計テーブルは仕入データ№＝入力中のデータでも集計する）
                            '引数の型および変数名
                            '----------
                            '（String）　会社コード
                            '（Integer）発注データ№
                            '（Integer）発注明細シーケンス
                            'ByRef （Integer）入荷№の最大値
                            '----------
                            status = GetNyuukaNoMax(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.Bd.Item(iCnt).HDATA_NO, _
                                                    PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ, _
                                                    usNyuukaCnt, 0, PO_ErrMsg)
                            ' The new receipt number is usNyuukaCnt + 1. If GetNyuukaNoMax reports
                            ' 2 for this order line, the D23 row inserted below gets number 3; if
                            ' it reports 0, the row gets 1.
                            If status <> STS_OK Then Exit Function

                            '---------------------------------------------------------------------
                            '   発注ボディテーブルの更新処理
                            '   　※Ｄ２３日東登録を行ってもＤ２２明細のＲＩをあげない（他倉庫からの入荷入力時に初めて上げる）
                            '---------------------------------------------------------------------
                            If PI_AutoUpdate_HtuNyuukaFl = True Then
                                '更新
                                status = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, _
                                                           PI_HdStruct.Bd.Item(iCnt).HDATA_NO, _
                                                           PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ, _
                                                           PI_HdStruct.Bd.Item(iCnt).NYUUKA_FL, _
                                                           PI_MntYmd, PO_ErrMsg)
                                ' For Add and Upd, the order body's receipt flag is taken from the
                                ' row's NYUUKA_FL as the caller set it. When
                                ' PI_AutoUpdate_HtuNyuukaFl is False, D22 is not touched, but D23
                                ' is still written.
                                If status <> STS_OK Then
                                    Exit Function
                                End If
                            End If

                            '---------------------------------------------------------------------
                            '（Ｄ２３発注入荷テーブル
                            '　※入荷累計数および入荷累計金額は手入力,DADTジャストＯＣＲの場合は入荷数およ入荷金額とおなじであってよい
                            '---------------------------------------------------------------------
                            '追加
                            status = Insert_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, _
                                                           PI_HdStruct.Bd.Item(iCnt).HDATA_NO, _
                                                           PI_HdStruct.Bd.Item(iCnt).HTU_NO, _
                                                           PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ, _
                                                           usNyuukaCnt + 1, PI_HdStruct.DATA_NO, _
                                                           PI_HdStruct.Bd.Item(iCnt).MEI_SEQ, _
                                                           PI_HdStruct.Bd.Item(iCnt).SUR, _
                                                           PI_HdStruct.Bd.Item(iCnt).KIN, _
                                                           PI_MntYmd, PO_ErrMsg)
                            ' The new D23 row ties the order line (HDATA_NO, HTU_NO, HMEI_SEQ) to
                            ' this slip's DATA_NO and the row's MEI_SEQ, and stores the row's SUR
                            ' and KIN.
                            If status <> STS_OK Then Exit Function
                        End If
                    Case enmKouSiji.Upd

                        '------------
                        'データ更新
                        '------------
                        '更新
                        status = Update_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd.Item(iCnt), PI_MntYmd, PO_ErrMsg)
                        ' Unlike Add, Upd fetches no receipt number. The existing D23 row is
                        ' addressed by this slip's DATA_NO and the row's MEI_SEQ, and its SUR and
                        ' KIN are replaced.
                        If status <> STS_OK Then
                            Exit Function
                        End If

                        '更新（add/[Diff]update）
                        If PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ > 0 Then

                            '---------------------------------------------------------------------
                            '   発注ボディテーブルの更新処理
                            '   　[add]※Ｄ２３日東登録を行ってもＤ２２明細のＲＩをあげない（他倉庫からの入荷入力時に初めて上げる）
                            '   　[Diff]Diffでは↓が発生するが、通常伝票の運用に近づけるためにアリにしておいた方が良いんじゃないか
                            '---------------------------------------------------------------------
                            If PI_AutoUpdate_HtuNyuukaFl = True Then
                                '更新
                                status = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, _
                                                           PI_HdStruct.Bd.Item(iCnt).HDATA_NO, _
                                                           PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ, _
                                                           PI_HdStruct.Bd.Item(iCnt).NYUUKA_FL, _
                                                           PI_MntYmd, PO_ErrMsg)
                                If status <> STS_OK Then Exit Function
                            End If

                            '---------------------------------------------------------------------
                            '（Ｄ２３発注入荷テーブル
                            '　※入荷累計数および入荷累計金額は手入力,DADTジャストＯＣＲの場合は入荷数およ入荷金額とおなじであってよい
                            '---------------------------------------------------------------------
                            '更新
                            status = Update_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, _
                                                           PI_HdStruct.DATA_NO, _
                                                           PI_HdStruct.Bd.Item(iCnt).MEI_SEQ, _
                                                           PI_HdStruct.Bd.Item(iCnt).SUR, _
                                                           PI_HdStruct.Bd.Item(iCnt).KIN, _
                                                           PI_MntYmd, PO_ErrMsg)
                            If status <> STS_OK Then Exit Function
                        End If
                    Case enmKouSiji.Del

                        '------------
                        'データ削除
                        '------------
                        status = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(iCnt).MEI_SEQ)
                        If status <> STS_OK Then
                            Exit Function
                        End If

                        '更新（add/[Diff]update）
                        If PI_HdStruct.Bd.Item(iCnt).HMEI_SEQ > 0 Then   '発注明細シーケンスが０より大きい場合（Ｄ２３日東登録は行う)

                            '---------------------------------------------------------------------
                            '   発注ボディテーブルの更新処理
                            '   　[add]※Ｄ２３日東登録を行ってもＤ２２明細のＲＩをあげない（他倉庫からの入荷入力時に初めて上げる）
                            '   　[Diff]Diffでは↓が発生するが、通常伝票の運用に近づけるためにアリにしておいた方が良いんじゃないか
                            '---------------------------------------------------------------------
                            If PI_AutoUpdate_HtuNyuukaFl = True Then
                                '[STEP3]対象の発注明細に対する他の全てのＤ２３仕入入荷（何れの仕入データ№でも）の入荷数のＳｕｍと入荷金額のＳｕｍが「０もしくは未入力」なら未発生、
                                '「＞０」で、「Ｄ２２発注ボディテーブル．発注数」と「Ｄ２３仕入入荷テーブルの入荷数のＳｕｍ」との関係が
                                '　　「Ｄ２２発注ボディテーブル．発注数 ＜＝ Ｄ２３仕入入荷テーブルの入荷数のSum」なら全数
                                '　　「Ｄ２２発注ボディテーブル．発注数 ＞ Ｄ２３仕入入荷テーブルの入荷数のSum」なら一部発生
                                Dim nyuukaFl As FKDef.genmNyuukaFl
                                ' For a deleted row, the flag ignores the row's own NYUUKA_FL and
                                ' uses only the Other fields supplied on the row. NyuukaCnt_Other
                                ' 0 gives Mi, whatever the sums. Otherwise, with HtuSur 10,
                                ' NyuukaSur_Other of 10 or 12 gives All and 6 gives Itibu.
                                With PI_HdStruct.Bd.Item(iCnt)
                                    If .NyuukaCnt_Other > 0 Then
                                        If .NyuukaSur_Other >= .HtuSur Then
                                            nyuukaFl = FKDef.genmNyuukaFl.All
                                        Else
                                            nyuukaFl = FKDef.genmNyuukaFl.Itibu
                                        End If
                                    Else
                                        nyuukaFl = FKDef.genmNyuukaFl.Mi
                                    End If
                                End With
                                '更新
                                With PI_HdStruct.Bd.Item(iCnt)
                                    status = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, _
                                                               .HDATA_NO, _
                                                               .HMEI_SEQ, _
                                                               nyuukaFl, _
                                                               PI_MntYmd, PO_ErrMsg)
                                End With
                                If status <> STS_OK Then
                                    Exit Function
                                End If
                            End If

                            '---------------------------------------------------------------------
                            '（Ｄ２３発注入荷テーブル
                            '　※入荷累計数および入荷累計金額は手入力,DADTジャストＯＣＲの場合は入荷数およ入荷金額とおなじであってよい
                            '---------------------------------------------------------------------
                            '削除
                            status = Delete_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(iCnt).MEI_SEQ)
                            ' The D23 row is removed after D22 has been updated, keyed on this
                            ' slip's DATA_NO and the row's MEI_SEQ.
                            If status <> STS_OK Then Exit Function
                        End If

                        '--------------------------------------
                        '仕入払編集明細テーブルのデータ削除
                        '--------------------------------------
                        status = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(iCnt).MEI_SEQ)
                        ' The D36 and D33 rows for the deleted MEI_SEQ are removed for every Del
                        ' row, whether or not it was linked to an order line.
                        If status <> STS_OK Then Exit Function

                        '--------------------------------------
                        '仕入時返却テーブルのデータ削除
                        '--------------------------------------
                        status = Delete_D33_SIR_HENKYAK(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(iCnt).MEI_SEQ, "")
                        If status <> STS_OK Then Exit Function
                End Select
            Next

            '---------------------------------------------------------------------
            '   追加（Ｒ２１仕入集計テーブル）
            '---------------------------------------------------------------------
            status = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' The derived tables are filled again only after the whole body loop, in the same
            ' order in which they were deleted.
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ２２退避テーブル）
            '---------------------------------------------------------------------
            status = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ２４仕入集計前テーブル）
            '---------------------------------------------------------------------
            status = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ３１倉庫品目テーブル）[仕入]
            '---------------------------------------------------------------------
            status = Insert_R31_SOUKO_HIN_Sir(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ３１倉庫品目テーブル）[返却]
            '---------------------------------------------------------------------
            status = Insert_R31_SOUKO_HIN_Henkyak(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '----------------------------
            '支払編集テーブル(D35,D36)
            '----------------------------
            If PI_HdStruct.KEIJO_FL <> FKDef.genmKeijoFl.Sumi Then

                '仕入払編集明細テーブルのデータ削除
                status = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
                ' Unless KEIJO_FL is Sumi, D36 rows for the slip are deleted again, this time with
                ' -1 in place of the row MEI_SEQ used in the Del branch. A Sumi slip keeps its D36
                ' rows.
                If status <> STS_OK Then Exit Function

            End If

            'ReMake
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' Only ReMake writes new payment-schedule rows, from the header totals and
                ' KaisyuMstRec set by the caller, with DATA_NO as the last argument. For any other
                ' mode except None, the schedules deleted earlier are not replaced.
                status = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.SIHSK_CD, PI_HdStruct.SIME_YMD, _
                                                  PI_HdStruct.GokeiKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If status <> STS_OK Then Exit Function
            End If

            '---------------------------------------------------------------------
            '   仕入履歴テーブル（Ｄ８１,Ｄ８２）追加
            '---------------------------------------------------------------------
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                '仕入ヘッダ履歴テーブル（Ｄ８１）追加
                status = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                ' History is written only when gunyRIREKI_KBN is Yes, and only after every other
                ' change. The header log and the all-rows body log therefore show the slip as it
                ' stands at the end of this update, tagged with the Update log kind.
                If status <> STS_OK Then Exit Function

                '仕入ボディ履歴テーブル（Ｄ８２）追加
                status = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If status <> STS_OK Then Exit Function
            End If

            '---------------------------------------------------------------------
            '   終了処理
            '---------------------------------------------------------------------
            If PI_CanCommit Then
                ' Commit runs only for a transaction opened here. Clearing CommitFlg right after
                ' it stops the Finally block from rolling the work back.
                m_Com01.Commit()
                CommitFlg = False
            End If
            ' STS_OK is also returned when PI_CanCommit is False; then nothing has been committed
            ' yet, and the caller's transaction holds the changes.
            UpdateOneDenpyo = STS_OK
            Exit Function

        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message adds the declaring class and the
            ' method name to the exception text. The return value stays -255.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Function
        Finally
            ' Finally also runs after every Exit Function inside Try. CommitFlg is still True only
            ' when this call opened a transaction and did not reach the Commit, so any validation,
            ' lock or write failure, or exception, rolls back every write of this call.
            If PI_CanCommit Then
                If CommitFlg = True Then
                    m_Com01.RollBack()
                    CommitFlg = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' 引数で指定の一括消費税仕入伝票のデータを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">構造体（ヘッダー部）</param>
    ''' <param name="PI_MntYmd">更新処理を行った年月日</param>
    ''' <param name="PI_CanCommit">Commit可能フラグ</param>
    ''' <param name="PI_NeedSirskLock">True:仕入先をロック、False:ロックしない</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（処理が失敗してエラーになった時）</param>
    ''' <returns>ステータス</returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, _
                                              Optional ByVal PI_NeedSirskLock As Boolean = True) As Integer

        ' As in UpdateOneDenpyo, -255 remains the result of any failure except RTN_INVDATA_ERR or
        ' STS_LOCKED from the two lock calls.
        UpdateOneDenpyo_IkkatuZei = -255

        Dim status As Integer
        Dim CommitFlg As Boolean = False
        Try

            PO_ErrMsg = ""
            '---------------------------------------------------------------------
            '   【実行条件】各種チェック
            '------------------------------------ ---------------------------------
            If PI_HdStruct.DEN_NO <> 999999999 Then
                ' Accepts only DEN_NO 999999999, the mirror image of the first check in
                ' UpdateOneDenpyo.
                PO_ErrMsg = "通常伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                            "UpdateOneDenpyo関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If

            '現物ボディ部を持っているはずなので、そのカウントが1件もないのは怪しい
            '（一応エラーにしておく）
            If PI_HdStruct.Bd.Count < 1 Then
                ' A slip with no body rows is refused here, before any transaction or lock, and
                ' Bd.Count is shown in the message.
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf & _
                            "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If

            '入力可能年月日自、至より小さい日付は不可
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' Same date-range rule as UpdateOneDenpyo: blank limits skip the check, and a date
                ' equal to a limit passes.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自" & _
                                "(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")" & _
                                "以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至" & _
                                "(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")" & _
                                "以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            '---------------------------------------------------------------------
            '   トランザクション開始
            '------------------------------------ ---------------------------------
            If PI_CanCommit Then
                ' The transaction is opened only with PI_CanCommit; otherwise the caller's
                ' transaction holds every write made below.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                CommitFlg = True
            End If

            '---------------------------------------------------------------------
            '   ロック
            '------------------------------------ ---------------------------------
            If PI_NeedSirskLock Then
                ' The supplier lock is skipped when PI_NeedSirskLock is False; the slip header
                ' lock below is always taken. No order header is locked or updated in this
                ' function, so the lock order is at most M42 and then D31.
                status = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                Select Case status
                    Case RTN_INVDATA_ERR, STS_LOCKED
                        UpdateOneDenpyo_IkkatuZei = status : Exit Function
                    Case STS_OK
                    Case Else
                        Exit Function
                End Select
            End If

            '---------------------------------------------------------------------
            '   更新（仕入ヘッダーテーブル）
            '------------------------------------ ---------------------------------
            'ロック
            status = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Lock failures are reported the same way as in UpdateOneDenpyo: RTN_INVDATA_ERR and
            ' STS_LOCKED pass through, and any other status gives -255.
            Select Case status
                Case RTN_INVDATA_ERR, STS_LOCKED
                    UpdateOneDenpyo_IkkatuZei = status : Exit Function
                Case STS_OK
                Case Else
                    Exit Function
            End Select
            '更新
            status = Update_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２１仕入集計テーブル）
            '------------------------------------ ---------------------------------
            status = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            ' Same derived-table delete as UpdateOneDenpyo, but with True as the third argument.
            ' The two R31 tables are neither deleted nor inserted by this function.
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２２退避テーブル）
            '------------------------------------ ---------------------------------
            status = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２４仕入集計前テーブル）
            '------------------------------------ ---------------------------------
            status = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   削除（Ｒ２３期間内支払予定）[再作成/更新の時、すなわち、支払が入力された時だけ]
            '------------------------------------ ---------------------------------
            If PI_HdStruct.AutoMake_KesaiYoteiData <> enmAutoMakeKesaiYotei.None Then
                ' As in UpdateOneDenpyo, schedules are deleted for any mode other than None
                ' and recreated only for ReMake.
                status = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If status <> STS_OK Then Exit Function
            End If

            'もっている現物ボディ分を回す
            If PI_HdStruct.Bd.Count > 0 Then
                ' Every body row goes to Update_D32_SIR_BD whatever its KousinSiji. This path
                ' therefore never inserts or deletes body rows and never touches D22, D23, D33 or
                ' D36.
                For iCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    'データ更新
                    status = Update_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd.Item(iCnt), PI_MntYmd, PO_ErrMsg)
                    ' The first failing row stops the loop. Rows before it are already updated,
                    ' and they are undone only if this call opened the transaction.
                    If status <> STS_OK Then Exit Function
                Next
            End If
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ２１仕入集計テーブル）
            '------------------------------------ ---------------------------------
            status = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' R21, R22 and R24 are inserted after the body updates, mirroring the deletes above,
            ' so they follow the updated body.
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ２２退避テーブル）
            '------------------------------------ ---------------------------------
            status = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            '---------------------------------------------------------------------
            '   追加（Ｒ２４仕入集計前テーブル）
            '------------------------------------ ---------------------------------
            status = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If status <> STS_OK Then Exit Function

            'ReMake
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' Payment schedules are written only for ReMake, with the same arguments as in
                ' UpdateOneDenpyo. Other modes except None leave the slip's schedules deleted.
                status = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.SIHSK_CD, PI_HdStruct.SIME_YMD, _
                                                  PI_HdStruct.GokeiKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                                  PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If status <> STS_OK Then Exit Function
            End If

            '---------------------------------------------------------------------
            '   仕入履歴テーブル（Ｄ８１,Ｄ８２）追加
            '------------------------------------ ---------------------------------
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                '仕入ヘッダ履歴テーブル（Ｄ８１）追加
                status = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                ' History follows the same rule as in UpdateOneDenpyo: only when gunyRIREKI_KBN is
                ' Yes, and after all other writes.
                If status <> STS_OK Then Exit Function

                '仕入ボディ履歴テーブル（Ｄ８２）追加
                status = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If status <> STS_OK Then Exit Function
            End If

            '---------------------------------------------------------------------
            '   終了処理
            '------------------------------------ ---------------------------------
            If PI_CanCommit Then
                ' Clearing CommitFlg after the Commit keeps the Finally block from rolling back
                ' committed work.
                m_Com01.Commit()
                CommitFlg = False
            End If
            UpdateOneDenpyo_IkkatuZei = STS_OK
            Exit Function

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' As in UpdateOneDenpyo, the exception text is combined with this method's class and
            ' name, and the return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Function
        Finally
            ' A rollback happens only when this call opened the transaction and exited before the
            ' Commit, whatever the reason for the exit.
            If PI_CanCommit Then
                If CommitFlg = True Then
                    m_Com01.RollBack()
                    CommitFlg = False
                End If
            End If
        End Try

    End Function

End Class
