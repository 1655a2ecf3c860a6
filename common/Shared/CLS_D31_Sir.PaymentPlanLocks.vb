' Builds and stores collection plan rows for one supplier and close date, and locks or bumps
' single header and master rows before updates. InsertKesaiYoteiDataToDB splits an amount into at
' most two plan rows according to a collection master record, deletes the existing rows, and
' inserts the new ones. When asked, it wraps the delete and inserts in its own transaction on
' m_Com01. The Lock_ functions each take an update lock on one row with SELECT ... WITH (UPDLOCK)
' and compare its CNTER with a counter the caller read earlier, while Update_D06_JYU_HD raises
' that counter so a later check against an older value fails. Each function sets its result to
' -255 first, which stays the result for failures that have no code of their own, and reports
' problems through PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Partial Public Class CLS_D31_Sir

    '''---------------------------------------------------------------------------
    ''' <summary>
    '''     仕入回収予定明細テーブルにデータを登録する </summary>
    ''' <param name="PI_KaisyaCd">  (INput) 会社コード </param>
    ''' <param name="PI_SihskCd">   (INput) 支払先コード </param>
    ''' <param name="PI_SimeYmd">   (INput) 支払締日 </param>
    ''' <param name="PI_SirKin">    (INput) 仕入金額 </param>
    ''' <param name="PI_UtiKaikKin">   (INput) 売上(回収)金額 </param>
    ''' <param name="PI_UtiMihaKin">   (INput) 売上(未払)金額 </param>
    ''' <param name="PI_KaisyuMstRec"> (INput) 回収マスタ(取得済みレコード) </param>
    ''' <param name="PI_MntYmd">    (INput) 処理年月日 </param>
    ''' <param name="PI_CanCommit"> (INput) DB更新後、CommitするかどうかのFlg </param>
    ''' <param name="PO_ErrMsg">    (OUTput) エラーの場合メッセージが返ります。 </param>
    ''' <param name="PI_DataNo">    (INput) データNo </param>
    ''' <returns>   0: 登録正常終了
    '''            その他:エラー   </returns>
    ''' <remarks>   upd イニシャライズ項目追加</remarks>
    '''---------------------------------------------------------------------------
    Public Function InsertKesaiYoteiDataToDB( _
                    ByVal PI_KaisyaCd As String, _
                    ByVal PI_SihskCd As String, _
                    ByVal PI_SimeYmd As String, _
                    ByVal PI_SirKin As Decimal, _
                    ByVal PI_UtiKaikKin As Decimal, _
                    ByVal PI_UtiMihaKin As Decimal, _
                    ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu, _
                    ByVal PI_MntYmd As String, _
                    ByVal PI_CanCommit As Boolean, _
                    ByRef PO_ErrMsg As String, _
                    Optional ByVal PI_DataNo As Integer = 0 _
                    ) As Integer

        ' -255 stays the result on every failure path, including exceptions, because only the last
        ' step of the Try sets Ok; callers must test for Ok rather than for one particular error
        ' value.
        InsertKesaiYoteiDataToDB = -255
        Dim procRtn As Integer              '処理結果

        ' Rows are collected here first and written only after the delete, so a date calculation
        ' failure stops the method before the database is touched.
        Dim rKesaiYotei As New List(Of typKaisyuYotei)
        ' One record variable serves both rows: the second row keeps KAISYA_CD, SIHSK_CD, DATA_NO
        ' and SIME_YMD from the first and overwrites only the flag, amount and date fields.
        Dim rSetKesaiYotei As New typKaisyuYotei

        ' Running remainders start at the full input amounts and drop by whatever the first row
        ' takes, so the remainder row gets exactly what is left and the rows sum to the inputs
        ' with no rounding gap.
        Dim decSir As Decimal
        Dim decUti_KaikKin As Decimal
        Dim decUti_MihaKin As Decimal
        ' True only while a transaction begun by this method is still open; the Finally block
        ' rolls back when it is still set.
        Dim bolTransOK As Boolean = False

        Try
            PO_ErrMsg = ""
            rKesaiYotei.Clear()

            ' With a zero amount no rows are built, but the delete below still runs, so existing
            ' plan rows for the key are removed and nothing replaces them; this guard also keeps
            ' the divisions by PI_SirKin from seeing zero.
            If PI_SirKin <> 0 Then
                decSir = PI_SirKin
                decUti_KaikKin = PI_UtiKaikKin
                decUti_MihaKin = PI_UtiMihaKin

                rSetKesaiYotei.Initialize()
                rSetKesaiYotei.KAISYA_CD = PI_KaisyaCd
                rSetKesaiYotei.SIHSK_CD = PI_SihskCd
                rSetKesaiYotei.DATA_NO = PI_DataNo
                ' SIME_YMD is stored in the form Com06_DDto99 returns, while FK01_CalcYoteiYmd
                ' below is given the unconverted PI_SimeYmd.
                rSetKesaiYotei.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd)

                ' HAIBUN_HOU_FL decides whether a separate first row using the suffix-2 flag,
                ' month and day is split off; any other value adds no such row, and the whole
                ' amount goes to the suffix-1 remainder row.
                Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                    Case FKDef.genmHaibunHouFl.Over

                        ' Over: only the part above KIJUN_KIN goes to the first row. Example:
                        ' PI_SirKin 150000 and KIJUN_KIN 100000 give KAISYU_KIN 50000 and leave
                        ' 100000 for the remainder row; at or below 100000 there is no split and
                        ' one row carries everything.
                        If PI_SirKin > PI_KaisyuMstRec.KIJUN_KIN Then
                            rSetKesaiYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            rSetKesaiYotei.KAISYU_KIN = PI_SirKin - PI_KaisyuMstRec.KIJUN_KIN

                            ' Both sales amounts take the same share as the split-off amount,
                            ' rounded to whole units. Example: PI_UtiKaikKin 30000 with 50000 of
                            ' 150000 gives 10000, leaving 20000 for the remainder row.
                            rSetKesaiYotei.UTI_KAIK_KIN = Com07.COM07_RoundDecimal(((PI_UtiKaikKin * rSetKesaiYotei.KAISYU_KIN) / PI_SirKin), 0, Com07.Com07_RoundKbn.UpDown, False)
                            rSetKesaiYotei.UTI_MIHA_KIN = Com07.COM07_RoundDecimal(((PI_UtiMihaKin * rSetKesaiYotei.KAISYU_KIN) / PI_SirKin), 0, Com07.Com07_RoundKbn.UpDown, False)

                            ' KAISYU_YMD is computed from the close date plus the suffix-2 month
                            ' and day and read back from the record; a nonzero result stops the
                            ' method before any transaction or delete.
                            procRtn = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, rSetKesaiYotei.KAISYU_YMD)
                            If procRtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                            "(支払先コード[" & PI_SihskCd & "]　" & _
                                            "支払締日[" & PI_SimeYmd & "]　" & _
                                            "回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　" & _
                                            "回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Try
                            End If
                            ' The calculated date is converted with Com06_DDto99, the same way
                            ' SIME_YMD was, before the row is kept.
                            rSetKesaiYotei.KAISYU_YMD = Com06.Com06_DDto99(rSetKesaiYotei.KAISYU_YMD)

                            rKesaiYotei.Add(rSetKesaiYotei)

                            ' Subtracting the stored, already rounded amounts is what lets the
                            ' remainder row absorb any rounding difference.
                            decSir = decSir - rSetKesaiYotei.KAISYU_KIN

                            decUti_KaikKin = decUti_KaikKin - rSetKesaiYotei.UTI_KAIK_KIN

                            decUti_MihaKin = decUti_MihaKin - rSetKesaiYotei.UTI_MIHA_KIN

                        End If

                    Case FKDef.genmHaibunHouFl.Ritu
                        ' Ritu: HAIBUN_RITU percent of the amount goes to the first row, and a
                        ' rate of 0 or below adds no split. Example: PI_SirKin 200000 at 30 gives
                        ' 60000 and leaves 140000; at 100 the remainder is 0 and only one row is
                        ' written.
                        If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                            rSetKesaiYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            ' Example: 123457 at 30 gives 37037.1, which is rounded here to a
                            ' whole number; whatever the rounding leaves over is picked up by the
                            ' remainder row.
                            rSetKesaiYotei.KAISYU_KIN = Com07.COM07_RoundDecimal(((PI_SirKin * PI_KaisyuMstRec.HAIBUN_RITU) / 100), 0, Com07.Com07_RoundKbn.UpDown, False)

                            ' The sales amounts are split in proportion to the rounded KAISYU_KIN,
                            ' not directly by the rate, just as in the Over branch.
                            rSetKesaiYotei.UTI_KAIK_KIN = Com07.COM07_RoundDecimal(((PI_UtiKaikKin * rSetKesaiYotei.KAISYU_KIN) / PI_SirKin), 0, Com07.Com07_RoundKbn.UpDown, False)
                            rSetKesaiYotei.UTI_MIHA_KIN = Com07.COM07_RoundDecimal(((PI_UtiMihaKin * rSetKesaiYotei.KAISYU_KIN) / PI_SirKin), 0, Com07.Com07_RoundKbn.UpDown, False)

                            procRtn = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, rSetKesaiYotei.KAISYU_YMD)
                            If procRtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                            "(支払先コード[" & PI_SihskCd & "]　" & _
                                            "支払締日[" & PI_SimeYmd & "]　" & _
                                            "回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　" & _
                                            "回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Try
                            End If
                            rSetKesaiYotei.KAISYU_YMD = Com06.Com06_DDto99(rSetKesaiYotei.KAISYU_YMD)

                            rKesaiYotei.Add(rSetKesaiYotei)

                            decSir = decSir - rSetKesaiYotei.KAISYU_KIN

                            decUti_KaikKin = decUti_KaikKin - rSetKesaiYotei.UTI_KAIK_KIN

                            decUti_MihaKin = decUti_MihaKin - rSetKesaiYotei.UTI_MIHA_KIN

                        End If

                End Select

                ' The remainder row is written whenever the first row did not take the entire
                ' amount, and it carries what is left of all three amounts.
                If decSir <> 0 Then
                    rSetKesaiYotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1
                    rSetKesaiYotei.KAISYU_KIN = decSir

                    rSetKesaiYotei.UTI_KAIK_KIN = decUti_KaikKin
                    rSetKesaiYotei.UTI_MIHA_KIN = decUti_MihaKin

                    ' The suffix-1 month and day are used here, so the remainder can fall due on a
                    ' different date from the split-off row.
                    procRtn = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1, rSetKesaiYotei.KAISYU_YMD)
                    If procRtn <> 0 Then
                        PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                    "(支払先コード[" & PI_SihskCd & "]　" & _
                                    "支払締日[" & PI_SimeYmd & "]　" & _
                                    "回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]　" & _
                                    "回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                        Exit Try
                    End If
                    rSetKesaiYotei.KAISYU_YMD = Com06.Com06_DDto99(rSetKesaiYotei.KAISYU_YMD)

                    rKesaiYotei.Add(rSetKesaiYotei)
                End If
            End If


            ' With PI_CanCommit False the method opens no transaction and never commits or rolls
            ' back, leaving that for the delete and inserts to the caller.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Set right after a successful BeginTrans so that any Exit Try or exception from
                ' here on ends in RollBack.
                bolTransOK = True
            End If


            '既存のデータを削除する
            If PI_DataNo = 0 Then
                ' PI_DataNo 0 deletes by company, supplier and the unconverted close date; any
                ' other value deletes by company and data number through the other
                ' Delete_R23_KESAI_YOTEI overload.
                procRtn = Delete_R23_KESAI_YOTEI(PI_KaisyaCd, PI_SihskCd, PI_SimeYmd, PO_ErrMsg)
            Else
                procRtn = Delete_R23_KESAI_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If

            ' PO_ErrMsg is passed to the delete and insert calls and not set here, so the message
            ' they leave is the one returned.
            If procRtn <> Com01Def.Com01Err.Ok Then
                Exit Try
            End If

            If PI_SirKin <> 0 Then
                ' Rows are inserted in list order, split-off row first, then the remainder row,
                ' each with the same PI_MntYmd.
                For i As Integer = 0 To rKesaiYotei.Count - 1
                    procRtn = Insert_R23_KESAI_YOTEI(rKesaiYotei(i), PI_MntYmd, PO_ErrMsg)
                    ' Stopping at the first failed insert leaves the delete and any earlier
                    ' inserts to the rollback in Finally when this method owns the transaction.
                    If procRtn <> Com01Def.Com01Err.Ok Then
                        Exit Try
                    End If
                Next
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                ' Cleared after Commit so the Finally block does not also roll back.
                bolTransOK = False
            End If

            InsertKesaiYoteiDataToDB = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message adds this
            ' class and function name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' Runs on success too, but bolTransOK is False by then, so only a transaction begun
            ' here and still open is rolled back.
            If PI_CanCommit = True Then
                If bolTransOK = True Then
                    m_Com01.RollBack()
                    bolTransOK = False
                End If
            End If
        End Try
    End Function

    '''---------------------------------------------------------------------------
    ''' <summary>
    '''     発注データヘッダテーブルのロック </summary>
    ''' <param name="PI_KaisyaCd">(INput) 会社コード  </param>
    ''' <param name="PI_HDataNo">(INput) データNo  </param>
    ''' <param name="PO_ErrMsg">(OUTput) エラーの場合メッセージが返ります。 </param>
    ''' <param name="PI_OldCnter">(INput) 更新カウンタ </param>
    ''' <returns>   0:ロックOK 
    '''     -100:更新してはいけない更新のため
    '''     -150:削除されてしまっているため
    '''     その他:エラー</returns>
    ''' <history>
    '''             　新規作成
    ''' </history>
    '''---------------------------------------------------------------------------
    Private Function Lock_D21_HTU_HD( _
            ByVal PI_KaisyaCd As String, _
            ByVal PI_HDataNo As Integer, _
            ByRef PO_ErrMsg As String, _
            Optional ByVal PI_OldCnter As Integer = -1 _
            ) As Integer
        ' Takes an update lock on one D21_HTU_HD row and optionally checks its update counter. On
        ' SQL Server, UPDLOCK holds the row until the surrounding transaction ends, so the lock
        ' protects only updates made later in that same transaction. The result is Ok,
        ' RTN_UPDCNTER_ERR, RTN_INVDATA_ERR, or -255 for a lock conflict, another error or an
        ' exception.
        Lock_D21_HTU_HD = -255

        Dim drDataSet As DataSet = Nothing

        Try
            Dim comErr As Com01Def.Com01Err
            Dim strSelectSQL As String

            PO_ErrMsg = ""
            strSelectSQL = ""
            strSelectSQL = strSelectSQL & "SELECT CNTER FROM D21_HTU_HD WITH (UPDLOCK) "
            strSelectSQL = strSelectSQL & "WHERE "
            ' HDATA_NO is an Integer and is concatenated as a number; the company code goes into a
            ' quoted literal with each single quote doubled so it stays one string value.
            strSelectSQL = strSelectSQL & " HDATA_NO = " & PI_HDataNo & " AND "
            strSelectSQL = strSelectSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            drDataSet = New DataSet
            comErr = m_Com01.ExecuteAdapter(strSelectSQL, drDataSet, "")
            Select Case comErr
                Case Com01Def.Com01Err.Ok
                    ' -1, the default, skips the counter check and only takes the lock. Example: a
                    ' caller that read CNTER 3 passes 3; if the row now holds 4, the result is
                    ' RTN_UPDCNTER_ERR even though the lock itself has been taken.
                    If PI_OldCnter <> -1 Then
                        If CType(drDataSet.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            Lock_D21_HTU_HD = RTN_UPDCNTER_ERR
                            PO_ErrMsg = "対象の発注データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                        "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                            Exit Try
                        End If
                    End If

                ' Inv is treated as the row no longer existing and gets its own return code, so
                ' callers can tell it apart from a busy row.
                Case Com01Def.Com01Err.Inv
                    Lock_D21_HTU_HD = RTN_INVDATA_ERR
                    PO_ErrMsg = "対象の発注データは既に削除されています。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

                ' A lock conflict keeps -255 as the result; only the message tells it apart from
                ' the generic failure below.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の発注データのロックに失敗しました。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try
            End Select

            Lock_D21_HTU_HD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                ' Dispose errors are swallowed so cleanup never replaces the result or message set
                ' above.
                If drDataSet IsNot Nothing = True Then
                    drDataSet.Dispose()
                    drDataSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '''---------------------------------------------------------------------------
    ''' <summary>
    '''     受注データヘッダテーブルのロック </summary>
    ''' <param name="PI_KaisyaCd">(INput) 会社コード  </param>
    ''' <param name="PI_JDataNo">(INput) データNo  </param>
    ''' <param name="PO_ErrMsg">(OUTput) エラーの場合メッセージが返ります。 </param>
    ''' <param name="PI_OldCnter">(INput) 更新カウンタ </param>
    ''' <returns>   0:ロックOK 
    '''     -100:更新してはいけない更新のため
    '''     -150:削除されてしまっているため
    '''     その他:エラー</returns>
    ''' <history>
    '''             　新規作成
    ''' </history>
    '''---------------------------------------------------------------------------
    Private Function Lock_D06_JYU_HD( _
            ByVal PI_KaisyaCd As String, _
            ByVal PI_JDataNo As Integer, _
            ByRef PO_ErrMsg As String, _
            Optional ByVal PI_OldCnter As Integer = -1 _
            ) As Integer
        ' Same steps as Lock_D21_HTU_HD, applied to D06_JYU_HD keyed by JDATA_NO.
        ' Update_D06_JYU_HD raises the counter checked here, so after that update a caller still
        ' holding the older CNTER gets RTN_UPDCNTER_ERR.
        Lock_D06_JYU_HD = -255

        Dim drDataSet As DataSet = Nothing

        Try
            Dim comErr As Com01Def.Com01Err
            Dim strSelectSQL As String

            PO_ErrMsg = ""
            strSelectSQL = ""
            strSelectSQL = strSelectSQL & "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            strSelectSQL = strSelectSQL & "WHERE "
            strSelectSQL = strSelectSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            strSelectSQL = strSelectSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            drDataSet = New DataSet
            comErr = m_Com01.ExecuteAdapter(strSelectSQL, drDataSet, "")
            Select Case comErr
                Case Com01Def.Com01Err.Ok
                    ' CNTER is compared only when the caller passes a value other than -1.
                    If PI_OldCnter <> -1 Then
                        If CType(drDataSet.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            Lock_D06_JYU_HD = RTN_UPDCNTER_ERR
                            PO_ErrMsg = "対象の受注データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                        "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_D06_JYU_HD = RTN_INVDATA_ERR
                    PO_ErrMsg = "対象の受注データは既に削除されています。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try
            End Select

            Lock_D06_JYU_HD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If drDataSet IsNot Nothing = True Then
                    drDataSet.Dispose()
                    drDataSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '''---------------------------------------------------------------------------
    ''' <summary>
    '''     売上データヘッダテーブルのロック </summary>
    ''' <param name="PI_KaisyaCd">(INput) 会社コード  </param>
    ''' <param name="PI_DataNo">(INput) データNo  </param>
    ''' <param name="PO_ErrMsg">(OUTput) エラーの場合メッセージが返ります。 </param>
    ''' <param name="PI_OldCnter">(INput) 更新カウンタ </param>
    ''' <returns>   0:ロックOK 
    '''     -100:更新してはいけない更新のため
    '''     -150:削除されてしまっているため
    '''     その他:エラー</returns>
    ''' <history>
    '''             　新規作成
    ''' </history>
    '''---------------------------------------------------------------------------
    Private Function Lock_D11_URI_HD( _
            ByVal PI_KaisyaCd As String, _
            ByVal PI_DataNo As Integer, _
            ByRef PO_ErrMsg As String, _
            Optional ByVal PI_OldCnter As Integer = -1 _
            ) As Integer
        ' Same steps as the other header locks, for D11_URI_HD keyed by DATA_NO.
        Lock_D11_URI_HD = -255

        Dim drDataSet As DataSet = Nothing

        Try
            Dim comErr As Com01Def.Com01Err
            Dim strSelectSQL As String

            PO_ErrMsg = ""
            strSelectSQL = ""
            strSelectSQL = strSelectSQL & "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            strSelectSQL = strSelectSQL & "WHERE "
            strSelectSQL = strSelectSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSelectSQL = strSelectSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            drDataSet = New DataSet
            comErr = m_Com01.ExecuteAdapter(strSelectSQL, drDataSet, "")
            Select Case comErr
                Case Com01Def.Com01Err.Ok
                    If PI_OldCnter <> -1 Then
                        ' CType converts the column value to Integer before the comparison.
                        If CType(drDataSet.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            Lock_D11_URI_HD = RTN_UPDCNTER_ERR
                            PO_ErrMsg = "対象の売上データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                        "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_D11_URI_HD = RTN_INVDATA_ERR
                    PO_ErrMsg = "対象の売上データは既に削除されています。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Lock_D11_URI_HD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If drDataSet IsNot Nothing = True Then
                    drDataSet.Dispose()
                    drDataSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '''---------------------------------------------------------------------------
    ''' <summary>
    '''     仕入先マスタ(M42_SIRSK)のロック </summary>
    ''' <param name="PI_KaisyaCd">(INput) 会社コード  </param>
    ''' <param name="PI_SirskCd">(INput) 仕入先コード  </param>
    ''' <param name="PO_ErrMsg">(OUTput) エラーの場合メッセージが返ります。 </param>
    ''' <param name="PI_OldCnter">(INput) 更新カウンタ </param>
    ''' <returns>   RTN_OK:ロックOK 
    '''         RTN_UPDCNTER_ERR:更新してはいけない更新のため
    '''         RTN_INVDATA_ERR:削除されてしまっているため
    '''         その他:エラー</returns>
    ''' <history>
    '''             　新規作成
    ''' </history>
    '''---------------------------------------------------------------------------
    Public Function Lock_M42_SIRSK( _
            ByVal PI_KaisyaCd As String, _
            ByVal PI_SirskCd As String, _
            ByRef PO_ErrMsg As String, _
            Optional ByVal PI_OldCnter As Integer = -1 _
            ) As Integer

        ' Public, unlike the header locks above, and keyed by two string codes, both quoted with
        ' single quotes doubled; otherwise the same lock-then-compare steps and return codes.
        Lock_M42_SIRSK = -255

        Dim drDataSet As DataSet = Nothing

        Try
            Dim comErr As Com01Def.Com01Err
            Dim strSelectSQL As String

            PO_ErrMsg = ""
            strSelectSQL = ""
            strSelectSQL = strSelectSQL & "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            strSelectSQL = strSelectSQL & "WHERE "
            strSelectSQL = strSelectSQL & " SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND "
            strSelectSQL = strSelectSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            drDataSet = New DataSet
            comErr = m_Com01.ExecuteAdapter(strSelectSQL, drDataSet, "")
            Select Case comErr
                Case Com01Def.Com01Err.Ok
                    ' Passing the CNTER read when the master row was loaded makes any change made
                    ' since then fail with RTN_UPDCNTER_ERR.
                    If PI_OldCnter <> -1 Then
                        If CType(drDataSet.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            Lock_M42_SIRSK = RTN_UPDCNTER_ERR
                            PO_ErrMsg = "対象の仕入先マスタに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                        "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_M42_SIRSK = RTN_INVDATA_ERR
                    PO_ErrMsg = "対象の仕入先マスタは既に削除されています。" & vbCrLf & _
                                "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                                "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の仕入先マスタのロックに失敗しました。" & vbCrLf & _
                                "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try
            End Select

            Lock_M42_SIRSK = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If drDataSet IsNot Nothing = True Then
                    drDataSet.Dispose()
                    drDataSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
    ''' <summary>
    ''' Locks one D31_SIR_HD row by DATA_NO and company code with UPDLOCK and, unless PI_OldCnter is
    ''' -1, requires its CNTER to equal that value. Results follow the other lock functions: Ok,
    ''' RTN_UPDCNTER_ERR when the counter differs, RTN_INVDATA_ERR when Inv comes back, and -255 for
    ''' a lock conflict, any other error or an exception, with PO_ErrMsg describing the case.
    ''' </summary>
    Public Function Lock_D31_SIR_HD( _
        ByVal PI_KaisyaCd As String, _
        ByVal PI_DataNo As Integer, _
        ByRef PO_ErrMsg As String, _
        Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Lock_D31_SIR_HD = -255

        Dim drDataSet As DataSet = Nothing

        Try
            Dim comErr As Com01Def.Com01Err
            Dim strSelectSQL As String

            PO_ErrMsg = ""
            strSelectSQL = ""
            strSelectSQL = strSelectSQL & "SELECT CNTER FROM D31_SIR_HD WITH (UPDLOCK) "
            strSelectSQL = strSelectSQL & "WHERE "
            strSelectSQL = strSelectSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSelectSQL = strSelectSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            drDataSet = New DataSet
            comErr = m_Com01.ExecuteAdapter(strSelectSQL, drDataSet, "")
            Select Case comErr
                Case Com01Def.Com01Err.Ok
                    If PI_OldCnter <> -1 Then
                        If CType(drDataSet.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                            Lock_D31_SIR_HD = RTN_UPDCNTER_ERR
                            PO_ErrMsg = "対象の仕入データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                        "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_D31_SIR_HD = RTN_INVDATA_ERR
                    PO_ErrMsg = "対象の仕入データは既に削除されています。" & vbCrLf & _
                                "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                                "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の仕入データのロックに失敗しました。" & vbCrLf & _
                                "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Lock_D31_SIR_HD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If drDataSet IsNot Nothing = True Then
                    drDataSet.Dispose()
                    drDataSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '''=========================================================================
    ''' <summary>   
    '''     D23_HTU_NYUUKAデータの入荷№の最大値を取得する </summary>
    ''' <param name="PI_KaisyaCd">    (INput)会社コード </param>
    ''' <param name="PI_HDataNo">     (INput)発注データヘッダ  データNo </param>
    ''' <param name="PI_HMeiSeq">     (INput)発注データ明細  明細SEQ </param>
    ''' <param name="PO_NyuukaNoMax">     (OUTput)入荷№の最大値 </param>
    ''' <param name="PO_NyuukaCnt">     (OUTput)入荷№のデータの件数 </param>
    ''' <param name="PO_ErrMsg">      (OUTput)エラーの場合メッセージが返ります。 </param>
    ''' <returns>     0：正常  その他：エラー   </returns>
    '''=========================================================================
    Private Function GetNyuukaNoMax(
            ByVal PI_KaisyaCd As String,
            ByVal PI_HDataNo As Integer,
            ByVal PI_HMeiSeq As Integer,
            ByRef PO_NyuukaNoMax As Integer,
            ByRef PO_NyuukaCnt As Integer,
            ByRef PO_ErrMsg As String) As Integer
        ' Returns the highest NYUUKA_NO and the row count for one order line, identified by
        ' HDATA_NO, HMEI_SEQ and company. Both outputs are zeroed first, so they read 0 when no
        ' rows match.
        GetNyuukaNoMax = -255

        Dim drDataSet As DataSet = Nothing

        Try
            Dim comErr As Com01Def.Com01Err
            Dim strSQL As String

            PO_NyuukaNoMax = 0
            PO_NyuukaCnt = 0
            PO_ErrMsg = ""
            strSQL = ""
            strSQL = strSQL & "SELECT "
            ' An aggregate query returns one row even for no matches; ISNULL turns the NULL MAX of
            ' an empty set into 0, and COUNT of a column counts only non-NULL NYUUKA_NO values.
            ' Example: NYUUKA_NO values 1, 2 and 5 give 5 and 3.
            strSQL = strSQL & " ISNULL(MAX(HNR.NYUUKA_NO), 0) AS NYUUKA_NO_MAX, "
            strSQL = strSQL & " ISNULL(COUNT(HNR.NYUUKA_NO), 0) AS NYUUKA_CNT "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D23_HTU_NYUUKA AS HNR "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HNR.HDATA_NO = " & PI_HDataNo & " AND"
            strSQL = strSQL & " HNR.HMEI_SEQ = " & PI_HMeiSeq & " AND"
            ' The company filter comes from PI_KaisyaCd.
            strSQL = strSQL & " HNR.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            drDataSet = New DataSet
            ' Queried through gcnnMain, not through m_Com01 as in the other functions here.
            comErr = gcnnMain.ExecuteAdapter(strSQL, drDataSet, "")
            If comErr <> Com01Def.Com01Err.Ok Then
                ' Inv is accepted as success with both outputs left at 0, the same as finding no
                ' rows.
                If comErr = Com01Def.Com01Err.Inv Then
                    GetNyuukaNoMax = RTN_OK
                    Exit Try
                End If
                PO_ErrMsg = "発注入荷履歴の読み込みに失敗しました。"
                Exit Try
            End If
            With drDataSet.Tables(0).Rows(0)
                ' With Option Strict Off these column values convert to Integer implicitly.
                PO_NyuukaNoMax = .Item("NYUUKA_NO_MAX")
                PO_NyuukaCnt = .Item("NYUUKA_CNT")
            End With
            GetNyuukaNoMax = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
        Finally
            Try
                If drDataSet IsNot Nothing = True Then
                    drDataSet.Dispose()
                    drDataSet = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '''---------------------------------------------------------------------------
    ''' <summary>
    '''     受注データの更新( 更新カウンタ+1 ) </summary>
    ''' <param name="PI_KaisyaCd">(INput) 会社コード </param>
    ''' <param name="PI_JDataNo">(INput) データNo </param>
    ''' <param name="PO_ErrMsg">(OUTput) エラーの場合メッセージが返ります。 </param>
    ''' <returns>   0:更新OK
    '''         その他:エラー   </returns>
    ''' <remarks>   新規作成 </remarks>
    '''---------------------------------------------------------------------------
    Public Function Update_D06_JYU_HD( _
                    ByVal PI_KaisyaCd As String, _
                    ByVal PI_JDataNo As Integer, _
                    ByRef PO_ErrMsg As String _
                    ) As Integer
        ' Raises CNTER of one D06_JYU_HD row by one without checking its current value; comparing
        ' the counter is left to Lock_D06_JYU_HD. Returns Ok only when the UPDATE succeeded and
        ' changed at least one row, otherwise -255 with a message.
        Update_D06_JYU_HD = -255

        Dim intRet As Integer
        Dim strUpdateSQL As String

        Try
            PO_ErrMsg = ""

            '受注データヘッダデータ更新
            strUpdateSQL = ""
            strUpdateSQL = strUpdateSQL & "UPDATE D06_JYU_HD SET "
            ' Incrementing inside the SQL reads and writes the counter in one statement rather
            ' than from a value held in memory.
            strUpdateSQL = strUpdateSQL & " CNTER = (CNTER + 1) "
            strUpdateSQL = strUpdateSQL & "WHERE "
            strUpdateSQL = strUpdateSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            strUpdateSQL = strUpdateSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            Select Case m_Com01.RunSql(strUpdateSQL, intRet)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' intRet, filled by RunSql, is read as the number of rows changed; 0 means no
                    ' row matched the key, which is treated as an error although the statement
                    ' itself succeeded.
                    If intRet = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                        Exit Try
                    End If

                Case Else
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try
            End Select

            Update_D06_JYU_HD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' An exception leaves the result at -255; the message carries the exception text and
            ' this function's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try
    End Function

End Class
