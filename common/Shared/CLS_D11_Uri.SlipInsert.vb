' Writes sales slips to the database. WriteFromList walks a list of slip headers and sends each
' one to the insert, update or delete routine named by its KousinSiji, using the IkkatuZei variant
' when DEN_NO is 999999999. Both insert routines run the same core steps: check the slip date
' against the configured input range, take a DATA_NO from numbering, lock the M32_TOKSK row, then
' write the header, the body rows and the rows keyed by DATA_NO. Each routine opens and commits
' its own transaction only when PI_CanCommit is True. WriteFromList passes False to the routines
' it calls, so the whole list shares one transaction. The result is 0 on success, -100 or -150 for
' some lock or missing-row outcomes, and -255 for any other failure, with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Diagnostics
Imports System.Collections.Generic

Imports JBCmn1
Imports FK01

Partial Public Class CLS_D11_Uri
    ''' <summary>
    ''' Connection wrapper whose BeginTrans, Commit and RollBack bracket the writes. Every routine
    ''' here uses this same instance, so a transaction opened by one routine also covers the nested
    ''' calls it makes with PI_CanCommit False.
    ''' </summary>
    Private m_Com01 As Com01

    '---------------------------------------------------------------------------------------
    ' 機能      : リストに設定されたD11_URI_HD、及び付随するデータをDBへ登録/更新/削除する関数
    '
    ' 返り値    : = 0 : 登録/更新/削除 成功
    '             =-100 : データが排他制御により、取得できなかった（更新/削除時のみ）
    '             =-150 : 更新/削除/ロジック削除 対象のデータが存在しなかった
    '             =-255 : エラー発生
    '
    ' 機能説明  : ・同一伝票番号内で更新指示が異なるデータを指定することはできない
    '           :  更新指示'0' + 更新指示'1'（'2'）は可 '1' + '2'は不可。
    '           :  更に、同一伝票番号内で更新指示'0'となるのは１件のみ指定可で複数は不可。
    '
    ' 備考      : ・売上全明細削除時はCLS_D11_Uri_Delクラスで処理する
    '           :   → CLS_D11_Uri_DelクラスのUpdateFromList関数を呼び出すこと
    '           :  （CLS_D11_Uri.UpdateFromList関数ではなく）
    '---------------------------------------------------------------------------------------
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypUriHd), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String, _
                                  Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer

        ' Stays -255 unless a branch sets it, so any GoTo PROC_END or exception without an
        ' explicit code reports a general error.
        Dim RtnVal As Integer = -255
        Dim iRet As Integer
        ' True only between a successful BeginTrans and the Commit. The Finally block rolls back
        ' while it is still True, so an early exit or an exception undoes every slip written so
        ' far.
        Dim CommitFl As Boolean = False
        Dim i As Integer
        Dim wUpdType As enmKouSiji

        Try
            PO_ErrMsg = ""

            ' A Nothing or empty list counts as success, and no transaction is opened.
            If PI_HdList Is Nothing Then
                RtnVal = 0
                GoTo PROC_END
            End If

            If PI_HdList.Count = 0 Then
                '１件も対象データが指定されていない場合は何もしない
                RtnVal = 0
                GoTo PROC_END
            End If

            ' With PI_CanCommit False the caller owns the transaction and must roll back itself
            ' when a nonzero code comes back.
            If PI_CanCommit Then
                'トランザクションを開始する
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_END
                End If
                CommitFl = True
            End If

            '請求の場合一括消費税データは追加アルゴリズムが通常データと異なるため、
            'それぞれ使用する関数を変え明細データ毎に処理を行う
            For i = 0 To PI_HdList.Count - 1
                ' Items are handled in list order, and the first failure stops the loop, so later
                ' items are never touched. A KousinSiji other than Add, Upd or Del matches no
                ' Case, and that item is skipped.
                wUpdType = PI_HdList(i).KousinSiji
                Select Case wUpdType
                    Case enmKouSiji.Add     '登録モード
                        ' DEN_NO 999999999 selects the IkkatuZei insert, called with
                        ' PI_NeedTokskLock True. Every inner call gets PI_CanCommit False so that
                        ' it joins this routine's transaction.
                        If PI_HdList(i).DEN_NO = 999999999 Then
                            '一括消費税データの登録
                            iRet = InsertOneDenpyo_IkkatuZei(PI_HdList(i), _
                                                                PI_MntYmd, _
                                                                False, _
                                                                PO_ErrMsg, PO_SaiWrnMsg, True)
                            ' For inserts, any nonzero result, including -100, leaves RtnVal at
                            ' -255.
                            If iRet <> 0 Then
                                'RollBackは呼び出し元で行うこと
                                GoTo PROC_END
                            End If
                        Else
                            '通常データ登録
                            iRet = InsertOneDenpyo(PI_HdList(i), _
                                                      PI_MntYmd, _
                                                      False, _
                                                      PO_ErrMsg, PO_SaiWrnMsg, PI_AutoUpdate_JyuSyukkaFl)
                            If iRet <> 0 Then
                                'RollBackは呼び出し元で行うこと
                                GoTo PROC_END
                            End If
                        End If

                    ' Updates and deletes choose the IkkatuZei variant by the same DEN_NO test.
                    ' PI_AutoUpdate_JyuSyukkaFl reaches only the normal-slip routines.
                    Case enmKouSiji.Upd
                        If PI_HdList(i).DEN_NO = 999999999 Then
                            '一括消費税データの更新
                            iRet = UpdateOneDenpyo_IkkatuZei(PI_HdList(i), _
                                                                PI_MntYmd, _
                                                                False, PO_ErrMsg, True)
                        Else
                            '通常データ更新
                            iRet = UpdateOneDenpyo(PI_HdList(i), _
                                                      PI_MntYmd, _
                                                      False, PO_ErrMsg, PI_AutoUpdate_JyuSyukkaFl)
                        End If
                        ' Only the update and delete branches pass -150 and -100 through to the
                        ' caller; any other nonzero code becomes -255.
                        If iRet = -150 OrElse iRet = -100 Then
                            RtnVal = iRet     '排他 or 対象データ無し
                            GoTo PROC_END
                        ElseIf iRet <> 0 Then
                            'その他エラー
                            'RollBackは呼び出し元で行うこと
                            GoTo PROC_END
                        End If

                    Case enmKouSiji.Del
                        If PI_HdList(i).DEN_NO = 999999999 Then
                            iRet = DeleteOneDenpyo_IkkatuZei(PI_HdList(i), _
                                                                PI_MntYmd, _
                                                                False, PO_ErrMsg, True)
                        Else
                            iRet = DeleteOneDenpyo(PI_HdList(i), _
                                                      PI_MntYmd, _
                                                      False, PO_ErrMsg, PI_AutoUpdate_JyuSyukkaFl)
                        End If
                        If iRet = -150 OrElse iRet = -100 Then
                            RtnVal = iRet     '排他 or 対象データ無し
                            GoTo PROC_END
                        ElseIf iRet <> 0 Then
                            'その他エラー
                            'RollBackは呼び出し元で行うこと
                            GoTo PROC_END
                        End If

                End Select
            Next

            ' Reached only when every item returned 0. Clearing CommitFl afterwards keeps the
            ' Finally block from rolling back work that is already committed.
            If PI_CanCommit Then
                m_Com01.Commit()
                CommitFl = False
            End If

            RtnVal = 0
PROC_END:

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with its class and
            ' method name. RtnVal stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name
        Finally
            ' Runs on a normal return, after GoTo PROC_END and after an exception alike.
            If PI_CanCommit Then
                If CommitFl Then
                    m_Com01.RollBack()
                    CommitFl = False
                End If
            End If
        End Try

        Return RtnVal

    End Function

    '---------------------------------------------------------------------------------------
    ' 機能      : 売上伝票をDBへ登録する関数
    '
    ' 返り値    : = 0 : 登録成功
    '             =-100 : 対象データなし（DBへの登録中のみのため基本的に発生せず）
    '             =-255 : エラー発生
    '---------------------------------------------------------------------------------------
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypUriHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    ByRef PO_SaiWrnMsg As String, _
                                    Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer
        'このクラスにおける実行中関数の内容に合わせてエラーメッセージを調整する
        Const THIS_FUNC_MEI As String = vbCrLf + "<CLS_D11_Uri.InsertOneDenpyo関数>"

        Dim RtnVal As Integer = -255
        Dim CommitFl As Boolean = False
        ' Starts with all fields zero and is filled by FK01_GetSaiban through ByRef arguments. Its
        ' DATA_NO and MAX_NO later feed the numbering-range warning.
        Dim SaiTyp As FK01.typSaiban = Nothing
        Dim iRet As Integer
        Dim SyukkaNoMax As Integer
        Dim i As Integer
        Dim wUpdType As enmKouSiji
        ' Filled by MakeJyuUpdList with the order headers, each with its JDATA_NO and CNTER, that
        ' this slip touches. Each one is locked and updated after numbering.
        Dim Jyu As New List(Of typJyuUpd)    '受注更新用項目

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '請求時一括消費税データはこの関数では登録できない
            If PI_HdStruct.DEN_NO = 999999999 Then
                ' The DEN_NO 999999999 slip must go through InsertOneDenpyo_IkkatuZei, so this
                ' routine refuses it before any database work and returns -255.
                PO_ErrMsg = "請求時一括消費税伝票の追加処理をこの関数で行うことはできません。" & vbCrLf & _
                            "InsertOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DEN_NO = '" & CStr(PI_HdStruct.DEN_NO) & "'）" & vbCrLf & _
                            THIS_FUNC_MEI
                GoTo PROC_END
            End If

            '---------------------------------------------------------------------
            '伝票日付（年月日）の妥当性チェック
            '---------------------------------------------------------------------
            '入力可能最小値（年月日）が現在設定されていて、条件が 伝票日付 < 入力可能最小値（年月日） の場合
            If Trim(gunyINP_MIN_YMD) <> "" AndAlso _
                       gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                ' The limits and DEN_YMD are compared as strings, so the order matches real dates
                ' only when both use the same fixed-width year-month-day form. A blank limit turns
                ' its check off. Both checks run before any transaction, so a rejection needs no
                ' rollback.
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                GoTo PROC_END
            End If
            '入力可能最大値（年月日）が現在設定されていて、条件が 入力可能最大値（年月日） < 伝票日付 の場合
            If Trim(gunyINP_MAX_YMD) <> "" AndAlso _
                        PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                GoTo PROC_END
            End If

            '更新候補の受注データ項目をリストアップする
            iRet = MakeJyuUpdList(enmKouSiji.Add, PI_HdStruct, Jyu, PO_ErrMsg)
            ' MakeJyuUpdList runs before the transaction begins. A -100 from it becomes this
            ' routine's result; any other failure gives -255.
            If iRet <> 0 Then
                If iRet = -100 Then
                    '対象データ無し
                    RtnVal = -100
                End If
                GoTo PROC_END
            End If

            '----------------------------------------------------------------------
            'ヘッダー入力時点で反映がないボディ入力項目のデフォルト設定
            '----------------------------------------------------------------------
            '配送担当者
            Select Case gunyHAISO_SET_DEFAULT_TANTO
                Case FKDef.genmHaisoDefaultTanto.FromDenpyo '00:ヘッダー担当者設定を初期値とする
                Case FKDef.genmHaisoDefaultTanto.FromMaster '01:得意先マスタ、前回データを初期値とする
                    If PI_HdStruct.M27_TAN_CD.Trim <> "" Then
                        PI_HdStruct.M27_TAN_CD.Trim()
                    Else
                        PI_HdStruct.M32_TAN_CD.Trim()
                    End If
            End Select

            'トランザクションを開始する
            If PI_CanCommit Then
                ' Opened only after validation and order-list building, so rejected input never
                ' starts a transaction. From here on, every exit before Commit is rolled back in
                ' Finally when this routine owns the transaction.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_END
                End If
                CommitFl = True
            End If

            '採番と採番データの更新
            iRet = FK01_GetSaiban(True, "5", _
                                     PI_HdStruct.DEN_YMD, _
                                     SaiTyp.SAIBANHOU, SaiTyp.DATA_NO, SaiTyp.DEN_NO, PO_ErrMsg, _
                                     SaiTyp.MIN_NO, SaiTyp.MAX_NO)
            ' The numbering call, which its heading says also updates the numbering data, returns
            ' the method, DATA_NO, DEN_NO and range limits in SaiTyp. Any failure ends with -255.
            If iRet <> 0 Then
                GoTo PROC_END
            End If
            ' DATA_NO always comes from numbering and keys every row written below. Because
            ' PI_HdStruct is passed ByRef, the caller sees the new number.
            PI_HdStruct.DATA_NO = SaiTyp.DATA_NO
            ' Under the Nyuryoku method the DEN_NO already in the header is kept; under any other
            ' method the numbered DEN_NO replaces it.
            If SaiTyp.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                '入力ではない採番方法の場合
                PI_HdStruct.DEN_NO = SaiTyp.DEN_NO
            End If

            ' Each collected order header is locked using its CNTER and then updated. A lock
            ' result of -150 or -100 is returned as is, while an update failure gives -255.
            For i = 0 To Jyu.Count - 1
                '受注ヘッダーロック、更新
                iRet = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, Jyu(i).JDATA_NO, PO_ErrMsg, Jyu(i).CNTER)
                If iRet = -150 OrElse iRet = -100 Then
                    RtnVal = iRet     '排他 or 対象データ無し
                    GoTo PROC_END
                ElseIf iRet <> 0 Then
                    'その他エラー
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
                iRet = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, Jyu(i).JDATA_NO, PO_ErrMsg)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            Next

            '締め日事前取得は外部関数を使用する
            '（締めマスタではなく請求データ更新用の_SimegoOnly関数なので注意）。
            '受注マスタロックは外部関数を使用する。
            If PI_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi AndAlso
               PI_HdStruct.SIME_TYPE = 0 Then
                '計上済の場合で、請求データの場合は、すでにロックされているはずの
                '締めマスタをもう一度ロックする。
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, _
                         PI_HdStruct.CNTER_Tok, PI_HdStruct.SIME_YMD)
            Else
                ' In every case other than KEIJO_FL Sumi with SIME_TYPE 0, M32_TOKSK is locked
                ' with an empty date instead of SIME_YMD. Both calls here pass True for the lock
                ' flag, whereas the IkkatuZei routine passes its PI_NeedTokskLock argument.
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, PI_HdStruct.CNTER_Tok, "")
            End If
            ' -150 and -100 from the lock are returned unchanged so that the caller can tell them
            ' apart from general errors.
            If iRet = -150 OrElse iRet = -100 Then
                RtnVal = iRet     '排他 or 対象データ無し
                GoTo PROC_END
            ElseIf iRet <> 0 Then
                'その他エラー
                GoTo PROC_END
            End If

            '請求データ更新
            '（請求日・締め日時等の反映を行う）
            iRet = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            ' The closing-date update above is keyed by SEQSK_CD, not the TOKSK_CD locked just
            ' before, and it takes SIME_YMD and PI_MntYmd.
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            'ヘッダー登録
            iRet = Insert_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header is written before any body row. Each body insert receives the header's
            ' DATA_NO together with the header itself.
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            'ボディ登録
            For i = 0 To PI_HdStruct.Bd.Count - 1

                '当ループ内・複数項目のため、Selectを使用せず個別に評価する
                wUpdType = PI_HdStruct.Bd(i).KousinSiji

                ' Only body rows flagged Add are inserted; rows with any other KousinSiji are
                ' skipped without error.
                If wUpdType = enmKouSiji.Add Then
                    'ヘッダーのデータNoを設定する
                    iRet = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                PI_HdStruct, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                    If iRet <> 0 Then
                        'RollBackは呼び出し元で行うこと
                        GoTo PROC_END
                    End If

                    '(2013/01/09 修正）
                    '配送が紐づいていれば出荷チェックを行う
                    If PI_HdStruct.Bd(i).JMEI_SEQ > 0 Then
                        ' A JMEI_SEQ above 0 links the row to an order line. The highest existing
                        ' shipment number is read, the order line's SYUKKA_FL may be updated, and
                        ' a shipment row is inserted that ties the order line to this slip's
                        ' DATA_NO and MEI_SEQ with its SUR and KIN.
                        With PI_HdStruct.Bd(i)
                            ' SyukkaNoMax receives the highest shipment number for this order line, and
                            ' the new shipment takes the next one; for example 3 becomes 4.
                            iRet = GetSyukkaNoMax(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, SyukkaNoMax, 0, PO_ErrMsg)

                            If iRet <> 0 Then
                                'RollBackは呼び出し元で行うこと
                                GoTo PROC_END
                            End If
                            ' When the caller passes PI_AutoUpdate_JyuSyukkaFl False, the order
                            ' line's flag is left as it is and only the shipment row is added.
                            If PI_AutoUpdate_JyuSyukkaFl Then
                                iRet = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, .SYUKKA_FL, PI_MntYmd, PO_ErrMsg)
                                If iRet <> 0 Then
                                    'RollBackは呼び出し元で行うこと
                                    GoTo PROC_END
                                End If
                            End If
                            iRet = Insert_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JYU_NO, .JMEI_SEQ, _
                                                            SyukkaNoMax + 1, PI_HdStruct.DATA_NO, _
                                                            .MEI_SEQ, .SUR, .KIN, PI_MntYmd, PO_ErrMsg)
                            If iRet <> 0 Then
                                'RollBackは呼び出し元で行うこと
                                GoTo PROC_END
                            End If
                        End With
                    End If
                End If
            Next

            ' The four inserts that follow receive only the company code and DATA_NO, so they run
            ' after the header and body rows exist. Any failure among them ends with -255.
            iRet = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                            PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            iRet = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                        PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            iRet = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                        PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            iRet = Insert_R31_SOUKO_HIN_Uri(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            ' ReMake writes KaisyuYotei data through the standard routine with a final 0D
            ' argument. ReMake_Custum uses the custom routine, which also takes KAISYU_YMD. Any
            ' other value writes no KaisyuYotei data.
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                iRet = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec, PI_MntYmd, _
                                                    False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0D)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            ElseIf PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake_Custum Then
                iRet = InsertKaisyuYoteiDataToDB_Custom(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.KAISYU_YMD, PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec, PI_MntYmd, _
                                                    False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            End If

            ' M33_NOUNYUSAKI is updated only when NOUNYU_CD is not blank after trimming.
            If Trim(PI_HdStruct.NOUNYU_CD) <> "" Then
                '納品確認データがある時、M33更新
                iRet = Update_M33_NOUNYUSAKI(PI_HdStruct.KAISYA_CD, PI_HdStruct.NOUNYU_CD, PI_MntYmd, PO_ErrMsg)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            End If

            ' Log rows for the header and for all body rows, tagged Insert, are written only when
            ' gunyRIREKI_KBN is Yes.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRet = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                                 PI_HdStruct.DATA_NO, _
                                                 FKDef.genmLogKbn.Insert, _
                                                 PI_MntYmd, _
                                                 PO_ErrMsg)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
                iRet = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                     PI_HdStruct.DATA_NO, _
                                                     FKDef.genmLogKbn.Insert, _
                                                     PI_MntYmd, _
                                                     PO_ErrMsg)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            End If

            ' Commit happens only after every step above has returned 0.
            If PI_CanCommit Then
                m_Com01.Commit()
                CommitFl = False
            End If

            '*** 警告 ***
            '
            '伝票分類＝売上伝票のデータNoが、
            'あと 　 1,234 件で採番範囲の上限に達します。
            '
            'システム担当者に連絡して下さい。
            If SaiTyp.MAX_NO <> 0 Then
                ' Evaluated after the commit step, so the warning never causes a rollback. For
                ' example, MAX_NO 999999 and DATA_NO 960000 leave 39999, shown as 39,999. With
                ' 50000 or more remaining, or with MAX_NO 0, PO_SaiWrnMsg stays blank.
                If (SaiTyp.MAX_NO - SaiTyp.DATA_NO) < 50000 Then
                    '警告メッセージ作成
                    PO_SaiWrnMsg = "*** 警告 ***" + vbCrLf + vbCrLf + _
                                    "伝票分類＝売上のデータNoが、" + vbCrLf + _
                                    "あと " + Format((SaiTyp.MAX_NO - SaiTyp.DATA_NO), "#,##0") + " 件で採番範囲の上限に達します。" + vbCrLf + vbCrLf + _
                                    "システム担当者に連絡して下さい。"
                End If
            End If

            RtnVal = 0

PROC_END:

        Catch ex As Exception
            ' Same error text as WriteFromList: the exception message followed by this method's
            ' class and name, with RtnVal left at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name
        Finally
            ' When PI_CanCommit is False nothing is rolled back here, and the rows already written
            ' stay pending in the caller's transaction.
            If PI_CanCommit Then
                If CommitFl Then
                    m_Com01.RollBack()
                    CommitFl = False
                End If
            End If
        End Try

        Return RtnVal

    End Function

    '---------------------------------------------------------------------------------------
    ' 機能      : 売上請求一括消費税伝票をDBへ登録する関数
    '
    ' 機能説明  : 請求時の一括消費税伝票の場合の追加アルゴリズムはこちらの関数を使用する
    '　　　　　　（明細データすべてを１トランザクションで処理する）
    '
    ' 返り値    : = 0 : 登録成功
    '             =-100 : 対象データなし（DBへの登録中のみのため基本的に発生せず）
    '             =-255 : エラー発生
    '
    ' 備考      : トランザクションは呼び出し元で開始・コミットすること
    '
    '---------------------------------------------------------------------------------------
    Public Function InsertOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, _
                                              ByVal PI_MntYmd As String, _
                                              ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, _
                                              ByRef PO_SaiWrnMsg As String, _
                                              Optional ByVal PI_NeedTokskLock As Boolean = True) As Integer
        'このクラスにおける実行中関数の内容に合わせてエラーメッセージを調整する
        Const THIS_FUNC_MEI As String = vbCrLf + "<CLS_D11_Uri.InsertOneDenpyo_IkkatuZei関数>"

        Dim RtnVal As Integer = -255
        Dim CommitFl As Boolean = False
        Dim SaiTyp As FK01.typSaiban = Nothing
        Dim iRet As Integer
        Dim i As Integer

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '通常データはこの関数では登録できない
            If PI_HdStruct.DEN_NO <> 999999999 Then
                ' The reverse of the guard in InsertOneDenpyo: only DEN_NO 999999999 is accepted.
                ' This routine never replaces that value with a numbered DEN_NO.
                PO_ErrMsg = "通常伝票の追加処理をこの関数で行うことはできません。" & vbCrLf & _
                            "InsertOneDenpyo関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DEN_NO = '" & CStr(PI_HdStruct.DEN_NO) & "'）" & vbCrLf & _
                            THIS_FUNC_MEI
                GoTo PROC_END
            End If

            'ボディ件数０件は登録不可
            If PI_HdStruct.Bd.Count < 1 Then
                ' The slip must carry at least one body row. With zero rows it stops with -255
                ' before any database work.
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf & _
                            "（PI_HdStruct.Bd.Count = " & CStr(PI_HdStruct.Bd.Count) & "'）" & vbCrLf & _
                            THIS_FUNC_MEI
                GoTo PROC_END
            End If

            '---------------------------------------------------------------------
            '伝票日付（年月日）の妥当性チェック
            '---------------------------------------------------------------------
            '入力可能最小値（年月日）が現在設定されていて、条件が 伝票日付 < 入力可能最小値（年月日） の場合
            If Trim(gunyINP_MIN_YMD) <> "" AndAlso _
                              gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                ' Same string-based date range check as in InsertOneDenpyo, also run before the
                ' transaction opens.
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                GoTo PROC_END
            End If
            '入力可能最大値（年月日）が現在設定されていて、条件が 入力可能最大値（年月日） < 伝票日付 の場合
            If Trim(gunyINP_MAX_YMD) <> "" AndAlso _
                             PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"

                GoTo PROC_END
            End If

            'トランザクションを開始する
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_END
                End If
                CommitFl = True
            End If

            '採番と採番データの更新
            iRet = FK01_GetSaiban(True, "5", _
                                     PI_HdStruct.DEN_YMD, _
                                     SaiTyp.SAIBANHOU, SaiTyp.DATA_NO, SaiTyp.DEN_NO, PO_ErrMsg, _
                                     SaiTyp.MIN_NO, SaiTyp.MAX_NO)
            If iRet <> 0 Then
                GoTo PROC_END
            End If

            'データNoは一括伝票でも採番する（ボディに紐づいて登録されているため）
            PI_HdStruct.DATA_NO = SaiTyp.DATA_NO

            '締め日事前取得は外部関数を使用する
            '（締めマスタではなく請求データ更新用の_SimegoOnly関数なので注意）。
            '受注マスタロックは外部関数を使用する。
            If PI_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi AndAlso
               PI_HdStruct.SIME_TYPE = 0 Then
                '計上済の場合で、請求データの場合は、すでにロックされているはずの
                '締めマスタをもう一度ロックする。
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, _
                                         PI_NeedTokskLock, PO_ErrMsg, PI_HdStruct.CNTER_Tok, PI_HdStruct.SIME_YMD)
            Else
                ' The lock flag comes from the caller's PI_NeedTokskLock, which WriteFromList
                ' passes as True. SIME_YMD is passed only when KEIJO_FL is Sumi and SIME_TYPE is
                ' 0.
                iRet = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, _
                                         PI_NeedTokskLock, PO_ErrMsg, PI_HdStruct.CNTER_Tok, "")
            End If
            If iRet = -150 OrElse iRet = -100 Then
                RtnVal = iRet     '排他 or 対象データ無し
                GoTo PROC_END
            ElseIf iRet <> 0 Then
                'その他エラー
                GoTo PROC_END
            End If

            'ヘッダー登録
            iRet = Insert_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            'ボディ登録
            If PI_HdStruct.Bd.Count > 0 Then
                ' Unlike InsertOneDenpyo, every body row is inserted whatever its KousinSiji. No
                ' order headers, shipment rows, SimegoOnly update, R31 rows or M33 update are
                ' written; R11, R12 and R14 still follow, keyed by DATA_NO.
                For i = 0 To PI_HdStruct.Bd.Count - 1

                    'ヘッダーのデータNoを設定する
                    iRet = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                PI_HdStruct, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                    If iRet <> 0 Then
                        'RollBackは呼び出し元で行うこと
                        GoTo PROC_END
                    End If
                Next
            End If
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            iRet = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                            PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            iRet = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                        PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            iRet = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                             PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                'RollBackは呼び出し元で行うこと
                GoTo PROC_END
            End If

            ' KaisyuYotei handling matches InsertOneDenpyo: standard routine for ReMake, custom
            ' routine with KAISYU_YMD for ReMake_Custum, and none otherwise.
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                iRet = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.SEQSK_CD, _
                                                    PI_HdStruct.SIME_YMD, _
                                                    PI_HdStruct.GokeiKin_for_KaisyuYoteiData, _
                                                    PI_HdStruct.KaisyuMstRec, _
                                                    PI_MntYmd, False, PO_ErrMsg, _
                                                    PI_HdStruct.DATA_NO, 0D)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            ElseIf PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake_Custum Then
                iRet = InsertKaisyuYoteiDataToDB_Custom(PI_HdStruct.KAISYA_CD,
                                                           PI_HdStruct.SEQSK_CD,
                                                           PI_HdStruct.SIME_YMD,
                                                           PI_HdStruct.KAISYU_YMD,
                                                           PI_HdStruct.GokeiKin_for_KaisyuYoteiData,
                                                           PI_HdStruct.KaisyuMstRec,
                                                           PI_MntYmd, False, PO_ErrMsg, _
                                                           PI_HdStruct.DATA_NO)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            End If

            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                iRet = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                                 PI_HdStruct.DATA_NO, _
                                                 FKDef.genmLogKbn.Insert, _
                                                 PI_MntYmd, _
                                                 PO_ErrMsg)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
                iRet = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                     PI_HdStruct.DATA_NO, _
                                                     FKDef.genmLogKbn.Insert, _
                                                     PI_MntYmd, _
                                                     PO_ErrMsg)
                If iRet <> 0 Then
                    'RollBackは呼び出し元で行うこと
                    GoTo PROC_END
                End If
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                CommitFl = False
            End If

            '*** 警告 ***
            '
            '伝票分類＝売上伝票のデータNoが、
            'あと 　 1,234 件で採番範囲の上限に達します。
            '
            'システム担当者に連絡して下さい。
            If SaiTyp.MAX_NO <> 0 Then
                ' Same remaining-range warning as InsertOneDenpyo. It is built after the commit
                ' step and is skipped when MAX_NO is 0.
                If (SaiTyp.MAX_NO - SaiTyp.DATA_NO) < 50000 Then
                    '警告メッセージ作成
                    PO_SaiWrnMsg = "*** 警告 ***" + vbCrLf + vbCrLf + _
                                    "伝票分類＝売上のデータNoが、" + vbCrLf + _
                                    "あと " + Format((SaiTyp.MAX_NO - SaiTyp.DATA_NO), "#,##0") + " 件で採番範囲の上限に達します。" + vbCrLf + vbCrLf + _
                                    "システム担当者に連絡して下さい。"
                End If
            End If
            RtnVal = 0

PROC_END:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If CommitFl Then
                    m_Com01.RollBack()
                    CommitFl = False
                End If
            End If
        End Try

        Return RtnVal

    End Function

End Class
