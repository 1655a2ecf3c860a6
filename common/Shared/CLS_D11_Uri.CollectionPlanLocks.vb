' Rebuilds collection schedule rows for a billing target, takes row locks with counter checks on
' order headers, sales headers and the customer master, reads shipment-number statistics for an
' order detail, and increments update counters on order header and detail rows. Every function
' starts its result at -255, sets 0 only on its success path, and reports failures through
' PO_ErrMsg. Both schedule writers follow one sequence: build rows in a list, optionally begin a
' transaction on m_Com01, delete existing rows by data number or by billing target plus closing
' date, insert the list, then commit. Their Finally blocks roll back a transaction they opened but
' did not commit. The lock functions read CNTER, with UPDLOCK for the headers and for the customer
' master when asked, and compare it with the value the caller read earlier; the update functions
' increment CNTER so later checks see the change.
Option Strict Off
Option Explicit On

Partial Public Class CLS_D11_Uri

    '---------------------------------------------------------------------------
    ' クラス変数宣言
    '---------------------------------------------------------------------------

#Region "回収予定操作処理"
    ''' <summary>
    ''' 回収予定情報をDBに挿入
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_SimeYmd">請求締日</param>
    ''' <param name="PI_UriKin">売上金額</param>
    ''' <param name="PI_KaisyuMstRec">回収方法マスタレコード</param>
    ''' <param name="PI_MntYmd">処理日付</param>
    ''' <param name="PI_CanCommit">True:内部でトランザクション開始・ロールバック・コミットの制御を行う</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <param name="PI_DataNo">(省略可)データNo(売上)</param>
    ''' <param name="PI_SeiqZan">(省略可)請求残額</param>
    ''' <returns>0:正常、-255:異常</returns>
    Public Function InsertKaisyuYoteiDataToDB(ByVal PI_KaisyaCd As String,
                                              ByVal PI_SeqskCd As String,
                                              ByVal PI_SimeYmd As String,
                                              ByVal PI_UriKin As Decimal,
                                              ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu,
                                              ByVal PI_MntYmd As String,
                                              ByVal PI_CanCommit As Boolean,
                                              ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_DataNo As Integer = 0,
                                              Optional ByVal PI_SeiqZan As Decimal = 0) As Integer

        Const FNC_NAME As String = "InsertKaisyuYoteiDataToDB"    ' この関数の名前
        ' The result stays -255 unless the success assignment at the end of the Try is reached, so
        ' every GoTo ExitPath and every caught exception returns -255.
        InsertKaisyuYoteiDataToDB = -255

        Dim l_intRtn As Integer
        Dim typKaisyuYotei As typKaisyuYotei
        Dim l_lstKaisyuYotei As New List(Of typKaisyuYotei)
        ' One work record is filled, added to the list, then partly refilled for the next row;
        ' company, billing target, data number, closing date and SEIQ_ZAN are set once and are not
        ' reassigned for later rows.
        typKaisyuYotei = New typKaisyuYotei
        ' Holds the part of the sales amount not yet given to a split row; it starts at the full
        ' amount and becomes the amount of the last row.
        Dim l_decUriKinZan As Decimal
        ' Set only after BeginTrans succeeds and cleared right after Commit, so Finally rolls back
        ' exactly when this method opened a transaction that was not committed.
        Dim l_blnTranStart As Boolean = False

        Try

            '移送先変数初期化
            PO_ErrMsg = ""

            '移送先領域のクリア
            l_lstKaisyuYotei.Clear()

            '内部で使用する変数の初期化
            l_decUriKinZan = PI_UriKin

            '回収予定構造体に初期値を設定
            typKaisyuYotei.Initialize()
            typKaisyuYotei.KAISYA_CD = PI_KaisyaCd
            typKaisyuYotei.SEQSK_CD = PI_SeqskCd
            ' PI_DataNo defaults to 0, and 0 also selects the billing-target-plus-closing-date key
            ' for the delete further down.
            typKaisyuYotei.DATA_NO = PI_DataNo
            ' The stored closing date is converted with Com06_DDto99, while the raw PI_SimeYmd is
            ' what FK01_CalcYoteiYmd and the delete receive.
            typKaisyuYotei.SIME_YMD = Com06_DDto99(PI_SimeYmd)
            '2014/02/13 請求先変更対応 start
            typKaisyuYotei.SEIQ_ZAN = PI_SeiqZan
            '2014/02/13 請求先変更対応 end

            '回収マスタに登録されているデータで回収予定日を設定する
            Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                ' Example: with KIJUN_KIN 100000 and sales of 150000, the first row takes 50000 on
                ' the second schedule and the remaining 100000 goes to the first schedule below.
                ' At 100000 or less no split row is made, and the whole amount uses the first
                ' schedule.
                Case FKDef.genmHaibunHouFl.Over
                    If PI_UriKin > PI_KaisyuMstRec.KIJUN_KIN Then
                        '基準額よりも売上金額の方が大きい場合は、回収１と２でそれぞれ回収金額を保持する
                        '１つ目は、基準額を超えた分を回収ＳＥＱ２で設定
                        typKaisyuYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                        typKaisyuYotei.KAISYU_KIN = PI_UriKin - PI_KaisyuMstRec.KIJUN_KIN
                        ' FK01_CalcYoteiYmd derives the due date from the closing date and the
                        ' second schedule's month offset and day, writing it into KAISYU_YMD by
                        ' reference. A nonzero result aborts before any transaction or delete, so
                        ' existing rows stay untouched.
                        l_intRtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, typKaisyuYotei.KAISYU_YMD)
                        If l_intRtn <> 0 Then
                            PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & "(請求先コード[" & PI_SeqskCd & "]" & "　請求締日[" & PI_SimeYmd & "]" & "　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]" & "　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                            GoTo ExitPath
                        End If
                        ' Converted with the same Com06_DDto99 as SIME_YMD, so both stored dates
                        ' share one format.
                        typKaisyuYotei.KAISYU_YMD = Com06_DDto99(typKaisyuYotei.KAISYU_YMD)
                        '移送先へ
                        l_lstKaisyuYotei.Add(typKaisyuYotei)
                        '残額を算出
                        l_decUriKinZan = l_decUriKinZan - typKaisyuYotei.KAISYU_KIN
                    End If
                ' A rate of 0 or less falls through with no split row. Example: sales of 10000 at
                ' HAIBUN_RITU 30 give 3000 on the second schedule and 7000 on the first. At 100
                ' the first-schedule row is still inserted, with amount 0.
                Case FKDef.genmHaibunHouFl.Ritu
                    '-- 2011/07/04 売上金額に対し、割合で設定することが可能 --
                    If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                        '回収金額は端数処理の結果
                        typKaisyuYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                        ' The share is rounded to 0 decimals with Com07_RoundKbn.UpDown before it
                        ' is subtracted, so the two rows always add up to the original sales
                        ' amount.
                        typKaisyuYotei.KAISYU_KIN = COM07_RoundDecimal((PI_UriKin * PI_KaisyuMstRec.HAIBUN_RITU) / 100, 0, Com07_RoundKbn.UpDown, False)
                        l_intRtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, typKaisyuYotei.KAISYU_YMD)
                        If l_intRtn <> 0 Then
                            PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & "(請求先コード[" & PI_SeqskCd & "]" & "　請求締日[" & PI_SimeYmd & "]" & "　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]" & "　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                            GoTo ExitPath
                        End If
                        typKaisyuYotei.KAISYU_YMD = Com06_DDto99(typKaisyuYotei.KAISYU_YMD)
                        '移送先へ
                        l_lstKaisyuYotei.Add(typKaisyuYotei)
                        '残額を算出
                        l_decUriKinZan = l_decUriKinZan - typKaisyuYotei.KAISYU_KIN
                    End If

            End Select

            '残った金額を回収ＳＥＱ１で設定
            typKaisyuYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1
            ' Any HAIBUN_HOU_FL other than Over or Ritu, or a case whose condition failed, arrives
            ' here with the full sales amount and yields a single row. Otherwise this row carries
            ' whatever remains after the split row.
            typKaisyuYotei.KAISYU_KIN = l_decUriKinZan
            ' Same date derivation as the split row, but with KAISYU_MON_1 and KAISYU_DAY_1; the
            ' failure message names these first-schedule values.
            l_intRtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1, typKaisyuYotei.KAISYU_YMD)
            If l_intRtn <> 0 Then
                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & "(請求先コード[" & PI_SeqskCd & "]" & "　請求締日[" & PI_SimeYmd & "]" & "　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]" & "　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                GoTo ExitPath
            End If
            typKaisyuYotei.KAISYU_YMD = Com06_DDto99(typKaisyuYotei.KAISYU_YMD)
            '移送先へ
            l_lstKaisyuYotei.Add(typKaisyuYotei)

            'トランザクション開始
            If PI_CanCommit Then
                ' When PI_CanCommit is False the caller owns the transaction: nothing here begins,
                ' commits or rolls back, so a failed delete or insert is left for the caller to
                ' undo.
                If (m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo ExitPath
                End If
                l_blnTranStart = True
            End If

            '対象削除処理
            If PI_DataNo = 0 Then
                '削除処理(請求先コード＋締日キー)
                l_intRtn = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_SeqskCd, PI_SimeYmd, PO_ErrMsg)
            Else
                '削除処理(データNoキー)
                l_intRtn = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If
            ' Existing rows are removed before inserting, so calling again for the same key
            ' replaces the schedule rather than duplicating it. The delete and insert helpers fill
            ' PO_ErrMsg themselves on failure.
            If l_intRtn <> 0 Then
                GoTo ExitPath
            End If

            ' Rows are inserted in list order: the split row first when one was made, then the
            ' first-schedule row. The first insert failure stops the loop, and the Finally
            ' rollback discards earlier work of this call when this method owns the transaction.
            For i As Integer = 0 To l_lstKaisyuYotei.Count - 1
                '追加処理
                l_intRtn = Insert_R13_KAISYU_YOTEI(l_lstKaisyuYotei(i), PI_MntYmd, PO_ErrMsg)
                If l_intRtn <> 0 Then
                    GoTo ExitPath
                End If
            Next

            'トランザクション終了
            If PI_CanCommit Then
                ' l_blnTranStart is cleared right after Commit, so Finally does not roll back work
                ' that was already committed.
                m_Com01.Commit()
                l_blnTranStart = False
            End If

            InsertKaisyuYoteiDataToDB = 0
        Catch ex As Exception
            ' The StackTrace is created inside this method, so frame 0 is this function; its
            ' declaring type and name are appended to the exception text, and the return value
            ' stays -255.
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        stack0.GetMethod().Name
        Finally
            ' GoTo ExitPath leaves the Try block and Finally still runs on that exit, so any
            ' failure after BeginTrans rolls back here; after Commit l_blnTranStart is False and
            ' nothing is undone.
            If PI_CanCommit Then
                If l_blnTranStart Then
                    'トランザクションをロールバックします
                    m_Com01.RollBack()
                    l_blnTranStart = False
                End If
            End If
        End Try
' ExitPath sits after End Try, so each jump here leaves the function with the result still -255
' and PO_ErrMsg already set.
ExitPath:
    End Function

    ''' <summary>
    ''' 回収予定情報をDBに挿入(回収予定日カスタム)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_SimeYmd">請求締日</param>
    ''' <param name="PI_KaisyuYmd">回収予定日(変更用)</param>
    ''' <param name="PI_UriKin">売上金額</param>
    ''' <param name="PI_KaisyuMstRec">回収方法マスタレコード</param>
    ''' <param name="PI_MntYmd">処理日付</param>
    ''' <param name="PI_CanCommit">True:内部でトランザクション開始・ロールバック・コミットの制御を行う</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <param name="PI_DataNo">(省略可)データNo(売上)</param>
    ''' <returns>0:正常、-255:異常</returns>
    Public Function InsertKaisyuYoteiDataToDB_Custom(ByVal PI_KaisyaCd As String,
                                                     ByVal PI_SeqskCd As String,
                                                     ByVal PI_SimeYmd As String,
                                                     ByVal PI_KaisyuYmd As String,
                                                     ByVal PI_UriKin As Decimal,
                                                     ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu,
                                                     ByVal PI_MntYmd As String,
                                                     ByVal PI_CanCommit As Boolean,
                                                     ByRef PO_ErrMsg As String,
                                                     Optional ByVal PI_DataNo As Integer = 0) As Integer

        Const FNC_NAME As String = "InsertKaisyuYoteiDataToDB_Custom"    ' この関数の名前
        ' Uses the same -255 default and success-only assignment as InsertKaisyuYoteiDataToDB.
        InsertKaisyuYoteiDataToDB_Custom = -255

        Dim l_intRtn As Integer
        Dim typKaisyuYotei As typKaisyuYotei
        Dim l_lstKaisyuYotei As New List(Of typKaisyuYotei)
        typKaisyuYotei = New typKaisyuYotei
        Dim l_blnTranStart As Boolean = False

        Try

            '移送先変数初期化
            PO_ErrMsg = ""

            '回収予定日が未設定は更新を行わない
            If PI_KaisyuYmd.Trim = "" Then
                ' A blank or whitespace-only due date is rejected before any transaction or
                ' delete, so existing schedule rows are left as they are.
                PO_ErrMsg = "システムエラー　回収予定日が指定されていません"
                GoTo ExitPath
            End If

            '移送先領域のクリア
            l_lstKaisyuYotei.Clear()

            '売上がある場合は登録用データを設定する
            If PI_UriKin <> 0 Then
                '回収予定構造体に初期値を設定
                typKaisyuYotei.Initialize()
                ' Only a nonzero amount builds a row, and no split or date derivation happens. The
                ' caller's date, converted with Com06_DDto99, and the full sales amount form one
                ' row on the first schedule type, KAISYU_SYU_FL_1 is the only master field read,
                ' and SEIQ_ZAN is not assigned.
                typKaisyuYotei.KAISYA_CD = PI_KaisyaCd
                typKaisyuYotei.SEQSK_CD = PI_SeqskCd
                typKaisyuYotei.DATA_NO = PI_DataNo
                typKaisyuYotei.SIME_YMD = Com06_DDto99(PI_SimeYmd)
                typKaisyuYotei.KAISYU_YMD = Com06_DDto99(PI_KaisyuYmd)
                typKaisyuYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1
                typKaisyuYotei.KAISYU_KIN = PI_UriKin

                '移送先へ
                l_lstKaisyuYotei.Add(typKaisyuYotei)
            End If

            'トランザクション開始
            If PI_CanCommit Then
                If (m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo ExitPath
                End If
                l_blnTranStart = True
            End If

            '対象削除処理
            If PI_DataNo = 0 Then
                '削除処理(請求先コード＋締日キー)
                l_intRtn = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_SeqskCd, PI_SimeYmd, PO_ErrMsg)
            Else
                '削除処理(データNoキー)
                l_intRtn = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If
            ' The delete runs even when PI_UriKin is 0, so a zero amount clears the existing
            ' schedule for the key and inserts nothing.
            If l_intRtn <> 0 Then
                GoTo ExitPath
            End If

            ' With a zero amount the list is already empty, so this guard and the loop give the
            ' same outcome.
            If PI_UriKin <> 0 Then
                For i As Integer = 0 To l_lstKaisyuYotei.Count - 1
                    '追加処理
                    l_intRtn = Insert_R13_KAISYU_YOTEI(l_lstKaisyuYotei(i), PI_MntYmd, PO_ErrMsg)
                    If l_intRtn <> 0 Then
                        GoTo ExitPath
                    End If
                Next
            End If

            'トランザクション終了
            If PI_CanCommit Then
                m_Com01.Commit()
                l_blnTranStart = False
            End If

            InsertKaisyuYoteiDataToDB_Custom = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                        stack0.GetMethod().Name
        Finally
            ' Rolls back only when this method began the transaction and did not reach Commit, the
            ' same rule as InsertKaisyuYoteiDataToDB.
            If PI_CanCommit Then
                If l_blnTranStart Then
                    'トランザクションをロールバックします
                    m_Com01.RollBack()
                    l_blnTranStart = False
                End If
            End If
        End Try
ExitPath:
    End Function

#End Region

    ''' <summary>
    ''' D06_JYU_HD排他処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <returns>0:正常終了、-100:ロックエラー、-150:該当レコードなし、-255:例外エラー</returns>
    ''' <remarks></remarks>
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_JDataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Const FNC_NAME As String = "Lock_D06_JYU_HD"    ' この関数の名前
        ' Returns -255 on a lock error or any other read failure, -100 on a counter mismatch, and
        ' -150 when the read reports Inv. It returns 0 when the row is read and either the counter
        ' matches or PI_OldCnter is -1.
        Lock_D06_JYU_HD = -255

        Dim l_enmRtn1 As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_dstWk As DataSet = Nothing

        Try
            '変数初期化
            PO_ErrMsg = ""
            l_strSQL = ""

            'キーチェック
            l_strSQL = ""
            ' WITH (UPDLOCK) makes SQL Server take an update lock on the matched row, blocking
            ' other UPDLOCK readers and writers until the current transaction ends. Outside an
            ' explicit transaction the lock ends with the statement, so callers need an open
            ' transaction for it to protect later updates.
            l_strSQL = l_strSQL & "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            ' The data number is concatenated as a number, and the company code has single quotes
            ' doubled so it stays inside its literal.
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            l_dstWk = New DataSet
            ' ExecuteAdapter fills l_dstWk and reports the outcome as a Com01Err value. LockErr,
            ' Ok and Inv are each handled separately; anything else falls to the generic
            ' lock-failure message.
            l_enmRtn1 = m_Com01.ExecuteAdapter(l_strSQL, l_dstWk, "")
            If l_enmRtn1 = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新できません。" & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                GoTo ExitPath
            ElseIf l_enmRtn1 = Com01Def.Com01Err.Ok Then
                '排他チェック
                If PI_OldCnter = -1 OrElse CInt(l_dstWk.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                    'OK
                Else
                    ' PI_OldCnter -1 skips the counter check and only takes the lock; otherwise
                    ' the stored CNTER must still equal the value the caller read, because
                    ' Update_D06_JYU_HD increments it on each change. Example: the caller read 5
                    ' and another session moved it to 6, so this returns -100. The Ok branch reads
                    ' Rows(0) directly.
                    Lock_D06_JYU_HD = -100
                    PO_ErrMsg = "対象の受注データに対して、他処理から更新処理が行われています。" & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    GoTo ExitPath
                End If
            ElseIf l_enmRtn1 = Com01Def.Com01Err.Inv Then
                ' Inv is reported as the order header having been deleted.
                Lock_D06_JYU_HD = -150
                PO_ErrMsg = "対象の受注データは既に削除されています。" & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                GoTo ExitPath
            Else
                PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbNewLine & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                GoTo ExitPath
            End If

            Lock_D06_JYU_HD = 0

            '後処理

        ExitPath:
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        stack0.GetMethod().Name
        Finally

            ' Cleanup has its own Try, so a Dispose failure cannot replace a result or message
            ' already set. Because ExitPath sits at the end of the Try block, the DataSet is
            ' disposed on every exit.
            Try
                If Not (l_dstWk Is Nothing) Then
                    l_dstWk.Dispose()
                    l_dstWk = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' 得意先マスタロック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PI_NeedLock">ロック(True:更新時関数内でのロック)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <param name="PI_OldCnter">カウンタ値</param>
    ''' <param name="PI_DenSimeYmd">更新する伝票の締日(省略した場合請求確定日付のチェックを行わない)</param>
    ''' <returns>0:正常、-100:他処理から更新済み、-150:該当レコードなし、-200:請求確定済み、-255:異常</returns>
    ''' <remarks></remarks>
    Public Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String,
                                   ByVal PI_TokskCd As String,
                                   ByVal PI_NeedLock As Boolean,
                                   ByRef PO_ErrMsg As String,
                                   Optional ByVal PI_OldCnter As Integer = -1,
                                   Optional ByVal PI_DenSimeYmd As String = "") As Integer
        Const FNC_NAME As String = "Lock_M32_TOKSK"    ' この関数の名前
        ' Returns -100 on a counter mismatch, -150 on Inv, and -200 when billing is already
        ' confirmed for the slip's closing date. A lock error or other read failure leaves -255.
        Lock_M32_TOKSK = -255

        Dim l_enmRtn1 As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_dstWk As DataSet = Nothing
        Dim l_strWkSeiq As String   '請求締日
        Dim l_strWkDenSime As String  '伝票の締日

        Try
            '変数初期化
            PO_ErrMsg = ""
            l_strSQL = ""

            'キーチェック
            l_strSQL = ""
            ' With PI_NeedLock False the same columns are read without UPDLOCK, so the counter and
            ' billing checks run without blocking other sessions.
            If PI_NeedLock Then
                l_strSQL = l_strSQL & "SELECT CNTER, TOKSK_RM, SEIQ_KAKUTEI_YMD FROM M32_TOKSK WITH (UPDLOCK) "
            Else
                l_strSQL = l_strSQL & "SELECT CNTER, TOKSK_RM, SEIQ_KAKUTEI_YMD FROM M32_TOKSK "
            End If

            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            l_dstWk = New DataSet
            l_enmRtn1 = m_Com01.ExecuteAdapter(l_strSQL, l_dstWk, "")
            ' A lock error gets its own message but keeps the -255 result.
            If l_enmRtn1 = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新できません。" & vbNewLine & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                GoTo ExitPath
            ElseIf l_enmRtn1 = Com01Def.Com01Err.Ok Then
                '排他チェック
                If PI_OldCnter <> -1 AndAlso CInt(l_dstWk.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                    ' This is the same counter rule as the header locks, written as a negative
                    ' test: any PI_OldCnter other than -1 must equal the stored CNTER.
                    Lock_M32_TOKSK = -100
                    PO_ErrMsg = "対象の得意先マスタに対して、他処理から更新が行われています。" & vbNewLine & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    GoTo ExitPath
                End If
                ''更新する伝票の締日が請求確定後かを確認する
                If PI_DenSimeYmd = "" Then
                Else
                    '請求確定日付を西暦に変換する
                    l_strWkSeiq = Com06_99toDD(CStr(l_dstWk.Tables(0).Rows(0)("SEIQ_KAKUTEI_YMD")).Trim)
                    '伝票締日を西暦に変換する
                    l_strWkDenSime = Com06_99toDD(PI_DenSimeYmd)
                    '請求確定日付のチェック
                    '   請求確定日付が未設定の場合はOKなので中には入らない
                    '   請求確定日付には請求確定処理時に登録後 "99999999" に更新しています。
                    '   この為請求先締日のチェックの場合 "99999999" は引っかかってしまうので
                    '   請求確定日付と請求確定日付が 未設定 - "99999999"仮日付 の間のチェックも必要となる。
                    '   "99999999"仮日付と"99999999"仮日付 の間のチェックも必要(請求確定が解除された場合を含む)
                    '   請求確定日付が締日付以上の場合はNG
                    If l_strWkSeiq = "" OrElse l_strWkSeiq < l_strWkDenSime Then
                        '請求確定済みでない OK
                    Else
                        '請求確定チェックエラーなのでエラーを返す
                        Lock_M32_TOKSK = -200
                        ' SEIQ_KAKUTEI_YMD and PI_DenSimeYmd are both converted with Com06_99toDD
                        ' and compared as strings, so the order is correct only when both share
                        ' one fixed-width year-month-day layout. A blank confirmed date passes, as
                        ' does a confirmed date earlier than the slip's closing date; an equal or
                        ' later one returns -200. An empty PI_DenSimeYmd skips the check, and the
                        ' message names the customer from TOKSK_RM and the slip date formatted by
                        ' Com06_DayFmt.
                        PO_ErrMsg = CStr(l_dstWk.Tables(0).Rows(0)("TOKSK_RM")).Trim & " [" & PI_TokskCd & "]　は " & Com06_DayFmt(l_strWkDenSime) & " で請求確定済みです。" & vbNewLine & "請求締切日が " & Com06_DayFmt(l_strWkDenSime) & " の伝票は登録できません"

                        GoTo ExitPath
                    End If

                End If
            ElseIf l_enmRtn1 = Com01Def.Com01Err.Inv Then
                ' Inv is reported as the customer record having been deleted.
                Lock_M32_TOKSK = -150
                PO_ErrMsg = "対象の得意先マスタは既に削除されています。" & vbNewLine & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                GoTo ExitPath
            Else
                PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" & vbNewLine & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                GoTo ExitPath
            End If

            Lock_M32_TOKSK = 0

            '後処理

        ExitPath:
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                        stack0.GetMethod().Name
        Finally

            ' Disposal is guarded the same way as in Lock_D06_JYU_HD, so a cleanup failure never
            ' changes the returned code.
            Try
                If Not (l_dstWk Is Nothing) Then
                    l_dstWk.Dispose()
                    l_dstWk = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' D11_URI_HD排他処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">売上データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <returns>0:正常終了、-100:ロックエラー、-150:該当レコードなし、-255:例外エラー</returns>
    Public Function Lock_D11_URI_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Const FNC_NAME As String = "Lock_D11_URI_HD"    ' この関数の名前
        ' Follows the same flow and return codes as Lock_D06_JYU_HD, applied to the sales header
        ' keyed by DATA_NO and company.
        Lock_D11_URI_HD = -255

        Dim l_enmRtn1 As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_dstWk As DataSet = Nothing

        Try
            '変数初期化
            PO_ErrMsg = ""
            l_strSQL = ""

            'キーチェック
            l_strSQL = ""
            ' As with the order header, the UPDLOCK lasts only as long as the transaction the
            ' connection is in.
            l_strSQL = l_strSQL & "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " DATA_NO = " & PI_DataNo & " AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            l_dstWk = New DataSet
            l_enmRtn1 = m_Com01.ExecuteAdapter(l_strSQL, l_dstWk, "")
            If l_enmRtn1 = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新できません。" & vbNewLine & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                GoTo ExitPath
            ElseIf l_enmRtn1 = Com01Def.Com01Err.Ok Then
                '排他チェック
                If PI_OldCnter = -1 OrElse CInt(l_dstWk.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                    'OK
                Else
                    ' Example: the caller passes counter 3, but the row now holds 4 after another
                    ' update, so this returns -100. Passing -1 skips the comparison.
                    Lock_D11_URI_HD = -100
                    PO_ErrMsg = "対象の売上データに対して、他処理から更新処理が行われています。" & vbNewLine & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    GoTo ExitPath
                End If
            ElseIf l_enmRtn1 = Com01Def.Com01Err.Inv Then
                ' Inv is reported as the sales header having been deleted.
                Lock_D11_URI_HD = -150
                PO_ErrMsg = "対象の売上データは既に削除されています。" & vbNewLine & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                GoTo ExitPath
            Else
                PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbNewLine & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                GoTo ExitPath
            End If

            Lock_D11_URI_HD = 0

            '後処理

        ExitPath:
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        stack0.GetMethod().Name
        Finally

            Try
                If Not (l_dstWk Is Nothing) Then
                    l_dstWk.Dispose()
                    l_dstWk = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' 出荷Noの最大値・データ数取得
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PI_JMeiSeq">受注明細SEQ</param>
    ''' <param name="PO_SyukkaNoMax">出荷Noの最大値返却用</param>
    ''' <param name="PO_SyukkaCnt">出荷Noのデータ数返却用</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <returns>0:正常終了、-255:処理エラー</returns>
    ''' <remarks></remarks>
    Private Function GetSyukkaNoMax(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_JDataNo As Integer, _
                                    ByVal PI_JMeiSeq As Integer, _
                                    ByRef PO_SyukkaNoMax As Integer, _
                                    ByRef PO_SyukkaCnt As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer
        Const FNC_NAME As String = "GetSyukkaNoMax"    ' この関数の名前
        ' Returns 0 with both outputs set, or -255 with a message when the read fails.
        GetSyukkaNoMax = -255

        Dim l_enmRtn As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_dstWk As DataSet = Nothing

        Try
            '変数初期化
            PO_SyukkaNoMax = 0
            PO_SyukkaCnt = 0
            PO_ErrMsg = ""

            l_strSQL = ""

            'データ抽出
            l_strSQL = l_strSQL & "SELECT "
            ' MAX and COUNT without GROUP BY return exactly one row even when no shipment matches;
            ' MAX is NULL then and ISNULL turns it into 0, while COUNT is already 0. Example:
            ' shipment numbers 1, 2 and 4 give a max of 4 and a count of 3.
            l_strSQL = l_strSQL & " ISNULL(MAX(JSR.SYUKKA_NO), 0) AS SYUKKA_NO_MAX, "
            l_strSQL = l_strSQL & " ISNULL(COUNT(JSR.SYUKKA_NO), 0) AS SYUKKA_CNT "

            l_strSQL = l_strSQL & "FROM "
            l_strSQL = l_strSQL & " D08_JYU_SYUKKA AS JSR "

            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " JSR.JDATA_NO = " & PI_JDataNo & " AND"
            l_strSQL = l_strSQL & " JSR.JMEI_SEQ = " & PI_JMeiSeq & " AND"
            ' The company filter comes from FK01.gstrKaiCd, with quotes doubled.
            l_strSQL = l_strSQL & " JSR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            l_dstWk = New DataSet
            ' The query runs on FK01.gcnnMain, whereas the other functions in this class use
            ' m_Com01.
            l_enmRtn = FK01.gcnnMain.ExecuteAdapter(l_strSQL, l_dstWk, "")
            If l_enmRtn <> Com01Def.Com01Err.Ok Then
                ' Inv is treated as success, returning 0 with both outputs still 0.
                If l_enmRtn = Com01Def.Com01Err.Inv Then
                    GetSyukkaNoMax = 0
                    GoTo ExitPath
                Else
                    PO_ErrMsg = "受注出荷履歴の読み込みに失敗しました。"
                    GoTo ExitPath
                End If
            End If

            ' Reads the single aggregate row; CInt converts the two values for the ByRef outputs.
            With l_dstWk.Tables(0).Rows(0)
                PO_SyukkaNoMax = CInt(.Item("SYUKKA_NO_MAX"))
                PO_SyukkaCnt = CInt(.Item("SYUKKA_CNT"))
            End With

            '*********************************
            ' 終了
            '*********************************
            GetSyukkaNoMax = 0

            '後処理
            GoTo ExitPath
            '*********************************

        ExitPath:
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        stack0.GetMethod().Name
        Finally
            Try
                If Not (l_dstWk Is Nothing) Then
                    l_dstWk.Dispose()
                    l_dstWk = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

#Region "D06_JYU_HD更新処理"
    ''' <summary>
    ''' D06_JYU_HD更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <returns>0:正常、-255:異常</returns>
    ''' <remarks></remarks>
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer
        Const FNC_NAME As String = "Update_D06_JYU_HD"    ' この関数の名前
        ' Returns 0 only when exactly the targeted header row is updated; a lock error, any other
        ' failure, or zero matched rows return -255.
        Update_D06_JYU_HD = -255

        Dim l_enmRtn As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_intRow As Integer

        Try
            '変数初期化
            PO_ErrMsg = ""

            l_strSQL = ""

            '更新
            l_strSQL = l_strSQL & "UPDATE D06_JYU_HD SET "
            ' Only CNTER changes. Incrementing it makes any session still holding the previous
            ' value fail the counter check in Lock_D06_JYU_HD with -100.
            l_strSQL = l_strSQL & " CNTER = (CNTER + 1) "

            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' RunSql reports the affected row count in l_intRow, so a missing header is caught by
            ' the zero-row branch rather than passing silently.
            l_enmRtn = m_Com01.RunSql(l_strSQL, l_intRow)
            If l_enmRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                GoTo ExitPath

            ElseIf l_enmRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbNewLine & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                GoTo ExitPath

            ElseIf l_intRow = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                GoTo ExitPath
            End If

            Update_D06_JYU_HD = 0

            '後処理
        ExitPath:
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        stack0.GetMethod().Name
        End Try
    End Function

#End Region

#Region "D07_JYU_BD更新処理"
    ''' <summary>
    ''' D07_JYU_BD更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PI_JMeiSeq">受注明細SEQ</param>
    ''' <param name="PI_SyukkaFl">出荷フラグ</param>
    ''' <param name="PI_MntYmd">処理日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ返却用</param>
    ''' <returns>0:正常、-255:異常</returns>
    ''' <remarks></remarks>
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByVal PI_JMeiSeq As Integer, _
                                      ByVal PI_SyukkaFl As FKDef.genmSyukkaFl, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Const FNC_NAME As String = "Update_D07_JYU_BD"    ' この関数の名前
        ' Result codes follow Update_D06_JYU_HD: 0 on an updated row, -255 otherwise.
        Update_D07_JYU_BD = -255

        Dim l_enmRtn As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_intRow As Integer

        Try
            '変数初期化
            PO_ErrMsg = ""

            l_strSQL = ""

            '更新
            l_strSQL = l_strSQL & "UPDATE D07_JYU_BD SET "
            ' The FKDef.genmSyukkaFl value is concatenated into the SQL as its numeric value.
            l_strSQL = l_strSQL & " SYUKKA_FL = " & PI_SyukkaFl & ", "
            l_strSQL = l_strSQL & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' MNT_YMD and CHG_YMD both take PI_MntYmd, and INPMAN comes from FK01.gstrInpMan
            ' rather than from a parameter.
            l_strSQL = l_strSQL & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            l_strSQL = l_strSQL & " INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', "
            ' CNTER is incremented here too, so any counter read earlier for this detail row no
            ' longer matches.
            l_strSQL = l_strSQL & " CNTER = (CNTER + 1) "

            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            l_strSQL = l_strSQL & " JMEI_SEQ = " & PI_JMeiSeq & " AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' A lock error, any other non-Ok code, or zero matched rows each return -255, with a
            ' message naming the data number and detail sequence.
            l_enmRtn = m_Com01.RunSql(l_strSQL, l_intRow)
            If l_enmRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                GoTo ExitPath

            ElseIf l_enmRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データボディの更新に失敗しました。" & vbNewLine & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                GoTo ExitPath

            ElseIf l_intRow = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                GoTo ExitPath
            End If

            Update_D07_JYU_BD = 0

            '後処理

        ExitPath:
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stack0 As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stack0.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        stack0.GetMethod().Name
        End Try
    End Function

#End Region

End Class
