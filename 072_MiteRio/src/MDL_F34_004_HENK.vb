' Moves the handheld's inspected return data from the temporary DB into the main DB, then rebuilds
' the temporary DB so the handheld gets fresh return targets. ProcHenkyakKenpin opens a
' temporary-DB transaction and reads the inspected H02 rows and the H03 tracking-number rows into
' two module-level tables. UpdateMainDBProc then checks those rows against the main DB's remaining
' quantities and writes D13 return records and R32 tracking records in its own main-DB
' transaction. Set child rows are handled first, grouped under a newly inserted parent record.
' Finally the temporary DB's H02 is rewritten from the main DB's open sales lines and the consumed
' H03 rows are deleted.
Option Strict On
Option Explicit On

Imports System.Text

'================================================================================
'            クラス名    : FkHB_F34_004_HENK
'            処理名      : 
'
'　          処理概要    : 検品処理 => 返却入力
'--------------------------------------------------------------------------------
'   入力引数 : 
'   出力引数 : 
'   complete : Return  = 0
'--------------------------------------------------------------------------------
'   作  成  日         : 2016/03/22
'================================================================================
Module MDL_F34_004_HENK

    ''' <summary>
    ''' Label written to g_logSyori when the run ends with an error message.
    ''' </summary>
    Private Const MC_SYORI_TITLE As String = "返却"

    ''' <summary>
    ''' Inspected H02 rows for the current company, set by ReadTempDB_H02_HENKYAK and shared with
    ''' UpdateMainDBProc. Its extra TOUROKU_SUMI column is set to 1 on rows already registered by
    ''' the set parent/child path.
    ''' </summary>
    Private m_dtH02_HenKenpin As DataTable       '一時DB返却検品済データテーブル
    ''' <summary>
    ''' H03 tracking-number rows, set by ReadTempDB_H03_TUISEKI_Henk and searched per line by
    ''' AddHenkTuisekiData.
    ''' </summary>
    Private m_dtH03_Tuiseki As DataTable         '一時DB返却追跡番号データテーブル

#Region "返却検品済データの登録処理"
    '================================================================================
    '　機能：返却検品済データこの処理は、一時D/Bのハンディ－CSV取込によって 取り込まれた返却検品済データを
    '　　　　本D/Bに連携する処理
    '　　　　プログラムID：F34_004
    '================================================================================
    Public Sub ProcHenkyakKenpin()
        ' Entry point. Steps run in a fixed order: read H02, read H03, update the main DB, rewrite
        ' the temporary DB, commit. Any step returning a negative value jumps out with strErrMsg
        ' set, and Finally then rolls back the temporary DB and logs the message.
        Dim strErrMsg As String

        Dim dsTempDB As DataSet
        ' True only while the temporary-DB transaction is open. Finally uses it to roll back
        ' whenever the commit was not reached.
        Dim bBegin As Boolean = False

        Try
            strErrMsg = ""
            dsTempDB = Nothing

            '------------------------------------
            'グローバル変数の初期化
            '------------------------------------
            m_dtH02_HenKenpin = Nothing
            ' Clearing both shared tables keeps a previous run's rows from being reused when this
            ' run's read fails or is skipped.
            m_dtH03_Tuiseki = Nothing

            '------------------------------------
            'サーバーの年月日取得
            '------------------------------------
            Dim strSvrYmd As String = FK01.gcnnMain.GetSvrTime(False)

            '================================
            ' トランザクション開始
            '================================
            If m_cnnTempDB.BeginTrans <> 0 Then
                strErrMsg = "トランザクションの開始に失敗しました。(一時DB）"
                Exit Try
            End If
            ' From here, an Exit Try or an exception before the commit leaves bBegin True, so
            ' Finally rolls back every temporary-DB change.
            bBegin = True

            ' Both reads add their tables to this one DataSet under the names "henKenpin" and
            ' "tuiseki". Tables(0) is the H02 table because it is read first.
            dsTempDB = New DataSet

            '================================================
            ' 一時DBのハンディ返却データ（検品済）の読込
            '================================================
            If ReadTempDB_H02_HENKYAK(dsTempDB, strErrMsg) < 0 Then Exit Try

            ' With no inspected rows, H03 is not read and the main DB is not touched.
            ' UpdateTempDBProc below still runs, so H02 is rebuilt and H03 cleared on every
            ' successful run.
            If dsTempDB.Tables(0).Rows.Count <> 0 Then

                '================================================
                ' 一時DBのハンディ追跡番号データ（返却）の読込
                '================================================
                If ReadTempDB_H03_TUISEKI_Henk(dsTempDB, strErrMsg) < 0 Then Exit Try

                '================================================
                ' 、本DBを更新する
                '================================================
                If UpdateMainDBProc(strSvrYmd, strErrMsg) < 0 Then Exit Try

            End If

            '================================================
            ' 、一時DBを更新する
            '================================================
            If UpdateTempDBProc(strErrMsg) < 0 Then Exit Try

            ' The main-DB transaction was already committed inside UpdateMainDBProc. A rollback
            ' here therefore only undoes the temporary-DB rewrite.
            m_cnnTempDB.Commit()
            bBegin = False

        Catch ex As Exception
            ' Frame 0 of a trace created here is this method, so the message gets this module's
            ' type name and method name appended.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            ' Reached on every exit path. A rollback happens only when the commit line was not
            ' reached.
            If bBegin Then
                m_cnnTempDB.RollBack()
                bBegin = False
            End If
            ' The three log lists get one entry each per error, so an entry's title, time and
            ' message share the same index.
            If strErrMsg <> "" Then
                'エラーログ
                g_logSyori.Add(MC_SYORI_TITLE)
                g_logTime.Add(Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                g_logMsg.Add(strErrMsg)
            End If
        End Try

    End Sub

    '================================================================================
    '　機能：一時テーブルの返却データを読み込む
    '
    '　引数：PO_ds = 返却データ
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function ReadTempDB_H02_HENKYAK(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Reads inspected H02 rows for the current company into PO_ds as "henKenpin" and publishes
        ' the table in m_dtH02_HenKenpin. Returns 0 on success and -255 otherwise, with PO_ErrMsg
        ' set.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder

        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("SELECT * ")
            ' Adds a TOUROKU_SUMI column starting at 0 to each row. UpdateMainDB_HenkSetOyako sets
            ' it to 1 so the general loop in UpdateMainDBProc skips rows it already registered.
            strSql.AppendLine(" , 0 AS TOUROKU_SUMI ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" H02_HENKYAK ")
            strSql.AppendLine("WHERE ")
            ' A row counts as inspected when it has a nonzero KENPIN_SUR or a non-empty
            ' KENPIN_YMD. Rows rebuilt by UpdateTempDB_H02_HENKYAK have 0 and '' there, so they
            ' stay out until the handheld fills them.
            strSql.AppendLine(" ( KENPIN_SUR <> 0 OR KENPIN_YMD <> '' ) ")
            strSql.AppendLine(" AND KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("ORDER BY ")
            strSql.AppendLine(" KAISYA_CD, DATA_NO, MEI_SEQ  ")

            ' Only the Ok and Inv results are accepted. Any other code is treated as a read
            ' failure.
            Select Case m_cnnTempDB.ExecuteAdapter(strSql.ToString, PO_ds, "henKenpin")
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    m_dtH02_HenKenpin = PO_ds.Tables().Item("henKenpin")
                    '------------------------------------------------------------------
                    ' ハンディ返却データ（検品済）の実行ログ
                    '------------------------------------------------------------------
                    WriteJikkoLog(Nothing, "ハンディ返却データ（検品済）【 H02_HENKYAK 】取得　" & m_dtH02_HenKenpin.Rows.Count & "件　")
                    ' Writes the fetched rows themselves to the execution log after the count
                    ' line.
                    WriteJikkoLog(m_dtH02_HenKenpin, "")

                    iRtn = 0

                Case Else
                    PO_ErrMsg = "一時DBのハンディ返却データ（検品済）の読み込みに失敗しました。"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                    & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：一時テーブルの追跡番号データを読み込む
    '
    '　引数：PO_ds = 返却データ
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function ReadTempDB_H03_TUISEKI_Henk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Reads H03 tracking numbers with SYORI_FL = 1 for the current company into PO_ds as
        ' "tuiseki" and publishes them in m_dtH03_Tuiseki.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder

        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" DATA_NO, ")
            strSql.AppendLine(" MEI_SEQ, ")
            strSql.AppendLine(" TUISEKI_CD ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" H03_TUISEKI ")
            strSql.AppendLine("WHERE ")
            ' Same filter as DeleteTempDB_H03_TUISEKI_Henk, so exactly the rows read here are the
            ' ones deleted after a successful run.
            strSql.AppendLine(" SYORI_FL = 1 ")
            strSql.AppendLine(" AND KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("ORDER BY ")
            strSql.AppendLine(" KAISYA_CD, DATA_NO, MEI_SEQ  ")

            ' Unlike the H02 read, any non-negative ExecuteAdapter result is accepted here.
            If m_cnnTempDB.ExecuteAdapter(strSql.ToString, PO_ds, "tuiseki") < 0 Then
                PO_ErrMsg = "一時DBのハンディ追跡番号データ（返却）の読み込みに失敗しました。"
                Exit Try
            End If

            ' AddHenkTuisekiData searches this table by KAISYA_CD, DATA_NO and MEI_SEQ.
            m_dtH03_Tuiseki = PO_ds.Tables().Item("tuiseki")
            '------------------------------------------------------------------
            ' ハンディ追跡番号データ（返却）の実行ログ
            '------------------------------------------------------------------
            WriteJikkoLog(Nothing, "ハンディ追跡番号データ（返却）【 H03_TUISEKI 】取得　" & m_dtH03_Tuiseki.Rows.Count & "件　")
            WriteJikkoLog(m_dtH03_Tuiseki, "")

            iRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：本DBの更新処理
    '
    '　引数：PI_mntYmd = 更新年月日
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function UpdateMainDBProc(ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes the inspected rows to the main DB inside one main-DB transaction. Steps:
        ' validate, bump the sales header counters, register set rows under new parent records,
        ' register the remaining rows. Commits only if all steps succeed; otherwise Finally rolls
        ' back and the function returns -255.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder
        Dim bBegin As Boolean = False
        ' These two lists record which headers already had their counter updated. They are filled
        ' in step so that both lists share each index.
        Dim listUriDataNo As New List(Of Integer)
        Dim listKaisyaCd As New List(Of String)

        ' Reused for every non-set row. AddHenkData fills it, and AddHenkTuisekiData then reads
        ' its HENK_YMD and HENK_DATA_NO.
        Dim konHenkRec As New CLS_D11_Uri.gtypUriHenkyak

        Try
            PO_ErrMsg = ""

            ' Nothing means the H02 read never ran. The result is then success with no main-DB
            ' change.
            If m_dtH02_HenKenpin Is Nothing Then
                iRtn = 0
                Exit Try
            End If
            '================================
            ' データのエラーチェック
            '================================
            If ErrCheck(m_dtH02_HenKenpin, PO_ErrMsg) < 0 Then Exit Try

            '================================
            ' トランザクション開始
            '================================
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' ErrCheck ran before this point against the main DB state outside the transaction, so
            ' a failed check opens no transaction.
            bBegin = True


            '================================
            ' 残数＝０の更新
            '================================
            '検品日時点で残数が０なら余計な処理を省くため、先に更新を行う
            For iCnt As Integer = 0 To m_dtH02_HenKenpin.Rows.Count - 1
                Dim dr As DataRow = m_dtH02_HenKenpin.Rows(iCnt)
                Dim strKaiCd As String = CStr(dr.Item("KAISYA_CD")).Trim
                Dim iUriDataNo As Integer = CInt(dr.Item("DATA_NO"))
                ' A row is skipped only when its DATA_NO is already in one list and its trimmed
                ' KAISYA_CD is in the other. The read query limits rows to gstrKaiCd, so in effect
                ' each distinct DATA_NO gets one counter update. Example: DATA_NO 100, 100, 101
                ' gives two calls.
                If listUriDataNo.Contains(iUriDataNo) = False OrElse listKaisyaCd.Contains(strKaiCd) = False Then
                    listUriDataNo.Add(iUriDataNo)
                    listKaisyaCd.Add(strKaiCd)
                    ' Runs before any D13 insert. A nonzero result leaves the transaction open,
                    ' and Finally rolls it back.
                    Dim iRet As Integer = g_clsUri.Update_D11_URI_HD_CnterOnly(strKaiCd, iUriDataNo, PI_mntYmd, PO_ErrMsg)
                    If iRet <> 0 Then
                        Exit Try
                    End If
                End If
            Next

            '================================
            ' セット親子の押下がある場合、H02から返却データをセットする
            '================================
            Dim drHenk_SetKo() As DataRow = m_dtH02_HenKenpin.Select("SET_MEI_SEQ <> 0", "KAISYA_CD, DATA_NO, SET_MEI_SEQ, MEI_SEQ ")
            ' Rows with a nonzero SET_MEI_SEQ are the set rows. The sort puts rows of one
            ' (KAISYA_CD, DATA_NO, SET_MEI_SEQ) group next to each other, which the grouping in
            ' UpdateMainDB_HenkSetOyako relies on. Select returns the table's own DataRow objects,
            ' so TOUROKU_SUMI marks set there show up in the loop below.
            Dim iRet_SetOya As Integer = UpdateMainDB_HenkSetOyako(drHenk_SetKo, PI_mntYmd, PO_ErrMsg)
            If iRet_SetOya <> 0 Then
                Exit Try
            End If

            '================================
            ' それ以外のデータを更新する
            '================================
            For iCnt As Integer = 0 To m_dtH02_HenKenpin.Rows.Count - 1
                Dim dr As DataRow = m_dtH02_HenKenpin.Rows(iCnt)
                '================================
                ' D13を登録する 
                '================================
                If CInt(dr.Item("TOUROKU_SUMI")) <> 1 Then

                    ' Rows already marked by the set path are skipped here. For the rest, the D13
                    ' record is inserted first, because its HENK_DATA_NO is what the R32 records
                    ' below refer to.
                    If AddHenkData(dr, PI_mntYmd, 0, konHenkRec, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If

                    '================================
                    ' 商品追跡データを登録する 
                    '================================
                    If AddHenkTuisekiData(dr, konHenkRec, PI_mntYmd, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                End If
            Next

            '================================
            ' コミット
            '================================
            gcnnMain.Commit()
            ' Committed before the temporary DB is rewritten, so UpdateTempDB_H02_HENKYAK reads
            ' main-DB data that already includes these returns.
            bBegin = False

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If bBegin Then
                gcnnMain.RollBack()
                bBegin = False
            End If
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：本DBの更新処理
    '
    '　引数：PI_drSetKo（IN)　　…　検品データのセットコード＆親子のみが入っている明細行
    '　　　　PI_mntYmd(IN)　　  …　更新年月日
    '　　　　PO_ErrMsg(OUT)　    …　エラーメッセージ
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function UpdateMainDB_HenkSetOyako(ByRef PI_drSetKo() As DataRow, ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' For each set group in the sorted rows, inserts one parent D13 record whose quantity
        ' comes from SetHenkSur_Oya, then inserts each child row's D13 record linked to it through
        ' OYA_HENK_DATA_NO. Returns 0 on success. An empty array does nothing and returns 0.
        Dim iRtn As Integer = -255
        Dim tHenkRec As New CLS_D11_Uri.gtypUriHenkyak

        Try
            PO_ErrMsg = ""

            ' セット親子の修正
            Dim iOyaHenkDataNo As Integer = 0
            Dim strKaiCd As String = ""
            Dim iUriDataNo As Integer = 0
            Dim iSetMeiSeq As Integer = 0
            Dim strKenpinYmd As String = ""
            Dim bSetOyaHenkFl As Boolean = False

            ' A new group starts on the first row and whenever KAISYA_CD, DATA_NO or SET_MEI_SEQ
            ' changes from the previous row. Example: rows with SET_MEI_SEQ 3, 3, 7 under DATA_NO
            ' 100 insert parents for 3 and 7, and both seq-3 children link to the first parent.
            ' The group's KENPIN_YMD is taken from its first row only.
            For iCnt As Integer = 0 To PI_drSetKo.Length - 1
                '先頭行の場合
                If iCnt = 0 Then
                    strKaiCd = CStr(PI_drSetKo(iCnt).Item("KAISYA_CD")).Trim()
                    iUriDataNo = CInt(PI_drSetKo(iCnt).Item("DATA_NO"))
                    iSetMeiSeq = CInt(PI_drSetKo(iCnt).Item("SET_MEI_SEQ"))
                    strKenpinYmd = CStr(PI_drSetKo(iCnt).Item("KENPIN_YMD")).Trim
                    bSetOyaHenkFl = True
                ElseIf strKaiCd <> CStr(PI_drSetKo(iCnt).Item("KAISYA_CD")).Trim OrElse
                        iUriDataNo <> CInt(PI_drSetKo(iCnt).Item("DATA_NO")) OrElse
                        iSetMeiSeq <> CInt(PI_drSetKo(iCnt).Item("SET_MEI_SEQ")) Then

                    strKaiCd = CStr(PI_drSetKo(iCnt).Item("KAISYA_CD")).Trim()
                    iUriDataNo = CInt(PI_drSetKo(iCnt).Item("DATA_NO"))
                    iSetMeiSeq = CInt(PI_drSetKo(iCnt).Item("SET_MEI_SEQ"))
                    strKenpinYmd = CStr(PI_drSetKo(iCnt).Item("KENPIN_YMD")).Trim
                    bSetOyaHenkFl = True
                Else
                    bSetOyaHenkFl = False
                End If

                If bSetOyaHenkFl = True Then
                    Dim decOyaHenkSur As Decimal = 0
                    ' Computes how many whole parent sets this inspection returns, based on the
                    ' children's quantities.
                    Dim iRet As Integer = SetHenkSur_Oya(iUriDataNo, iSetMeiSeq, strKenpinYmd, PI_drSetKo, decOyaHenkSur, PO_ErrMsg)
                    If iRet < 0 Then
                        Exit Try
                    End If
                    tHenkRec.Initialize()
                    tHenkRec.KAISYA_CD = strKaiCd
                    tHenkRec.DATA_NO = iUriDataNo
                    tHenkRec.MEI_SEQ = iSetMeiSeq
                    ' The parent record uses the set's SET_MEI_SEQ as its own MEI_SEQ and has no
                    ' parent of its own.
                    tHenkRec.OYA_HENK_DATA_NO = 0
                    tHenkRec.HENK_YMD = CStr(PI_drSetKo(iCnt).Item("KENPIN_YMD")).Trim
                    tHenkRec.HENK_SUR = decOyaHenkSur

                    If g_clsUri.InsertOneHenk(True, tHenkRec, PI_mntYmd, PO_ErrMsg) <> 0 Then
                        PO_ErrMsg = "本DBの返却データ追加でエラー発生。（セット親）" & PO_ErrMsg
                        Exit Try
                    End If

                    ' HENK_DATA_NO is read from the record after InsertOneHenk. Every later child
                    ' row in the same group links to this value until the next group begins.
                    iOyaHenkDataNo = tHenkRec.HENK_DATA_NO
                End If

                '================================
                ' D13を登録する 
                '================================
                If AddHenkData(PI_drSetKo(iCnt), PI_mntYmd, iOyaHenkDataNo, tHenkRec, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' Marks the row as registered so UpdateMainDBProc does not insert it a second
                ' time. tHenkRec now holds this child's record, so its R32 rows carry the child's
                ' HENK_DATA_NO.
                PI_drSetKo(iCnt).Item("TOUROKU_SUMI") = 1

                '================================
                ' 商品追跡データを登録する 
                '================================
                If AddHenkTuisekiData(PI_drSetKo(iCnt), tHenkRec, PI_mntYmd, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            Next

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() &
                vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：検品する商品が立っていなくても、セット親子の商品が立っている場合の対応
    '　　　　セット親子それぞれの検品可能数の算出
    '　　　　全てのセット親子の検品可能数が不可能数が最小のセットコードを親子の検品可能数とする
    '
    '　引数：PI_uriDataNo(IN)    …　売上データNo
    '　　　　PI_oyaMeiSeq(IN)    …　親の明細SEQ
    '　　　　PI_konHenkYmd(IN)   …　返却日
    '　　　　PI_drSetKo()(IN)    …　検品データのセットコード＆親子のみが入っているDR
    '　　　　PO_oyaKonHenkSur(OUT) …　親の今回返却数
    '　　　　PO_ErrMsg(OUT)　    …　エラーメッセージ
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function SetHenkSur_Oya(PI_uriDataNo As Integer, PI_oyaMeiSeq As Integer, PI_konHenkYmd As String, ByRef PI_drSetKo() As DataRow,
                                    ByRef PO_oyaKonHenkSur As Decimal, ByRef PO_ErrMsg As String) As Integer

        ' Loads the sales slip and counts how many complete parent sets are returned once this
        ' inspection's child quantities are added. It then subtracts the parent quantity already
        ' returned and gives the difference through PO_oyaKonHenkSur. Only child rows with the
        ' same DATA_NO, SET_MEI_SEQ and KENPIN_YMD are counted.
        Dim iRtn As Integer = -255

        Dim tUriHd As New CLS_D11_Uri.gtypUriHd

        Try
            PO_ErrMsg = ""
            PO_oyaKonHenkSur = 0

            '================================
            ' 該当売上データ読込
            '================================
            Dim iRet As Integer = g_clsUri.GetOneDenpyo(PI_uriDataNo, tUriHd, PO_ErrMsg, False)
            ' For result code 15 the message is replaced with one naming the sales data number.
            ' Any nonzero result ends the function with -255.
            If iRet <> 0 Then
                If iRet = 15 Then
                    PO_ErrMsg = "返却された商品の売上伝票が見つかりませんでした（売上データNo＝" & PI_uriDataNo & "）"
                End If
                Exit Try
            End If

            Dim decOriginalSur As Decimal
            Dim decRemainSur As Decimal
            ' decOriginalSur minus decRemainSur equals the parent's HENK_SUR_Total, the parent
            ' quantity already returned. If no body line has the parent's MEI_SEQ, both stay 0.
            For iOyaIdx As Integer = 0 To tUriHd.Bd.Count - 1
                '親の売上残を取得
                If tUriHd.Bd(iOyaIdx).MEI_SEQ = PI_oyaMeiSeq Then
                    decOriginalSur = tUriHd.Bd(iOyaIdx).SUR
                    decRemainSur = tUriHd.Bd(iOyaIdx).SUR - tUriHd.Bd(iOyaIdx).HENK_SUR_Total
                    Exit For
                End If
            Next

            '画面上の返却済数量を売上本体に加算
            For iCnt As Integer = 0 To PI_drSetKo.Length - 1
                ' Adds this inspection's KENPIN_SUR to the matching child line of the in-memory
                ' slip only. Nothing is written back to the DB here.
                If CInt(PI_drSetKo(iCnt).Item("DATA_NO")) = PI_uriDataNo AndAlso
                   CInt(PI_drSetKo(iCnt).Item("SET_MEI_SEQ")) = PI_oyaMeiSeq AndAlso
                   CStr(PI_drSetKo(iCnt).Item("KENPIN_YMD")) = PI_konHenkYmd AndAlso
                   CInt(PI_drSetKo(iCnt).Item("SET_OYAKO_FL")) = FKDef.genmSetOyakoFl.Ko Then

                    Dim iMeiSeq As Integer = CInt(PI_drSetKo(iCnt).Item("MEI_SEQ"))
                    Dim decKenpinSur As Decimal = CDec(PI_drSetKo(iCnt).Item("KENPIN_SUR"))
                    For iKoHDIdx As Integer = 0 To tUriHd.Bd.Count - 1
                        If tUriHd.Bd(iKoHDIdx).MEI_SEQ = iMeiSeq Then
                            ' The element is copied out, changed, and put back at the same index
                            ' with RemoveAt and Insert. This way the list itself holds the new
                            ' total that the minimum loop below reads.
                            Dim tKoBd As New CLS_D11_Uri.gtypUriBd
                            tKoBd.Initialize()
                            tKoBd = tUriHd.Bd(iKoHDIdx)
                            tKoBd.HENK_SUR_Total += decKenpinSur
                            tUriHd.Bd.RemoveAt(iKoHDIdx)
                            tUriHd.Bd.Insert(iKoHDIdx, tKoBd)
                            Exit For
                        End If
                    Next
                End If
            Next

            '戻り値をセット
            Dim decMinSetSur As Decimal = New Decimal(-999)
            ' Scans each child line of this parent. While decMinSetSur still holds the starting
            ' -999, the first child's value replaces it; after that it keeps the smallest value,
            ' since the set with the fewest returned pieces limits how many whole parents are
            ' back.
            For iCntHDIdx As Integer = 0 To tUriHd.Bd.Count - 1
                If tUriHd.Bd(iCntHDIdx).SET_MEI_SEQ = PI_oyaMeiSeq AndAlso
                   tUriHd.Bd(iCntHDIdx).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko Then

                    ' A child's returned total divided by its per-set quantity KOUSEI_SUR, rounded
                    ' by COM07_RoundDecimal with the Down setting, gives the whole sets that child
                    ' covers.
                    Dim decCheckMaxSur As Decimal = CDec(Com07.COM07_RoundDecimal(tUriHd.Bd(iCntHDIdx).HENK_SUR_Total / tUriHd.Bd(iCntHDIdx).KOUSEI_SUR, 0, Com07.Com07_RoundKbn.Down, False))

                    If decMinSetSur = New Decimal(-999) Then
                        decMinSetSur = decCheckMaxSur
                    ElseIf decMinSetSur > decCheckMaxSur Then
                        decMinSetSur = decCheckMaxSur
                    End If
                End If
            Next

            ' Worked example: parent SUR 5 with 1 already returned (remain 4). Child A has
            ' KOUSEI_SUR 2 and total 2+4=6, giving 3 sets. Child B has KOUSEI_SUR 1 and total
            ' 1+2=3, giving 3 sets. The minimum is 3, and the result is 3-(5-4) = 2 parents
            ' returned now.
            PO_oyaKonHenkSur = decMinSetSur - (decOriginalSur - decRemainSur)

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：D13_URI_HENKYAKへの登録
    '
    '　引数：PI_drHenkyak = 返却データ
    '　　　　PI_oyaHenkDataNo = 親の返却データNo（当初親はHENK_DATA_NO）
    '            PO_tHenkRec = UriHenkyak Class
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function AddHenkData(ByRef PI_drHenkyak As DataRow, ByRef PI_mntYmd As String, ByRef PI_oyaHenkDataNo As Integer, ByRef PO_tHenkRec As CLS_D11_Uri.gtypUriHenkyak, ByRef PO_ErrMsg As String) As Integer
        ' Fills PO_tHenkRec from one H02 row and inserts it as a D13 return record, with
        ' PI_oyaHenkDataNo as its parent link (0 for rows outside a set). The filled record is
        ' left in PO_tHenkRec for the caller.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim strKaiCd As String = CStr(PI_drHenkyak("KAISYA_CD")).Trim
            Dim iUriDataNo As Integer = CInt(PI_drHenkyak("DATA_NO"))

            ' Initialize clears whatever the previous call left in the shared record before the
            ' fields are set.
            PO_tHenkRec.Initialize()
            PO_tHenkRec.KAISYA_CD = strKaiCd
            PO_tHenkRec.DATA_NO = iUriDataNo
            PO_tHenkRec.MEI_SEQ = CInt(PI_drHenkyak("MEI_SEQ"))
            PO_tHenkRec.OYA_HENK_DATA_NO = PI_oyaHenkDataNo
            PO_tHenkRec.HENK_YMD = CStr(PI_drHenkyak("KENPIN_YMD")).Trim
            PO_tHenkRec.HENK_SUR = CDec(PI_drHenkyak("KENPIN_SUR"))

            ' InsertOneHenk's own message is kept, with a prefix added to it.
            If g_clsUri.InsertOneHenk(True, PO_tHenkRec, PI_mntYmd, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "本DBの返却データ追加でエラー発生。" & PO_ErrMsg
                Exit Try
            End If

            iRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：R32_HIN_TUISEKIへの追加
    '
    '　引数：PI_drHenkyak = 返却データ
    '　　　　PI_tHenkRec = UriHenkyak Class
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function AddHenkTuisekiData(ByRef PI_drHenkyak As DataRow, ByRef PI_tHenkRec As CLS_D11_Uri.gtypUriHenkyak, ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Only for lines whose product needs tracking: checks each H03 tracking number recorded
        ' for this line against R32, then inserts a return-type R32 row linked to the D13 record.
        ' Lines without tracking, or without H03 rows, return 0 with nothing inserted.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            If CInt(PI_drHenkyak("TUISEKI_FL")) = FKDef.genmTuisekiFl.Need Then
                Dim strKaiCd As String = CStr(PI_drHenkyak("KAISYA_CD")).Trim
                Dim iUriDataNo As Integer = CInt(PI_drHenkyak("DATA_NO"))
                Dim iMeiSeq As Integer = CInt(PI_drHenkyak("MEI_SEQ"))
                ' Matching is by company, sales data number and line, with numbers processed in
                ' TUISEKI_CD order.
                Dim dr() As DataRow = m_dtH03_Tuiseki.Select("KAISYA_CD ='" & strKaiCd & "' AND DATA_NO = " & iUriDataNo & " AND MEI_SEQ = " & iMeiSeq, "TUISEKI_CD ")
                For ix As Integer = 0 To dr.Length - 1
                    Dim drr As DataRow = dr(ix)
                    Dim strTuisekiCd As String = CStr(drr.Item("TUISEKI_CD")).Trim
                    '追跡番号の検証
                    Dim iRet As Integer = CheckTuisekiCd(strTuisekiCd, iUriDataNo, iMeiSeq, PO_ErrMsg)
                    ' The first tracking number that fails the check ends the whole line with
                    ' -255. Numbers already inserted before it are undone by the caller's
                    ' rollback.
                    If iRet <> 0 Then
                        Exit Try
                    End If

                    '================================
                    ' R32を登録する 
                    '================================
                    Dim r32_tuiseki As New CLS_D11_Uri.gtypR32HinTuiseki
                    r32_tuiseki.Initialize()
                    r32_tuiseki.KAISYA_CD = strKaiCd
                    r32_tuiseki.TUISEKI_DATA_NO = 0
                    r32_tuiseki.TUISEKI_SYORI_FL = FKDef.genmTuisekiSyoriFl.Henk
                    r32_tuiseki.HIN_CD = CStr(PI_drHenkyak("HIN_CD")).Trim
                    r32_tuiseki.TUISEKI_CD = strTuisekiCd
                    r32_tuiseki.INOUT_YMD = PI_tHenkRec.HENK_YMD
                    r32_tuiseki.SOUKO_CD = CStr(PI_drHenkyak("SOUKO_CD")).Trim
                    r32_tuiseki.DEN_BNR_CD = "8"
                    r32_tuiseki.DENKU_CD = "810"
                    r32_tuiseki.URI_DATA_NO = iUriDataNo
                    r32_tuiseki.MEI_SEQ = iMeiSeq
                    ' Links the tracking row to the D13 record that AddHenkData just inserted.
                    r32_tuiseki.HENK_DATA_NO = PI_tHenkRec.HENK_DATA_NO
                    If g_clsUri.Insert_R32_HIN_TUISEKI(r32_tuiseki, PI_mntYmd, True, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If
                Next
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

#Region "エラーチェック関連の処理"

    '================================================================================
    '　機能：エラーチェックを行う
    '
    '　引数：PI_kenpinTable = 返却検品データ   
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0     = 正常終了
    '　　　　0以外 = エラー 
    '================================================================================
    Private Function ErrCheck(ByRef PI_kenpinTable As DataTable, ByRef PO_ErrMsg As String) As Integer

        ' Checks every inspected row against the main DB's open sales lines before anything is
        ' written. The first problem found sets PO_ErrMsg and returns -255, so one bad row stops
        ' the whole run.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder
        Dim rsHainyu As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '================================
            ' 売上残データ取得用SQL生成
            '================================
            strSql.Length = 0
            strSql.AppendLine(MakeSql_Uri_Henk())
            rsHainyu = New DataSet

            ' All open return lines for the company are read once here, and every inspected row is
            ' compared against this in-memory set.
            If gcnnMain.ExecuteAdapter(strSql.ToString, rsHainyu, "") < 0 Then
                PO_ErrMsg = "本DBから返却残データの読み込みに失敗しました"
                Exit Try
            End If

            For iRowIdx As Integer = 0 To PI_kenpinTable.Rows.Count - 1
                Dim drKenpin As DataRow = PI_kenpinTable.Rows(iRowIdx)

                Dim bruiDataFind As Boolean = False

                For iRowRemainIdx As Integer = 0 To rsHainyu.Tables(0).Rows.Count - 1
                    Dim drRemain As DataRow = rsHainyu.Tables(0).Rows(iRowRemainIdx)

                    ' Rows match on DATA_NO and MEI_SEQ. The inner loop does not stop at a match,
                    ' so every matching remain row is checked.
                    If CInt(drRemain("DATA_NO")) = CInt(drKenpin("DATA_NO")) AndAlso
                       CInt(drRemain("MEI_SEQ")) = CInt(drKenpin("MEI_SEQ")) Then

                        bruiDataFind = True

                        'エラー対処（残数よりも返却検品の数量が多い）
                        Dim decRemainSur As Decimal = CDec(drRemain("SUR")) - CDec(drRemain("HENK_SUR"))
                        ' Remaining equals SUR minus the summed D13 HENK_SUR. Example: SUR 10 with
                        ' 7 returned leaves 3, so a KENPIN_SUR of 4 fails and 3 passes.
                        If decRemainSur < CDec(drKenpin("KENPIN_SUR")) Then
                            PO_ErrMsg = "売上伝票No＝" & CStr(drRemain("DEN_NO")) & "、明細行No＝" & CStr(drRemain("LINE_NO")) &
                                " が返却されていますが、返却数量が現在の本DBの返却残数を超えています。連携処理後に返却入力か他端末から返却処理をしていないか確認してください"
                            Exit Try
                        End If
                        'エラー対処（検品日が配達日より前の日付）
                        If CStr(drKenpin("KENPIN_YMD")) < CStr(drRemain("HAIT_YMD")) Then
                            ' The return date and delivery date above are compared as strings.
                            ' Their order is right only when both use the same fixed-width date
                            ' layout.
                            PO_ErrMsg = "売上伝票No＝" & CStr(drRemain("DEN_NO")) & "、明細行No＝" & CStr(drRemain("LINE_NO")) &
                                " が返却されていますが、検品日（返却日）が配達日より前の日付です。連携処理後に売上伝票を変更していないか確認してください"
                            Exit Try
                        End If
                        '================================
                        ' 入力可能チェック
                        '================================
                        If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > CStr(drKenpin("KENPIN_YMD")).Trim Then
                            PO_ErrMsg = "売上伝票No＝" & CStr(drRemain("DEN_NO")) & "、明細行No＝" & CStr(drRemain("LINE_NO")) &
                                " が返却されていますが、検品日（返却日）が入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) &
                                ")より前のため、登録できません"
                            Exit Try
                        End If
                        ' Each limit applies only when its setting is non-blank. The dates are
                        ' compared as trimmed strings against the inspection date.
                        If Trim(gunyINP_MAX_YMD) <> "" AndAlso CStr(drKenpin("KENPIN_YMD")).Trim > gunyINP_MAX_YMD Then
                            PO_ErrMsg = "売上伝票No＝" & CStr(drRemain("DEN_NO")) & "、明細行No＝" & CStr(drRemain("LINE_NO")) &
                                " が返却されていますが、検品日（返却日）が入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) &
                                ")を超えているため、登録できません"
                            Exit Try
                        End If
                    End If

                Next
                'エラーチェック対処（対象商品が見つからない＝検品済にてエラー発生など)
                If bruiDataFind = False Then
                    ' Lines fully returned or deleted in the main DB are missing from
                    ' MakeSql_Uri_Henk's result, so such inspected rows end up here.
                    PO_ErrMsg = "売上伝票No＝" & CStr(drKenpin("DEN_NO")) & "、明細行No＝" & CStr(drKenpin("LINE_NO")) &
                        " が返却されていますが、「" & CStr(drKenpin("HIN_NM1")) & "(商品ｺｰﾄﾞ＝" & CStr(drKenpin("HIN_CD")).Trim & ") 」が本DBに見つかりません。" &
                        "連携処理後に削除または全数返却済みに変更していないか確認してください"
                    Exit Try
                End If
            Next

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & sf.GetMethod.Name
        End Try
        Return iRtn
    End Function

    '================================================================================
    '　機能：追跡番号の検証を行う
    '
    '　引数：PI_TuisekiCd = 追跡番号
    '　　　　PI_UriDataNo = 売上データNo
    '　　　　PI_MeiSeq = 売上明細SEQ
    '　　　　PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0     = 正常終了
    '　　　　0以外 = エラー 
    '================================================================================
    Private Function CheckTuisekiCd(PI_TuisekiCd As String, ByRef PI_UriDataNo As Integer, ByRef PI_MeiSeq As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Accepts a tracking number only when R32 has it for this sales line with the Syukka flag
        ' and no row for it with any other flag. Returns 0 when accepted and -255 otherwise.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder
        Dim rsTuiseki As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '================================
            ' D02出荷登録済みチェック 
            '================================
            Dim listUri As New List(Of Integer)
            ' One data number gives an IN list of one, and MEI_SEQ narrows the query to the single
            ' line.
            listUri.Add(PI_UriDataNo)
            strSql.Length = 0
            strSql.AppendLine(MakeSql_Read_R32_HIN_TUISEKI(listUri, PI_MeiSeq))

            rsTuiseki = New DataSet
            If gcnnMain.ExecuteAdapter(strSql.ToString, rsTuiseki, "") < 0 Then
                PO_ErrMsg = "本DBから商品追跡データの読み込みに失敗しました"
                Exit Try
            End If

            Dim bTuisekiCdFind As Boolean = False
            ' The loop visits every row unless it reaches a row with this code and a non-Syukka
            ' flag, which sets false and stops. The result is true only if a Syukka row matched
            ' and no other-flag row did.
            For ix As Integer = 0 To rsTuiseki.Tables(0).Rows.Count - 1
                Dim drRemain As DataRow = rsTuiseki.Tables(0).Rows(ix)

                If CStr(drRemain.Item("TUISEKI_CD")).Trim = PI_TuisekiCd Then
                    '追跡番号存在するとき
                    If CInt(drRemain.Item("TUISEKI_SYORI_FL")) = FKDef.genmTuisekiSyoriFl.Syukka Then
                        bTuisekiCdFind = True
                    Else
                        bTuisekiCdFind = False
                        Exit For
                    End If
                End If
            Next

            ''エラーチェック対処（検品時入力された追跡番号は存在する商品ではない
            '追跡番号が見つからないならば、追跡番号が間違っているものを選択したから等
            If bTuisekiCdFind = False Then
                ' Covers both cases: the number was never shipped on this line, or it already has
                ' a non-shipping row such as an earlier return.
                PO_ErrMsg = "返却で指定された追跡番号は出荷時に指定されていないか、すでに返却済みです（売上ﾃﾞｰﾀNo=" & PI_UriDataNo & "、追跡番号=" & PI_TuisekiCd & "）"
                Exit Try
            End If
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & sf.GetMethod.Name
        End Try
        Return iRtn
    End Function

#End Region

    '================================================================================
    '　機能：一時DBの更新処理
    '
    '　引数：PO_ErrMsg(OUT)　    …　エラーメッセージ
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function UpdateTempDBProc(ByRef PO_ErrMsg As String) As Integer

        ' Rewrites H02 first and then deletes the consumed H03 rows. It stops at the first
        ' failure, so a failed H02 rewrite leaves H03 untouched.
        Dim iRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '================================
            ' 一時DB H02_返却の更新
            '================================
            If UpdateTempDB_H02_HENKYAK(PO_ErrMsg) < 0 Then Exit Try

            '================================
            ' 一時DB H03_返却追跡番号の削除
            '================================
            If DeleteTempDB_H03_TUISEKI_Henk(PO_ErrMsg) < 0 Then Exit Try

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '================================================================================
    '　機能：一時DBのH02ハンディ返却データを更新（返却入力のハンディデータを作り直す）
    '
    '　引数：PO_ErrMsg = エラーメッセージ返却変数
    '　戻値：0         = 正常終了
    '　　　　0以外     = エラー
    '================================================================================
    Private Function UpdateTempDB_H02_HENKYAK(ByRef PO_ErrMsg As String) As Integer

        ' Replaces all of the company's H02 rows with one row per main-DB sales line that still
        ' has quantity to return. Each new row carries the shipped tracking numbers not yet
        ' returned. Inspection fields are reset so the handheld can inspect these lines again.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            '================================
            ' 返却データの取得
            '================================
            Dim listUriData As New List(Of Integer)

            strSql.Length = 0
            ' Runs after UpdateMainDBProc committed, so returns registered in this run are already
            ' subtracted.
            strSql.AppendLine(MakeSql_Uri_Henk())
            ds = New DataSet

            If gcnnMain.ExecuteAdapter(strSql.ToString, ds, "") < 0 Then
                PO_ErrMsg = "本DBから返却用の売上データの取得に失敗しました"
                Exit Try
            End If

            For ix As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(ix)
                Dim iUriDataNo As Integer = CInt(dr.Item("DATA_NO"))
                ' Distinct sales data numbers collected here bound the R32 read to just these
                ' slips.
                If listUriData.Contains(iUriDataNo) = False Then
                    listUriData.Add(iUriDataNo)
                End If
            Next

            ' With no open lines the "Tuiseki" table is never created. The insert loop then has no
            ' rows either, so MakeCSV_Syukka_TuisekiCd is not called.
            If listUriData.Count > 0 Then
                strSql.Length = 0
                strSql.AppendLine(MakeSql_Read_R32_HIN_TUISEKI(listUriData))
                ' Added to the same DataSet as "Tuiseki". Tables(0) stays the sales-line result
                ' used below.
                If gcnnMain.ExecuteAdapter(strSql.ToString, ds, "Tuiseki") < 0 Then
                    PO_ErrMsg = "本DBから商品追跡データの読み込みに失敗しました"
                    Exit Try
                End If
            End If

            '================================================================
            '　該当D01を参照しながら一時DBのH02データを登録する
            '　返却検品データの途中精算データは再生成により、挿入できる
            '================================================================
            strSql.Length = 0
            ' Every H02 row for the company is deleted, including any rows just read, before the
            ' rebuild. The temporary-DB transaction opened by ProcHenkyakKenpin covers both steps.
            strSql.AppendLine("DELETE FROM H02_HENKYAK ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            If m_cnnTempDB.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "一時DBのH02ハンディ返却データの削除に失敗しました。"
                Exit Try
            End If
            For ix As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(ix)
                ' Only lines with a positive remainder are written. Example: SUR 5 with 5 returned
                ' is skipped.
                If CDec(dr.Item("SUR")) - CDec(dr.Item("HENK_SUR")) > 0 Then
                    ' Comma-separated tracking numbers still out on this line, stored in
                    ' TUISEKI_CD_CSV.
                    Dim csv_Syukka_TuisekiCd As String = MakeCSV_Syukka_TuisekiCd(ds.Tables.Item("Tuiseki"), CStr(dr.Item("KAISYA_CD")), CInt(dr.Item("DATA_NO")), CInt(dr.Item("MEI_SEQ")))

                    strSql.Length = 0
                    strSql.AppendLine("INSERT INTO H02_HENKYAK (")
                    strSql.AppendLine(" KAISYA_CD, ")
                    strSql.AppendLine(" DATA_NO, ")

                    strSql.AppendLine(" DEN_YMD, ")
                    strSql.AppendLine(" DEN_NO, ")
                    strSql.AppendLine(" TOKSK_CD, ")
                    strSql.AppendLine(" TOKSK_NM1, ")
                    strSql.AppendLine(" TOKSK_NM2, ")
                    strSql.AppendLine(" HAIT_YMD, ")
                    strSql.AppendLine(" MNT_PG_ID, ")
                    strSql.AppendLine(" MNT_PC_NM, ")
                    strSql.AppendLine(" MEI_SEQ, ")
                    strSql.AppendLine(" LINE_NO, ")
                    strSql.AppendLine(" SOUKO_CD, ")
                    strSql.AppendLine(" SOUKO_RM, ")
                    strSql.AppendLine(" HIN_CD, ")
                    strSql.AppendLine(" HIN_NM1, ")
                    strSql.AppendLine(" KIKAKU, ")
                    strSql.AppendLine(" TUISEKI_FL, ")
                    strSql.AppendLine(" KOUSEIHIN_FL, ")
                    strSql.AppendLine(" SET_MEI_SEQ, ")
                    strSql.AppendLine(" SET_OYAKO_FL, ")
                    strSql.AppendLine(" TUISEKI_CD_CSV, ")
                    strSql.AppendLine(" ZAN_SUR, ")
                    strSql.AppendLine(" KENPIN_SUR, ")
                    strSql.AppendLine(" KENPIN_YMD, ")
                    strSql.AppendLine(" TRK_YMD, ")
                    strSql.AppendLine(" MNT_YMD, ")
                    strSql.AppendLine(" INPMAN, ")
                    strSql.AppendLine(" CNTER ")
                    strSql.AppendLine(") VALUES (")
                    strSql.AppendLine(" '" & CStr(dr.Item("KAISYA_CD")) & "', ")
                    strSql.AppendLine(" " & CInt(dr.Item("DATA_NO")) & ", ")

                    strSql.AppendLine(" '" & CStr(dr.Item("DEN_YMD")) & "', ")
                    strSql.AppendLine(" " & CInt(dr.Item("DEN_NO")) & ", ")
                    strSql.AppendLine(" '" & CStr(dr.Item("TOKSK_CD")) & "', ")
                    ' Free-text names have single quotes doubled so they stay inside the SQL
                    ' string literal.
                    strSql.AppendLine(" '" & CStr(dr.Item("TOKSK_NM1")).Replace("'", "''") & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("TOKSK_NM2")).Replace("'", "''") & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("HAIT_YMD")) & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("MNT_PG_ID")) & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("MNT_PC_NM")) & "', ")
                    strSql.AppendLine(" " & CInt(dr.Item("MEI_SEQ")) & ", ")
                    strSql.AppendLine(" " & CInt(dr.Item("LINE_NO")) & ", ")
                    strSql.AppendLine(" '" & CStr(dr.Item("SOUKO_CD")) & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("SOUKO_RM")).Replace("'", "''") & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("HIN_CD")) & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("HIN_NM1")).Replace("'", "''") & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("KIKAKU")).Replace("'", "''") & "', ")
                    strSql.AppendLine(" " & CInt(dr.Item("TUISEKI_FL")) & ", ")
                    strSql.AppendLine(" " & CInt(dr.Item("KOUSEIHIN_FL")) & ", ")
                    strSql.AppendLine(" " & CInt(dr.Item("SET_MEI_SEQ")) & ", ")
                    strSql.AppendLine(" " & CInt(dr.Item("SET_OYAKO_FL")) & ", ")
                    strSql.AppendLine(" '" & csv_Syukka_TuisekiCd & "', ")

                    ' ZAN_SUR holds the remaining quantity at rebuild time, for example 5-2 = 3.
                    strSql.AppendLine(" " & CStr(CDec(dr.Item("SUR")) - CDec(dr.Item("HENK_SUR"))) & ", ")
                    ' KENPIN_SUR 0 and KENPIN_YMD '' keep the new row out of
                    ' ReadTempDB_H02_HENKYAK's filter until the handheld records an inspection.
                    strSql.AppendLine(" 0, ")
                    strSql.AppendLine(" '', ")
                    ' Timestamps use the invariant format so the SQL text does not depend on the
                    ' PC's regional settings.
                    strSql.AppendLine(" '" & CDate(dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                    strSql.AppendLine(" '" & CDate(dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                    strSql.AppendLine(" '" & CStr(dr.Item("INPMAN")) & "', ")
                    strSql.AppendLine(" " & CStr(dr.Item("CNTER")) & " ")
                    strSql.AppendLine(") ")

                    If m_cnnTempDB.RunSql(strSql.ToString, 0) < 0 Then
                        PO_ErrMsg = "一時DBのハンディ返却データの追加に失敗しました。"
                        Exit Try
                    End If
                End If
            Next

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

#Region "SQL生成関数"

    '================================================================================
    ' 機能：返却対象の売上データ抽出用SQL生成関数（検品データにより、検品入力用データの作成)
    '================================================================================
    Private Function MakeSql_Uri_Henk() As String

        ' Builds the query for the company's open return targets: sales header and body lines,
        ' with each line's summed D13 return quantity, warehouse short name and the product's
        ' tracking flag. Used by ErrCheck for validation and by UpdateTempDB_H02_HENKYAK for the
        ' rebuild.
        Dim strSql As New StringBuilder With {.Length = 0}

        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" D11.KAISYA_CD, ")
        strSql.AppendLine(" D11.DATA_NO, ")

        strSql.AppendLine(" D11.DEN_YMD, ")
        strSql.AppendLine(" D11.DEN_NO, ")
        strSql.AppendLine(" D11.TOKSK_CD, ")
        strSql.AppendLine(" D11.TOKSK_NM1, ")
        strSql.AppendLine(" D11.TOKSK_NM2, ")
        strSql.AppendLine(" D11.HAIT_YMD, ")
        strSql.AppendLine(" D11.MNT_PG_ID, ")
        strSql.AppendLine(" D11.MNT_PC_NM, ")
        strSql.AppendLine(" D12.MEI_SEQ, ")
        strSql.AppendLine(" D12.LINE_NO, ")
        strSql.AppendLine(" D12.SOUKO_CD, ")
        strSql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
        strSql.AppendLine(" D12.HIN_CD, ")
        strSql.AppendLine(" D12.HIN_NM1, ")
        strSql.AppendLine(" D12.KIKAKU, ")
        ' Products without an M52 row are treated as not needing tracking.
        strSql.AppendLine(" IsNull(M52.TUISEKI_FL, " & CInt(FKDef.genmTuisekiFl.NotNeed) & ") AS TUISEKI_FL, ")
        strSql.AppendLine(" D12.KOUSEIHIN_FL, ")
        strSql.AppendLine(" D12.SET_MEI_SEQ, ")
        strSql.AppendLine(" D12.SET_OYAKO_FL, ")
        strSql.AppendLine(" D12.SUR, ")
        ' Lines with no D13 rows count as 0 returned.
        strSql.AppendLine(" IsNull(D13.HENK_SUR, 0) AS HENK_SUR, ")
        strSql.AppendLine(" D11.TRK_YMD, ")
        strSql.AppendLine(" D11.MNT_YMD, ")
        strSql.AppendLine(" D11.INPMAN, ")
        strSql.AppendLine(" D11.CNTER ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D11_URI_HD AS D11 ")
        strSql.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON  ")
        strSql.AppendLine(" D12.DATA_NO = D11.DATA_NO AND ")
        strSql.AppendLine(" D12.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" -------------------------------- 返却データ集計 Start ")

        ' Return quantities are summed per company, data number and line, so several partial
        ' returns reduce one line's remainder together.
        strSql.AppendLine(" LEFT JOIN ( ")
        strSql.AppendLine("  SELECT  ")
        strSql.AppendLine("   KAISYA_CD,  ")
        strSql.AppendLine("   DATA_NO,  ")
        strSql.AppendLine("   MEI_SEQ,  ")
        strSql.AppendLine("   SUM(HENK_SUR) AS HENK_SUR ")
        strSql.AppendLine("  FROM  ")
        strSql.AppendLine("   D13_URI_HENKYAK  ")
        strSql.AppendLine("  GROUP BY KAISYA_CD, DATA_NO, MEI_SEQ  ")
        strSql.AppendLine(" ) AS D13 ON ")
        strSql.AppendLine(" D13.DATA_NO = D12.DATA_NO AND ")
        strSql.AppendLine(" D13.MEI_SEQ = D12.MEI_SEQ AND ")
        strSql.AppendLine(" D13.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" -------------------------------- 返却データ集計 End ")

        strSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
        strSql.AppendLine(" M50.SOUKO_CD = D12.SOUKO_CD AND ")
        strSql.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        strSql.AppendLine(" M52.HIN_CD = D12.HIN_CD AND ")
        strSql.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine("WHERE ")
        ' These conditions on D12 also drop headers without body lines, since the left join gives
        ' NULL there and the comparisons fail.
        strSql.AppendLine(" D12.HIN_SYU_CD = '001' AND ")
        strSql.AppendLine(" D12.SUR <> 0  AND ")
        strSql.AppendLine(" D12.SUR > IsNull(D13.HENK_SUR, 0) AND ")
        ' Set parent lines are excluded. Their returns are derived from the children in
        ' SetHenkSur_Oya.
        strSql.AppendLine(" D12.SET_OYAKO_FL <> " & CInt(FKDef.genmSetOyakoFl.Oya) & " AND ")
        strSql.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine("ORDER BY D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ ")

        Return strSql.ToString()
    End Function

    ''' <summary>
    ''' Builds an R32 read for the given sales data numbers, optionally limited to one MEI_SEQ.
    ''' Callers pass a non-empty list, because the IN condition is the first term after WHERE and
    ''' the later terms start with AND.
    ''' </summary>
    Private Function MakeSql_Read_R32_HIN_TUISEKI(ByRef PI_UriDataNoList As List(Of Integer), Optional PI_UriMeiSeq As Integer = -1) As String
        Dim strSql As New StringBuilder

        strSql.Length = 0
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" R32.KAISYA_CD, ")
        strSql.AppendLine(" R32.URI_DATA_NO, ")
        strSql.AppendLine(" R32.MEI_SEQ, ")
        strSql.AppendLine(" R32.TUISEKI_SYORI_FL, ")
        strSql.AppendLine(" R32.TUISEKI_CD ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" R32_HIN_TUISEKI AS R32 ")
        strSql.AppendLine("WHERE ")
        ' Example: data numbers 100 and 105 give "R32.URI_DATA_NO IN (100,105)".
        If PI_UriDataNoList.Count > 0 Then
            '出荷データNoが複数当てはまるので、IN句にて条件を発行する
            Dim strWhereUriDataNo As String = ""
            For iCnt As Integer = 0 To PI_UriDataNoList.Count - 1
                If strWhereUriDataNo <> "" Then
                    strWhereUriDataNo &= ","
                End If
                strWhereUriDataNo &= CStr(PI_UriDataNoList(iCnt))
            Next
            strSql.AppendLine(" R32.URI_DATA_NO IN (" & strWhereUriDataNo & ") ")
        End If
        ' The default -1 means all lines of the listed slips.
        If PI_UriMeiSeq <> -1 Then
            strSql.AppendLine(" AND R32.MEI_SEQ = " & PI_UriMeiSeq & " ")
        End If
        strSql.AppendLine(" AND R32.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The ordering groups each line's rows and, within a line, puts them in TUISEKI_SYORI_FL
        ' then TUISEKI_CD order.
        strSql.AppendLine("ORDER BY R32.KAISYA_CD, R32.URI_DATA_NO, R32.MEI_SEQ, R32.TUISEKI_SYORI_FL, R32.TUISEKI_CD ")

        Return strSql.ToString
    End Function

#End Region

    '================================================================================
    ' 機能：出荷追跡番号コード(CSV)を作成
    '
    ' 引数：PI_dt = 商品追跡DT
    '　　　　　PI_KaisyaCd = 会社コード
    '　　　　　PI_UriDataNo = 売上データNo
    '　　　　　PI_MeiSeq = 売上明細SEQ
    ' 返値：出荷追跡番号コード(CSV) 
    '================================================================================
    Private Function MakeCSV_Syukka_TuisekiCd(ByRef PI_dt As DataTable, ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer, ByVal PI_MeiSeq As Integer) As String

        ' Returns the line's shipped tracking numbers minus those that have a return row,
        ' comma-joined in the table's order. Example: shipped A, B, C with B returned gives "A,C".
        ' No shipped numbers gives an empty string.
        Dim returnVal As String = ""

        Dim dr_tuiKaisyu() As DataRow = PI_dt.Select("TUISEKI_SYORI_FL = " & CInt(FKDef.genmTuisekiSyoriFl.Syukka) & " AND URI_DATA_NO = " & PI_UriDataNo & " AND MEI_SEQ = " & PI_MeiSeq)
        Dim dr_tuiHenkyaku() As DataRow = PI_dt.Select("TUISEKI_SYORI_FL = " & CInt(FKDef.genmTuisekiSyoriFl.Henk) & " AND URI_DATA_NO = " & PI_UriDataNo & " AND MEI_SEQ = " & PI_MeiSeq)

        For i As Integer = 0 To dr_tuiKaisyu.Length - 1
            Dim strTuisekiCd As String = CStr(dr_tuiKaisyu(i).Item("TUISEKI_CD")).Trim
            ' Codes are compared trimmed. A shipped code with any matching return row is dropped.
            For j As Integer = 0 To dr_tuiHenkyaku.Length - 1
                If strTuisekiCd = CStr(dr_tuiHenkyaku(j).Item("TUISEKI_CD")).Trim Then
                    strTuisekiCd = ""
                    Exit For
                End If
            Next
            If strTuisekiCd <> "" Then
                If returnVal <> "" Then
                    returnVal = returnVal & ","
                End If
                returnVal = returnVal & strTuisekiCd
            End If
        Next

        Return returnVal
    End Function

    '================================================================================
    ' 一時DB H03_TUISEKI の登録済データを削除する
    ' 引数 ：PO_ErrMsg = エラーメッセージ返却変数
    '========================================================
    Private Function DeleteTempDB_H03_TUISEKI_Henk(ByRef PO_ErrMsg As String) As Integer

        ' Deletes the H03 rows that this run read and consumed, for the current company only.
        Dim iRtn As Integer = -255
        Dim strSql As New StringBuilder

        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("DELETE FROM H03_TUISEKI ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" SYORI_FL = 1 AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            If m_cnnTempDB.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "一時DBのハンディ追跡番号データ（返却）の削除に失敗しました。"
                Exit Try
            End If
            iRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                            & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() _
                            & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn
    End Function

#End Region

End Module
