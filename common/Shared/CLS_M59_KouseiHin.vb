''' <summary>
''' Reads and maintains set products: a header in M59_KOUSEI_HIN_H, component rows in
''' M60_KOUSEI_HIN_B, and the SET_OYAKO_FL flag of M52_HIN, which becomes 1 for a set, 2 for a
''' component and 0 when released. All reads share the query from FncMakeSqlRead, and GetKouseiHin
''' groups its rows into gtypKouseiHin values. FncInsert, FncUpdate and FncDelete chain private
''' helpers that return 0 or a negative code with a message, and they stop at the first failure.
''' They run in the caller's transaction or in their own. FncUpdate first compares the CNTER read
''' earlier through FncLockMyRec, and every statement carries the company code FK01.gstrKaiCd.
''' </summary>
Public Class CLS_M59_KouseiHin

    ''' <summary>
    ''' Appears only in the constructor's error message, so the exception text names this class.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M59_KouseiHin"

    ''' <summary>
    ''' One component of a set: the M60_KOUSEI_HIN_B columns, plus the product name, second name,
    ''' unit name and warehouse name that the read joins in from M52_HIN and M50_SOUKO. Only
    ''' KANSEIHIN_CD, KOUSEIHIN_FL, LINE_NO, HIN_CD and KOUSEI_SUR are written back by FncInsertBd,
    ''' and HIN_CD alone drives the flag updates.
    ''' </summary>
    Public Structure gtypKouseiHinBd
        Public KANSEIHIN_CD As String
        ''' <summary>
        ''' Read from the row with CInt and written back with CStr, so it travels as the enum's
        ''' integer value in SQL.
        ''' </summary>
        Public KOUSEIHIN_FL As FKDef.genmKouseiHinFl
        Public LINE_NO As Integer
        Public HIN_CD As String
        Public HIN_NM As String
        Public HIN_NM2 As String
        Public TANI_NM As String
        Public SOUKO_RM As String
        Public KOUSEI_SUR As Decimal
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        ''' <summary>
        ''' SetToStructBd calls this before filling a row. The read never sets TRK_YMD, MNT_YMD,
        ''' INPMAN or CNTER, so those keep the values given here.
        ''' </summary>
        Public Sub Initialize()
            KANSEIHIN_CD = ""
            KOUSEIHIN_FL = FKDef.genmKouseiHinFl.SetHin
            LINE_NO = 0
            HIN_CD = ""
            HIN_NM = ""
            HIN_NM2 = ""
            TANI_NM = ""
            SOUKO_RM = ""
            KOUSEI_SUR = 0
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1

        End Sub
    End Structure

    ''' <summary>
    ''' A set header with its components. bd holds the rows to write, and dell_bd holds removed
    ''' components whose product flags FncUpdate resets to 0. CNTER carries the version read for
    ''' FncLockMyRec; the -1 left by Initialize skips that check.
    ''' </summary>
    Public Structure gtypKouseiHin
        ''' <summary>
        ''' Same code as each bd entry carries in its own KANSEIHIN_CD; FncInsertBd writes the
        ''' entry's value, not this one.
        ''' </summary>
        Public KANSEIHIN_CD As String
        Public KOUSEIHIN_FL As FKDef.genmKouseiHinFl
        ''' <summary>
        ''' These four come from the joined M52_HIN row of the set code itself and from its
        ''' warehouse; the write methods ignore them.
        ''' </summary>
        Public KANSEIHIN_Nm As String
        Public KANSEIHIN_Nm2 As String
        Public KANSEIHIN_TaniNm As String
        Public KANSEIHIN_SoukoRm As String
        Public bd As List(Of gtypKouseiHinBd)
        Public dell_bd As List(Of gtypKouseiHinBd)
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public KousinSiji As MstDef.defKousin
        ''' <summary>
        ''' Creates fresh bd and dell_bd lists. A struct built without calling this has both lists
        ''' as Nothing, and FncInsert and FncUpdate read their Count, which then fails and ends in
        ''' the Catch with -255.
        ''' </summary>
        Public Sub Initialize()
            KANSEIHIN_CD = ""
            KOUSEIHIN_FL = FKDef.genmKouseiHinFl.SetHin
            KANSEIHIN_Nm = ""
            KANSEIHIN_Nm2 = ""
            KANSEIHIN_TaniNm = ""
            KANSEIHIN_SoukoRm = ""
            bd = New List(Of gtypKouseiHinBd)
            dell_bd = New List(Of gtypKouseiHinBd)
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' All RunSql, ExecuteAdapter and transaction calls go through this object, except the
    ''' component read in FncUpdateHinSetKbnNasi, which uses FK01.gcnnMain. Server times always come
    ''' from FK01.gcnnMain.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' Only stores the reference. Refusing Nothing here means every later method can call m_Com01
    ''' without checking it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    '*****************************************************************************************
    ' 機能：SQL文字列リテラル用エスケープ
    '
    ' 引数：PI_Value                 I/ SQLに埋め込む文字列
    '
    ' 戻値：シングルクォートを二重にした文字列
    '*****************************************************************************************
    Private Function FncEscSql(PI_Value As String) As String
        ' Doubles each single quote so that the value stays inside the quoted literal it is placed
        ' in; for example AB'C becomes AB''C and is written as 'AB''C'. Numbers and server times
        ' are concatenated without it.
        Return Replace(PI_Value, "'", "''")
    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ読み込み処理（全てを読み込む）
    '
    ' 引数：PI_KanseiHinCd           I/ セット品コード 
    '       PO_DataList              O/ セット品マスタ情報
    '       PO_ErrMsg                O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：セット構成商品マスタからデータを読み数量構成商品に読み込みます
    '
    ' 備考：
    '*****************************************************************************************
    Public Function GetKouseiHin(PI_KanseiHinCd As String,
                                    ByRef PO_DataList As List(Of gtypKouseiHin),
                                    ByRef PO_ErrMsg As String) As Integer


        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim KouseiRow As DataRow
        Dim KouseiStruct As New gtypKouseiHin
        ' Stays -255 unless a success path overwrites it, so a Nothing list, a failed query or an
        ' exception all return -255. A query that finds no rows returns 15.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "セット品データを設定するリストがNothingです"
                Exit Try
            End If

            ' The caller's list is emptied before the query runs, so after a failed or empty read
            ' it holds nothing from an earlier call.
            PO_DataList.Clear()

            '読み込み用SQL文作成
            strSQL = ""
            ' An empty code leaves out the set filter in FncMakeSqlRead, so every set of the
            ' company is read.
            strSQL = FncMakeSqlRead(PI_KanseiHinCd)

            'レコードロック
            ds = New DataSet
            Dim ComErr As Com01Def.Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            ' A negative result is a failure; Inv means the query ran and found no rows, and the
            ' method then returns 15 with the list left empty.
            If ComErr < 0 Then
                PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                rtn = 15
                ds.Dispose()
                ds = Nothing
                'データがない
                Exit Try
            End If

            ' Example: rows A/1, A/2 and B/0 give two entries, A with two components and B with
            ' one. B has no M60 rows, so the LEFT JOIN gives it one placeholder row, and that row
            ' becomes a bd entry with LINE_NO 0 and HIN_CD empty. bd.Count is therefore 1 here,
            ' not 0.
            For RCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1

                ' Rows arrive sorted by KANSEIHIN_CD, then LINE_NO, so a change of code marks the
                ' first row of a new set. The RCnt = 0 test also makes SetToStruct, and its
                ' Initialize, run before the first SetToStructBd. This matters because
                ' KouseiStruct starts with bd as Nothing.
                If RCnt = 0 Or KouseiStruct.KANSEIHIN_CD <> CStr(ds.Tables(0).Rows(RCnt)("KANSEIHIN_CD")) Then
                    'ヘッダー情報
                    KouseiRow = ds.Tables(0).Rows(RCnt)
                    ' Initialize inside SetToStruct replaces bd with a new list. The copy already
                    ' added for the previous set keeps its own list, so that list does not change.
                    SetToStruct(KouseiRow, KouseiStruct)
                    KouseiRow = ds.Tables(0).Rows(RCnt)
                    SetToStructBd(KouseiRow, KouseiStruct)

                    ' Once a set: the copy in the list shares bd, which takes the set's later rows.
                    'リスト追加
                    PO_DataList.Add(KouseiStruct)
                Else
                    ''ボディ情報
                    KouseiRow = ds.Tables(0).Rows(RCnt)
                    ' Appends to the list that the last added copy also references, which is how
                    ' later rows reach the entry already in PO_DataList.
                    SetToStructBd(KouseiRow, KouseiStruct)

                End If

            Next
            ds.Dispose()
            ds = Nothing

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and the method name, and
            ' rtn stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Disposes a DataSet left behind by an exception; the normal path has already
                ' disposed it and set it to Nothing.
                If ds Is Nothing = False Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return (rtn)

    End Function
    ''' <summary>
    ''' Copies the header columns of one joined row and resets everything else through Initialize.
    ''' The header names are not wrapped in IsNull in the query, so a set code with no M52_HIN row
    ''' reaches CStr as DBNull. That throws, and the calling method's Catch returns -255.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow,
                            ByRef PO_Struct As gtypKouseiHin)

        ' Initialize gives a new empty bd list, so components of the previous set are not
        ' carried into this one.
        PO_Struct.Initialize()

        'ヘッダー情報
        With PI_DataRow
            PO_Struct.KANSEIHIN_CD = CStr(.Item("KANSEIHIN_CD"))
            PO_Struct.KOUSEIHIN_FL = CInt(.Item("KOUSEIHIN_FL"))
            PO_Struct.KANSEIHIN_Nm = CStr(.Item("KANSEIHIN_NM"))
            PO_Struct.KANSEIHIN_Nm2 = CStr(.Item("KANSEIHIN_NM2"))
            PO_Struct.KANSEIHIN_TaniNm = CStr(.Item("KANSEIHIN_TANI_NM"))
            PO_Struct.KANSEIHIN_SoukoRm = CStr(.Item("KANSEIHIN_SOUKO_RM"))
            ' The invariant format always uses "/" and ":" whatever the machine culture; a time of
            ' 9 hours 5 minutes 7 seconds ends as "09:05:07". FncInsertHd and FncUpdateHd write
            ' such strings back unchanged when they are passed in.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            ' This is the version value that FncUpdate later hands to FncLockMyRec; any change to
            ' the row in between makes the update fail with -100.
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With

    End Sub

    ''' <summary>
    ''' Builds one component from the same joined row and appends it to PO_Struct.bd. It needs bd to
    ''' exist already, which GetKouseiHin ensures by always calling SetToStruct first for a new set.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_DataRow As DataRow,
                            ByRef PO_Struct As gtypKouseiHin)

        Dim KouseiStructBd As New gtypKouseiHinBd
        KouseiStructBd.Initialize()

        'ボディ情報
        With PI_DataRow
            KouseiStructBd.KANSEIHIN_CD = CStr(.Item("KANSEIHIN_CD"))
            KouseiStructBd.KOUSEIHIN_FL = CInt(.Item("KOUSEIHIN_FL"))
            KouseiStructBd.LINE_NO = CInt(.Item("LINE_NO"))
            KouseiStructBd.HIN_CD = CStr(.Item("HIN_CD"))
            KouseiStructBd.HIN_NM = CStr(.Item("HIN_NM"))
            KouseiStructBd.HIN_NM2 = CStr(.Item("HIN_NM2"))
            KouseiStructBd.TANI_NM = CStr(.Item("TANI_NM"))
            KouseiStructBd.SOUKO_RM = CStr(.Item("SOUKO_RM"))
            ' The query gives 0 here for a set without components, so the placeholder component
            ' has quantity 0.
            KouseiStructBd.KOUSEI_SUR = CDec(.Item("KOUSEI_SUR"))
        End With

        PO_Struct.bd.Add(KouseiStructBd)

    End Sub

    '*****************************************************************************************
    ' 機能：セット品マスタ読み込み処理（全てを読み込む）
    '
    ' 引数：PI_KanseiHinCd           I/ 構成品コード
    '       PO_DS                    O/ セット品マスタ情報
    '       PI_TableNm               I/ データセットにつけるテーブル名
    '       PO_ErrMsg                O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：セット構成商品マスタからデータを読み数量構成商品に読み込みます
    '
    ' 備考：
    '*****************************************************************************************
    Public Function GetKouseiHin(PI_KanseiHinCd As String,
                                ByRef PO_Ds As DataSet,
                                ByRef PI_TableNm As String,
                                ByRef PO_ErrMsg As String) As Integer

        ' Returns the raw joined rows, one per component and ordered by set and line, without
        ' grouping them into structures.
        Dim strSQL As String
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The caller supplies the DataSet and keeps ownership; it is neither created nor
            ' disposed here.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "セット商品データを設定するDataSetがNothingです"
                Exit Try
            End If

            '読み込み用SQL文作成
            strSQL = ""
            ' Same query as the list version, so the columns match the names used by SetToStruct
            ' and SetToStructBd.
            strSQL = FncMakeSqlRead(PI_KanseiHinCd)

            'レコードロック
            Dim ComErr As Com01Def.Com01Err = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)

            ' The rows go into the table named by PI_TableNm inside PO_Ds, so repeated calls with
            ' the same name use the same table.
            If ComErr < 0 Then
                PO_ErrMsg = "セット商品マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                ' 15 means the query succeeded without rows, as in the other read methods.
                rtn = 15
                'データがない
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function


    '*****************************************************************************************
    ' 機能：読み込み用SQL文作成
    '
    ' 引数：PI_KanseiHinCd         I/ セット品コード 
    '
    ' 戻値：SQL文字列
    '
    ' 機能説明：セット品マスタからデータを読み読み込み用SQL文を作成します
    '
    ' 備考：
    '*****************************************************************************************
    Private Function FncMakeSqlRead(PI_KanseiHinCd As String) As String

        ' Builds one SELECT that joins header, components, product names and warehouse names for
        ' both the set and each component. Every join also matches KAISYA_CD, so rows of other
        ' companies never pair up.
        Dim strSQL_Main As String = ""

        strSQL_Main = ""
        'Select文
        strSQL_Main = "SELECT "
        ' Header columns keep their names, and the set's own product data is aliased with the
        ' KANSEIHIN_ prefix, because the component columns below use the plain names.
        strSQL_Main &= " H.KANSEIHIN_CD,  "
        strSQL_Main &= " H.KOUSEIHIN_FL,  "
        ' H_HN is the M52_HIN row whose HIN_CD equals the set code, so a set is expected to exist
        ' as a product too; FncUpdateHinSetKbnOya relies on the same match.
        strSQL_Main &= " H_HN.HIN_NM AS KANSEIHIN_NM,  "
        strSQL_Main &= " H_HN.HIN_NM2 AS KANSEIHIN_NM2,  "
        strSQL_Main &= " H_HN.TANI_NM AS KANSEIHIN_TANI_NM,  "
        ' Only the warehouse name is defaulted; a missing product row leaves the name columns as
        ' NULL.
        strSQL_Main &= " IsNull(H_SO.SOUKO_RM, '') AS KANSEIHIN_SOUKO_RM,  "
        strSQL_Main &= " H.TRK_YMD,  "
        strSQL_Main &= " H.MNT_YMD,  "
        strSQL_Main &= " H.INPMAN,  "
        strSQL_Main &= " H.CNTER,  "
        ' The LEFT JOIN to M60 keeps a set that has no components. Such a set comes back as one
        ' row with LINE_NO 0 and HIN_CD, the names and KOUSEI_SUR empty or 0.
        strSQL_Main &= " IsNull(B.LINE_NO, 0) AS LINE_NO, "
        strSQL_Main &= " IsNull(B.HIN_CD, '') AS HIN_CD, "
        strSQL_Main &= " IsNull(B_HN.HIN_NM, '') AS HIN_NM,  "
        strSQL_Main &= " IsNull(B_HN.HIN_NM2, '') AS HIN_NM2,  "
        strSQL_Main &= " IsNull(B_HN.TANI_NM, '') AS TANI_NM,  "
        strSQL_Main &= " IsNull(B_SO.SOUKO_RM, '') AS SOUKO_RM,  "
        strSQL_Main &= " IsNull(B.KOUSEI_SUR, 0) AS KOUSEI_SUR "
        'From
        strSQL_Main &= "FROM "
        strSQL_Main &= " M59_KOUSEI_HIN_H AS H "
        strSQL_Main &= " LEFT JOIN M60_KOUSEI_HIN_B AS B ON "
        strSQL_Main &= " B.KANSEIHIN_CD = H.KANSEIHIN_CD AND B.KAISYA_CD = H.KAISYA_CD "
        strSQL_Main &= " LEFT JOIN M52_HIN AS H_HN ON "
        strSQL_Main &= " H_HN.HIN_CD = H.KANSEIHIN_CD AND H_HN.KAISYA_CD = H.KAISYA_CD "
        strSQL_Main &= " LEFT JOIN M50_SOUKO AS H_SO ON "
        ' The warehouse is reached through the product's SOUKO_CD, so a product without a matching
        ' warehouse still returns a row, with an empty SOUKO_RM.
        strSQL_Main &= " H_SO.SOUKO_CD= H_HN.SOUKO_CD AND H_SO.KAISYA_CD = H_HN.KAISYA_CD "
        strSQL_Main &= " LEFT JOIN M52_HIN AS B_HN ON "
        strSQL_Main &= " B_HN.HIN_CD = B.HIN_CD AND B_HN.KAISYA_CD = B.KAISYA_CD "
        strSQL_Main &= " LEFT JOIN M50_SOUKO AS B_SO ON "
        strSQL_Main &= " B_SO.SOUKO_CD= B_HN.SOUKO_CD AND B_SO.KAISYA_CD = B_HN.KAISYA_CD "
        strSQL_Main &= "WHERE "
        'Where（セット品コード　←１個指定がある時）
        If PI_KanseiHinCd <> "" Then
            strSQL_Main &= " H.KANSEIHIN_CD = '" & FncEscSql(PI_KanseiHinCd) & "' AND "
        End If

        '会社コードを取得する
        strSQL_Main &= " H.KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

        'ORDER BY文
        strSQL_Main &= "ORDER BY H.KANSEIHIN_CD ASC , B.LINE_NO ASC "

        Return (strSQL_Main)

    End Function


    '*****************************************************************************************
    ' 機能：セット品マスタ読み込み処理（全てを指定されたデータa１件のみ読み込む）
    '
    ' 引数：PI_KanseiHinCd           I/ セット品コード 
    '       PO_Data                  O/ セット品マスタ情報
    '       PO_ErrMsg                O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：セット品マスタからデータを読み数量構成商品に読み込みます
    '
    ' 備考：
    '*****************************************************************************************
    Public Function GetOneKouseiHin(PI_KanseiHinCd As String,
                                    ByRef PO_Data As gtypKouseiHin,
                                    ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Resets the output first, so on every failure path the caller gets an empty header
            ' with CNTER -1 and empty lists.
            PO_Data.Initialize()

            '読み込み用SQL文作成
            strSQL = ""
            ' The query includes component rows, so several rows can come back; only the first is
            ' used below.
            strSQL = FncMakeSqlRead(PI_KanseiHinCd)

            'レコードロック
            ds = New DataSet
            Dim ComErr As Com01Def.Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            If ComErr < 0 Then
                PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                ' No rows gives 15 with PO_Data left as Initialize set it.
                rtn = 15
                ds.Dispose()
                ds = Nothing
                'データがない
                Exit Try
            End If

            ' Only the header columns of the first row are copied, and bd stays empty. With
            ' an empty code, this is the set with the lowest code.
            Dim OneKouseiRow As DataRow = ds.Tables(0).Rows(0)
            SetToStruct(OneKouseiRow, PO_Data)


            ds.Dispose()
            ds = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ　追加処理
    '
    '  引数：PI_AddStruct微 I/追加するデータ
    '        PI_CanCommit　 I/コミットフラグ  True:コミットまでやる False:コミットは呼び出し元
    '        PO_ErrMsg         O/ エラーメッセージ
    '
    '  戻値： 0:正常終了
    '        負:ERR
    '
    '  機能説明：PI_AddStructで渡された値でセット品マスタの各テーブルへデータの追加を行います
    '
    '  備考：
    '*****************************************************************************************
    Public Function FncInsert(ByRef PI_AddStruct As gtypKouseiHin,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' True only while this call holds a transaction it opened itself, so Finally never rolls
        ' back a transaction that belongs to the caller.
        Dim TransFlg As Boolean = False
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' With False the caller must already have a transaction open. On failure nothing is
            ' rolled back here, and any rows written before the failing step stay in the caller's
            ' transaction.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransFlg = True
            End If

            'ヘッダー追加処理
            If FncInsertHd(PI_AddStruct, PO_ErrMsg) < 0 Then Exit Try

            '親子品フラグ更新処理
            If FncUpdateHinSetKbnOya(PI_AddStruct, PO_ErrMsg) < 0 Then Exit Try

            'ボディ追加処理
            For i As Integer = 0 To PI_AddStruct.bd.Count - 1

                ' Each component's own KANSEIHIN_CD and KOUSEIHIN_FL are written, so they must
                ' match the header. An empty bd list inserts only the header.
                If FncInsertBd(PI_AddStruct.bd(i), PO_ErrMsg) < 0 Then Exit Try
                '子品区分更新処理
                If FncUpdateHinSetKbnKo(PI_AddStruct.bd(i), PO_ErrMsg) < 0 Then Exit Try

            Next

            ' Reached only after the header insert, the set flag of 1 and every component insert
            ' with its flag of 2 have all returned 0; each failing helper has already filled
            ' PO_ErrMsg. The helpers' own codes, such as -100 or -115, are not passed on:
            ' FncInsert then returns -255.
            If PI_CanCommit = True Then
                'Commitを行う
                m_Com01.Commit()
                TransFlg = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '戻り値がエラーの場合はRollback
            If rtn <> 0 And PI_CanCommit And TransFlg Then
                ' Runs after a failure or an exception, but only if BeginTrans succeeded in this
                ' call; if BeginTrans itself failed, there is nothing to roll back.
                m_Com01.RollBack()
                TransFlg = False
            End If
        End Try

        Return (rtn)

    End Function
    '*****************************************************************************************
    ' 機能：セット品マスタ ヘッダー追加処理
    '
    ' 引数：PI_AddStruct         I/ 追加するデータを設定した構造体
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：セット品マスタにデータをインサートします
    '
    ' 備考：
    '*****************************************************************************************
    Private Function FncInsertHd(ByRef PI_AddStruct As gtypKouseiHin,
                                 ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            'INSERT文作成
            strSQL = ""
            ' Writes only the header; component rows are written separately by FncInsertBd.
            strSQL = "INSERT INTO M59_KOUSEI_HIN_H ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " KANSEIHIN_CD, "
            strSQL &= " KOUSEIHIN_FL, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN, "
            strSQL &= " CNTER "
            strSQL &= ") VALUES ("
            strSQL &= "'" & FncEscSql(FK01.gstrKaiCd) & "', "
            strSQL &= "'" & FncEscSql(PI_AddStruct.KANSEIHIN_CD) & "', "
            ' The enum is written as an unquoted integer.
            strSQL &= CStr(PI_AddStruct.KOUSEIHIN_FL) & ", "
            ' A non-empty TRK_YMD or MNT_YMD is written as given, for example a value
            ' copied from a read. Otherwise the server time is used.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSQL &= "'" & FncEscSql(PI_AddStruct.TRK_YMD) & "', "
            Else
                ' Server time comes from FK01.gcnnMain and is placed inside quotes without
                ' FncEscSql.
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL &= "'" & FncEscSql(PI_AddStruct.MNT_YMD) & "', "
            Else
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "', "
            End If
            ' The header takes INPMAN from the struct, while component rows and component flag
            ' updates take FK01.gstrInpMan.
            strSQL &= "'" & FncEscSql(PI_AddStruct.INPMAN) & "', "
            ' Every new header starts at version 0, so a struct read right after the insert
            ' carries CNTER 0. Each FncUpdateHd raises it by one.
            strSQL &= "0 "
            strSQL &= ") "

            intRtn = m_Com01.RunSql(strSQL, 0)

            ' Results map to -100 for a duplicate key, -115 for a lock held elsewhere and -255 for
            ' any other failure; FncInsertBd and the M52_HIN flag updates use the same mapping.
            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_AddStruct.KANSEIHIN_CD & "])"
                rtn = -100
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_AddStruct.KANSEIHIN_CD & "])"
                rtn = -115
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "構成商品マスタの追加に失敗しました。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_AddStruct.KANSEIHIN_CD & "])"
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function
    '*****************************************************************************************
    ' 機能：セット品マスタ ボディ追加処理
    '
    ' 引数：PI_AddBd             I/ 追加するデータを設定した構造体
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：セット品マスタにデータをインサートします
    '
    ' 備考：
    '*****************************************************************************************
    Private Function FncInsertBd(ByRef PI_AddBd As gtypKouseiHinBd,
                                 ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            'INSERT文作成
            strSQL = ""
            ' Each component row takes its set code, flag, line number and quantity from the entry
            ' itself. Two entries that produce the same key end with PrKeyErr and -100.
            strSQL = "INSERT INTO M60_KOUSEI_HIN_B ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " KANSEIHIN_CD, "
            strSQL &= " KOUSEIHIN_FL, "
            strSQL &= " LINE_NO, "
            strSQL &= " HIN_CD, "
            strSQL &= " KOUSEI_SUR, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN "
            strSQL &= ") VALUES ("
            strSQL &= "'" & FncEscSql(FK01.gstrKaiCd) & "', "
            strSQL &= "'" & FncEscSql(PI_AddBd.KANSEIHIN_CD) & "', "
            strSQL &= CStr(PI_AddBd.KOUSEIHIN_FL) & ", "
            strSQL &= CStr(PI_AddBd.LINE_NO) & ", "
            strSQL &= "'" & FncEscSql(PI_AddBd.HIN_CD) & "', "
            ' CStr writes the decimal quantity as a bare number, so 2.5 becomes 2.5 in the SQL
            ' text.
            strSQL &= CStr(PI_AddBd.KOUSEI_SUR) & ", "
            ' Both dates of a component row are always the server time; the TRK_YMD and MNT_YMD
            ' fields of the entry play no part.
            strSQL &= "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            strSQL &= "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            strSQL &= "'" & FncEscSql(FK01.gstrInpMan) & "' "
            strSQL &= ") "

            intRtn = m_Com01.RunSql(strSQL, 0)

            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(セット品マスタボディ　商品コード[" & PI_AddBd.HIN_CD & "])"
                rtn = -100
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(セット品マスタボディ　商品コード[" & PI_AddBd.HIN_CD & "])"
                rtn = -115
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "構成商品マスタの追加に失敗しました。"
                PO_ErrMsg &= "(セット品マスタボディ　商品コード[" & PI_AddBd.HIN_CD & "])"
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ　更新処理
    '
    ' 引数：PI_UpdStruct I/ 更新するデータ
    '      PI_CanCommit　 I/ コミットフラグ  True:コミットまでやる False:コミットは呼び出し元
    '      PO_ErrMsg         O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '      -100   = 既に更新されている
    '      -150   = 他で削除されている
    '      負    = SQLエラー
    '
    ' 機能説明：PI_StructDataで渡されたデータでセット品マスをの更新処理
    '
    ' 備考：
    '*****************************************************************************************
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypKouseiHin,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        Dim TransFlg As Boolean = False
        ' rtn takes each step's result, while rtn_int is the value returned. rtn_int starts at
        ' -255 and is changed only by a failed lock or by reaching the end. So -100 or -150 from
        ' FncLockMyRec reach the caller, but a -115 from a later step comes back as -255.
        Dim rtn As Integer
        Dim rtn_int As Integer = -255

        Try
            PO_ErrMsg = ""

            ' FncLockMyRec expects an open transaction, so a caller passing False must have one
            ' open before calling.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransFlg = True
            End If

            'レコードロック
            rtn = FncLockMyRec(PI_UpdStruct.KANSEIHIN_CD, PO_ErrMsg, PI_UpdStruct.CNTER)

            ' Example: the struct was read with CNTER 3 and another terminal has since raised it
            ' to 4, so FncLockMyRec returns -100 and nothing is written. A deleted header gives
            ' -150.
            If rtn <> 0 Then
                rtn_int = rtn
                Exit Try
            End If

            'ヘッダー情報更新処理
            rtn = FncUpdateHd(PI_UpdStruct, PO_ErrMsg)
            ' The header update raises CNTER, so another holder of the old value fails its own
            ' lock check afterwards.
            If rtn < 0 Then
                Exit Try
            End If

            '親子品フラグ更新処理
            rtn = FncUpdateHinSetKbnOya(PI_UpdStruct, PO_ErrMsg)
            ' Marks the set code as a set in M52_HIN on every update, even when it was already 1.
            If rtn < 0 Then
                Exit Try
            End If

            '削除処理
            rtn = FncDeleteBd(PI_UpdStruct.KANSEIHIN_CD, PO_ErrMsg)
            ' Every existing component row of the set is deleted and bd is reinserted in
            ' full. bd must therefore hold the complete new list, not only the changed rows.
            ' LINE_NO values are written as bd gives them.
            If rtn < 0 Then
                Exit Try
            End If

            'ボディ情報更新処理
            For i As Integer = 0 To PI_UpdStruct.bd.Count - 1

                ' Inserts run in bd order. A placeholder entry copied unchanged from GetKouseiHin,
                ' with LINE_NO 0 and empty HIN_CD, is inserted as a real component row.
                rtn = FncInsertBd(PI_UpdStruct.bd(i), PO_ErrMsg)
                If rtn < 0 Then
                    Exit Try
                End If
                '子品区分更新処理
                rtn = FncUpdateHinSetKbnKo(PI_UpdStruct.bd(i), PO_ErrMsg)
                If rtn < 0 Then
                    Exit Try
                End If
            Next

            'ボディ情報削除処理処理
            For i As Integer = 0 To PI_UpdStruct.dell_bd.Count - 1
                '子品区分更新処理
                rtn = FncUpdateHinSetKbnKoNasi(PI_UpdStruct.dell_bd(i), PO_ErrMsg)
                ' dell_bd is handled after the reinsert loop, so a product listed in both bd
                ' and dell_bd ends with SET_OYAKO_FL 0. These rows only drive the flag reset;
                ' their M60 rows were already removed by FncDeleteBd.
                If rtn < 0 Then
                    Exit Try
                End If
            Next


            If PI_CanCommit = True Then
                'Commitを行う
                m_Com01.Commit()
                TransFlg = False
            End If

            ' Reached only if the lock, header update, set flag, component delete, every reinsert
            ' and every flag reset succeeded.
            rtn_int = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Rolls back only a transaction opened in this call, and also runs when the lock check
            ' alone failed.
            If rtn_int <> 0 And PI_CanCommit And TransFlg Then
                m_Com01.RollBack()
                TransFlg = False
            End If
        End Try

        Return (rtn_int)

    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ 更新処理
    '
    ' 引数：PI_UpdStruct         I/ 更新するデータを設定した構造体
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：セット品マスタのデータを更新します
    '           呼び出し時に対象データでレコードロック済みでなければならない
    '
    ' 備考：
    '*****************************************************************************************
    Private Function FncUpdateHd(ByRef PI_UpdStruct As gtypKouseiHin,
                                 ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            '更新SQL作成
            strSQL = ""
            ' The set code is only used in the WHERE, so it cannot be changed by an update;
            ' TRK_YMD and the set's names are not touched.
            strSQL = "UPDATE M59_KOUSEI_HIN_H SET "
            strSQL &= " KOUSEIHIN_FL = " & CStr(PI_UpdStruct.KOUSEIHIN_FL) & ", "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL &= " MNT_YMD = '" & FncEscSql(PI_UpdStruct.MNT_YMD) & "', "
            Else
                strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            ' INPMAN is written as given, so an empty INPMAN in the struct clears the column.
            strSQL &= " INPMAN = '" & FncEscSql(PI_UpdStruct.INPMAN) & "', "
            ' The increment happens in SQL, not from the struct, so the new value is always the
            ' stored value plus one.
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            strSQL &= " KANSEIHIN_CD = '" & FncEscSql(PI_UpdStruct.KANSEIHIN_CD) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            ' Same result mapping as the inserts, with -115 when another terminal holds the row.
            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                rtn = -100
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                rtn = -115
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "構成商品マスタの更新に失敗しました。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ　削除処理
    '
    ' 引数：PI_KanseiHinCd           I/ 削除する完成品コード
    '       PI_CanCommit             I/ コミットフラグ  True:コミットまでやる False:コミットは呼び出し元
    '       PO_ErrMsg                O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '      負 = SQLエラー
    '
    ' 機能説明：PI_structDataで渡されたデータでセット品マスタをを削除します(更新処理と連動して使います)
    '
    ' 備考：
    '*****************************************************************************************
    Public Function FncDelete(PI_KanseiHinCd As String,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' No CNTER is passed and FncLockMyRec is not called, so the delete runs whatever the
        ' current version is.
        Dim TransFlg As Boolean = False
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' As in FncInsert, False leaves the transaction and any rollback to the caller.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransFlg = True
            End If

            'ヘッダー処理
            If FncDeleteHd(PI_KanseiHinCd, PO_ErrMsg) < 0 Then Exit Try

            '親子品フラグ更新処理
            If FncUpdateHinSetKbnNasi(PI_KanseiHinCd, PO_ErrMsg) < 0 Then Exit Try

            'ボディ処理
            If FncDeleteBd(PI_KanseiHinCd, PO_ErrMsg) < 0 Then Exit Try

            ' Reached only after the header delete, the flag resets and the component delete. The
            ' flag reset reads the component codes from M60_KOUSEI_HIN_B, so it has to run before
            ' FncDeleteBd removes those rows.
            If PI_CanCommit = True Then
                'Commitを行う
                m_Com01.Commit()
                TransFlg = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' As in FncInsert, rolls back only a transaction this call opened.
            If rtn <> 0 And PI_CanCommit And TransFlg Then
                m_Com01.RollBack()
                TransFlg = False
            End If
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ　ヘッダー部削除処理
    '
    ' 引数：PI_KanseiHinCd           I/ 削除する完成品コード
    '       PO_ErrMsg                O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '      -115   = 他で処理中(更新できない)
    '      負 = SQLエラー
    '
    ' 機能説明：PI_structDataで渡されたデータでセット品マスタヘッダーを削除します
    '           (更新処理と連動して使用する)
    '
    ' 備考：
    '*****************************************************************************************
    Private Function FncDeleteHd(PI_KanseiHinCd As String,
                               ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String


        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' Removes only the header; the components are removed by FncDeleteBd.
            strSQL = "DELETE FROM M59_KOUSEI_HIN_H "

            strSQL &= "WHERE "
            strSQL &= " KANSEIHIN_CD = '" & FncEscSql(PI_KanseiHinCd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            ' LockErr gives -115, and every other non-Ok result gives -255 with the general
            ' message.
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_KanseiHinCd & "])"
                    rtn = -115
                    Exit Try
                End If
                PO_ErrMsg = "セット品マスタの更新に失敗しました。"
                PO_ErrMsg &= "(セット品マスタヘッダ　セット品コード[" & PI_KanseiHinCd & "])"
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：セット品マスタ　ボディー部削除処理
    '
    ' 引数：PI_KanseiHinCd           I/ 削除する完成品コード
    '       PO_ErrMsg                O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '      -115   = 他で処理中(更新できない)
    '      負 = SQLエラー
    '
    ' 機能説明：PI_structDataで渡されたデータでセット品マスタボディーを削除
    '          (更新処理と連動して使用する)
    '
    ' 備考：
    '*****************************************************************************************
    Private Function FncDeleteBd(PI_KanseiHinCd As String,
                               ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' Deletes every component row of the set. FncUpdate then rebuilds them from bd, and
            ' FncDelete removes them for good.
            strSQL = "DELETE FROM M60_KOUSEI_HIN_B "
            strSQL &= "WHERE "
            strSQL &= " KANSEIHIN_CD = '" & FncEscSql(PI_KanseiHinCd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            ' Same mapping as FncDeleteHd: -115 when locked elsewhere, -255 otherwise.
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg &= "(セット品マスタボディ　セット品コード[" & PI_KanseiHinCd & "])"
                    rtn = -115
                    Exit Try
                End If
                PO_ErrMsg = "セット品マスタの削除に失敗しました。"
                PO_ErrMsg &= "(セット品マスタボディ　セット品コード[" & PI_KanseiHinCd & "])"
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：レコードロック処理
    '
    ' 引数：PI_KanseiHinCd      I/ セット品コード 
    '       PO_ErrMsg           O/ エラーメッセージ
    '       PI_OldCnter         I/ 更新カウンタ(-1:チェックしない)
    '
    ' 戻り：0     = 正常終了
    '      -100   = 他で更新されている
    '      -150   = 他で削除されている
    '      負     = SQLエラー
    '
    ' 機能説明：本体マスタ 対象データをロックする
    '           指定されたレコードをSELECT 文で読み取り、レコードロックを行う
    '           呼ぶ場合、必ずトランザクション中でなければならない
    '
    ' 備考：
    '*****************************************************************************************
    Public Function FncLockMyRec(PI_KanseiHinCd As String,
                                ByRef PO_ErrMsg As String,
                                Optional PI_OldCnter As Integer = -1) As Integer

        Dim strSQL As String
        Dim intRtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' WITH (UPDLOCK) makes SQL Server hold an update lock on the header row until the
            ' transaction ends, so another terminal running the same check on this set waits or
            ' gets LockErr. Outside a transaction the lock ends with the statement.
            strSQL = "SELECT CNTER FROM M59_KOUSEI_HIN_H WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " KANSEIHIN_CD = '" & FncEscSql(PI_KanseiHinCd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            ds = New DataSet
            intRtn = m_Com01.ExecuteAdapter(strSQL, ds, "")

            ' Ok means the header exists; only its CNTER is compared.
            If intRtn = Com01Def.Com01Err.Ok Then
                'レコードあり
                If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                    'CNTER（排他用）も一致。ロック完了
                Else
                    '他kで更新されている(CNTERが異なっている)
                    PO_ErrMsg = "他の端末から更新処理が行われています。"
                    PO_ErrMsg &= "(セット品データヘッダ　セット品コード[" & PI_KanseiHinCd & "])"
                    rtn = -100
                    Exit Try
                End If

            ElseIf intRtn = Com01Def.Com01Err.Inv Then
                'レコードなし
                PO_ErrMsg = "他の端末により削除されています。"
                PO_ErrMsg &= "(セット品データヘッダ　セット品コード[" & PI_KanseiHinCd & "])"
                rtn = -150
                Exit Try

            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                'ロック中
                PO_ErrMsg = "他の端末で処理中のため更新できません。"
                PO_ErrMsg &= "(セット品データヘッダ　セット品コード[" & PI_KanseiHinCd & "])"
                Exit Try
            Else
                'その他のエラー
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg &= "(セット品データヘッダ　セット品コード[" & PI_KanseiHinCd & "])"
                Exit Try
            End If
            ' Only the matching-version path gets here and returns 0 with the lock held.
            ds.Dispose()
            ds = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return (rtn)

    End Function


    '*****************************************************************************************
    ' 機能：本体マスタ 更新処理
    '
    ' 引数：PI_UpdStruct         I/ 更新するデータを設定した構造体
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：本体マスタのデータを更新します(親部品)
    '
    '*****************************************************************************************
    Private Function FncUpdateHinSetKbnOya(ByRef PI_UpdStruct As gtypKouseiHin,
                                        ByRef PO_ErrMsg As String) As Integer


        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            '更新SQL作成
            strSQL = ""
            ' Sets the flag to 1 on the product whose HIN_CD is the set code. MNT_YMD and INPMAN
            ' follow the same rules as the header, and the product's own CNTER is raised.
            strSQL = "UPDATE M52_HIN SET "
            strSQL &= " SET_OYAKO_FL = 1, "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL &= " MNT_YMD = '" & FncEscSql(PI_UpdStruct.MNT_YMD) & "', "
            Else
                strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL &= " INPMAN = '" & FncEscSql(PI_UpdStruct.INPMAN) & "', "
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            ' If no product has the set code, the statement matches no row; the outcome then
            ' depends on what RunSql returns for that case.
            strSQL &= " HIN_CD = '" & FncEscSql(PI_UpdStruct.KANSEIHIN_CD) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(商品マスタ　完成商品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                rtn = -100
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(商品マスタ　完成商品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                rtn = -115
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg &= "(商品マスタ　完成商品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function

    '*****************************************************************************************
    ' 機能：本体マスタ 更新処理
    '
    ' 引数：PI_AddBd             I/ 更新するデータを設定した構造体
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：本体マスタのデータを更新します(子部品)
    '
    '*****************************************************************************************
    Private Function FncUpdateHinSetKbnKo(ByRef PI_AddBd As gtypKouseiHinBd,
                                        ByRef PO_ErrMsg As String) As Integer


        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            '更新SQL作成
            strSQL = ""
            ' Sets the flag to 2 on one component product, using server time and FK01.gstrInpMan
            ' rather than the header's values.
            strSQL = "UPDATE M52_HIN SET "
            strSQL &= " SET_OYAKO_FL = 2, "
            strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSQL &= " INPMAN = '" & FncEscSql(FK01.gstrInpMan) & "', "
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            ' A product listed in several sets is set to 2 again on each call; nothing here looks
            ' at its current flag.
            strSQL &= " HIN_CD = '" & FncEscSql(PI_AddBd.HIN_CD) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(商品マスタ　商品コード[" & PI_AddBd.HIN_CD & "])"
                rtn = -100
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(商品マスタ　商品コード[" & PI_AddBd.HIN_CD & "])"
                rtn = -115
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg &= "(商品マスタ　商品コード[" & PI_AddBd.HIN_CD & "])"
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function


    '*****************************************************************************************
    ' 機能：本体マスタ 更新処理
    '
    ' 引数：PI_KanseiHinCd       I/ セット品コード
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：本体マスタのデータを更新します(構成品)
    '
    '*****************************************************************************************
    Private Function FncUpdateHinSetKbnNasi(ByRef PI_KanseiHinCd As String,
                                            ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String
        Dim ds As DataSet = Nothing


        Try
            PO_ErrMsg = ""
            '読み込み用SQL文作成
            strSQL = ""

            ' Collects the set's component codes from M60_KOUSEI_HIN_B. Within FncDelete this runs
            ' before FncDeleteBd, while those rows still exist.
            strSQL = "SELECT "
            strSQL &= " B.HIN_CD  "
            'From
            strSQL &= "FROM "
            strSQL &= " M60_KOUSEI_HIN_B AS B "
            strSQL &= "WHERE "
            strSQL &= " B.KANSEIHIN_CD = '" & FncEscSql(PI_KanseiHinCd) & "' AND "
            '会社コードを取得する
            strSQL &= " B.KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            'ORDER BY文
            strSQL &= "ORDER BY B.HIN_CD ASC "

            ds = New DataSet
            ' This read goes through FK01.gcnnMain, while the updates below go through m_Com01.
            intRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            If intRtn < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf intRtn = Com01Def.Com01Err.Inv Then
                'データがない (no components: only the set product itself is reset below)
            End If

            ' Each listed component is reset to 0 whatever other sets still list it; the first
            ' failing update stops the loop and returns its code.
            If ds.Tables(0).Rows.Count <> 0 Then
                For RCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1


                    '更新SQL作成
                    strSQL = ""
                    strSQL = "UPDATE M52_HIN SET "
                    strSQL &= " SET_OYAKO_FL = 0, "
                    strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
                    strSQL &= " INPMAN = '" & FncEscSql(FK01.gstrInpMan) & "', "
                    strSQL &= " CNTER = (CNTER + 1) "
                    strSQL &= "WHERE "
                    ' ToString turns the code cell into text before FncEscSql quotes it.
                    strSQL &= " HIN_CD = '" & FncEscSql(ds.Tables(0).Rows(RCnt).Item("HIN_CD").ToString) & "' AND "
                    strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

                    intRtn = m_Com01.RunSql(strSQL, 0)

                    If intRtn = Com01Def.Com01Err.PrKeyErr Then
                        PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                        PO_ErrMsg &= "(商品マスタ　商品コード[" & ds.Tables(0).Rows(RCnt).Item("HIN_CD").ToString & "])"
                        rtn = -100
                        Exit Try
                    ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                        PO_ErrMsg &= "(商品マスタ　商品コード[" & ds.Tables(0).Rows(RCnt).Item("HIN_CD").ToString & "])"
                        rtn = -115
                        Exit Try
                    ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "商品マスタの更新に失敗しました。"
                        PO_ErrMsg &= "(商品マスタ　商品コード[" & ds.Tables(0).Rows(RCnt).Item("HIN_CD").ToString & "])"
                        Exit Try
                    End If
                Next
            End If
            ' The DataSet is released before the final update, so Finally only disposes it when an
            ' earlier step left it set.
            ds.Dispose()
            ds = Nothing

            '更新SQL作成
            strSQL = ""
            ' Last, the set product itself goes back to 0, including when the set had no
            ' components.
            strSQL = "UPDATE M52_HIN SET "
            strSQL &= " SET_OYAKO_FL = 0, "
            strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSQL &= " INPMAN = '" & FncEscSql(FK01.gstrInpMan) & "', "
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            strSQL &= " HIN_CD = '" & FncEscSql(PI_KanseiHinCd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(商品マスタ　完成商品コード[" & PI_KanseiHinCd & "])"
                rtn = -100
                Exit Try
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(商品マスタ　完成商品コード[" & PI_KanseiHinCd & "])"
                rtn = -115
                Exit Try
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg &= "(商品マスタ　完成商品コード[" & PI_KanseiHinCd & "])"
                Exit Try
            Else
                ' Exit Try here just leaves the block through Finally, so rtn 0 is returned.
                rtn = 0
                Exit Try
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try
        Finally
            Try
                If ds Is Nothing = False Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return (rtn)

    End Function


    '*****************************************************************************************
    ' 機能：本体マスタ 更新処理
    '
    ' 引数：PI_AddBd             I/ 更新するデータを設定した構造体
    '       PO_ErrMsg            O/ エラーメッセージ
    '
    ' 戻値：0  = 処理成功
    '       負 = SQLエラー
    '
    ' 機能説明：本体マスタのデータを更新します(子部品)
    '
    '*****************************************************************************************
    Private Function FncUpdateHinSetKbnKoNasi(ByRef PI_AddBd As gtypKouseiHinBd,
                                        ByRef PO_ErrMsg As String) As Integer


        Dim intRtn As Com01Def.Com01Err
        Dim rtn As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            '更新SQL作成
            strSQL = ""
            ' Resets one removed component to 0. FncUpdate alone calls it, once for each dell_bd
            ' entry and after all of bd has been reinserted and flagged.
            strSQL = "UPDATE M52_HIN SET "
            strSQL &= " SET_OYAKO_FL = 0, "
            strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSQL &= " INPMAN = '" & FncEscSql(FK01.gstrInpMan) & "', "
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            ' Only HIN_CD from the entry is used; its other fields play no part.
            strSQL &= " HIN_CD = '" & FncEscSql(PI_AddBd.HIN_CD) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            intRtn = m_Com01.RunSql(strSQL, 0)

            If intRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(商品マスタ　商品コード[" & PI_AddBd.HIN_CD & "])"
                rtn = -100
            ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(商品マスタ　商品コード[" & PI_AddBd.HIN_CD & "])"
                rtn = -115
            ElseIf intRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg &= "(商品マスタ　商品コード[" & PI_AddBd.HIN_CD & "])"
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return (rtn)

    End Function
End Class
