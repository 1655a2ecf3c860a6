''' <summary>
''' Reads and writes rows of M55_SIRSK_HIN_TNK, the per-supplier product unit-price table, always
''' limited to the company code in FK01.gstrKaiCd. Before reading, callers set m_Joken and the rate,
''' price-kind and rounding fields. FncMakeSqlRead builds one SELECT from those settings, and the
''' two GetSirskTnk overloads and GetOneSirskTnk run it through m_Com01.ExecuteAdapter. SetToStruct
''' turns each row into a gtypSirskTnk whose standard prices are scaled by the rate and then
''' rounded. FncInsert, FncUpdate and FncDelete each write one row by key, and FncUpdate first calls
''' FncLockMyRec to lock the row and compare its CNTER version. Failures come back as non-zero codes
''' with text in PO_ErrMsg, and exceptions are caught and turned into messages.
''' </summary>
Public Class CLS_M55_SirskTnk
    ''' <summary>
    ''' Used only as the prefix of the exception message thrown by the constructor.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M55_001"

    ''' <summary>
    ''' Search conditions that FncMakeSqlRead reads through m_Joken. An empty SirskCd, HinCd1 or
    ''' HinCd2 drops that filter. AllHin switches to the query that also lists products with no
    ''' price row for SirskCd. Junjo picks the second sort key (0 to 3). SetToStruct reads
    ''' UseKakeRate to decide whether m_sirTKA_KAKE_RATE is applied.
    ''' </summary>
    Public Structure gtypSearch
        Dim SirskCd As String
        Dim HinCd1 As String
        Dim HinCd2 As String
        Dim AllHin As Boolean
        Dim UseKakeRate As Boolean
        Dim HinSiyoKbn As MstDef.defFindSiyoKbn
        Dim Junjo As Integer

        ''' <summary>
        ''' Clears every filter and sets Junjo to 0, which sorts by product code. UseKakeRate is
        ''' reset to True, so the rate applies unless a caller turns it off after this call.
        ''' </summary>
        Public Sub Initialize()
            Me.SirskCd = ""
            Me.HinCd1 = ""
            Me.HinCd2 = ""
            Me.AllHin = False
            Me.UseKakeRate = True
            Me.HinSiyoKbn = MstDef.defFindSiyoKbn.All
            Me.Junjo = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One result row. SIR_TNK_* and the *_YMD, INPMAN and CNTER fields come from the M55 row. The
    ''' HSIR_TNK_* and HANB_TNK_* prices are derived from M52_HIN columns after the rate and
    ''' rounding in SetToStruct. The name and tax text fields come from left-joined tables.
    ''' </summary>
    Public Structure gtypSirskTnk
        Dim SIRSK_CD As String
        Dim HIN_CD As String
        Dim SIR_TNK_NUKI As Decimal
        Dim SIR_TNK_KOMI As Decimal
        Dim SIRSK_RM As String
        Dim HIN_RM As String
        Dim HIN_NM2 As String
        Dim TANI_NM As String
        Dim HSIR_TNK_NUKI As Decimal
        Dim HSIR_TNK_KOMI As Decimal
        Dim HANB_TNK_NUKI As Decimal
        Dim HANB_TNK_KOMI As Decimal
        Dim KAZEI_URICD As String
        Dim KAZEI_SIRCD As String
        Dim HIN_BNR_NM1 As String
        Dim KAZEI_URIRM As String
        Dim KAZEI_SIRRM As String
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Row version read from M55. FncUpdate passes it to FncLockMyRec for comparison, and the
        ''' UPDATE raises it by one in the database.
        ''' </summary>
        Dim CNTER As Integer

        Dim KousinSiji As MstDef.defKousin

        Public Sub Initialize()
            Me.SIRSK_CD = ""
            Me.HIN_CD = ""
            Me.SIR_TNK_NUKI = 0
            Me.SIR_TNK_KOMI = 0
            Me.SIRSK_RM = ""
            Me.HIN_RM = ""
            Me.HIN_NM2 = ""
            Me.TANI_NM = ""
            Me.HSIR_TNK_NUKI = 0
            Me.HSIR_TNK_KOMI = 0
            Me.HANB_TNK_NUKI = 0
            Me.HANB_TNK_KOMI = 0
            Me.KAZEI_URICD = ""
            Me.KAZEI_SIRCD = ""
            Me.HIN_BNR_NM1 = ""
            Me.KAZEI_URIRM = ""
            Me.KAZEI_SIRRM = ""
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            ' -1 means "no version known". FncLockMyRec skips the version comparison when it
            ' receives -1.
            Me.CNTER = -1
            Me.KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    '-----------------------------------------------------------
    ' クラス内部で利用する変数
    '-----------------------------------------------------------
    Public m_Com01 As Com01
    ''' <summary>
    ''' Shared state between callers and FncMakeSqlRead. GetOneSirskTnk overwrites it, so a caller
    ''' that later reads a list again must set the conditions again.
    ''' </summary>
    Public m_Joken As gtypSearch
    ''' <summary>
    ''' Percentage applied to the standard prices when UseKakeRate is True. With 80, a price of 1000
    ''' becomes 800. If it is never set, it stays 0 and those prices come out as 0.
    ''' </summary>
    Public m_sirTKA_KAKE_RATE As Integer
    ''' <summary>
    ''' Chooses which M52_HIN price columns feed HANB_TNK_NUKI and HANB_TNK_KOMI in SetToStruct.
    ''' </summary>
    Public m_sirTKA_SYURUI As FKDef.genmSirskTkaSyurui
    ''' <summary>
    ''' Rounding mode passed to FK01.FK01_RoundDecimal for the four derived prices.
    ''' </summary>
    Public m_sirKNG_HSU_FL As FKDef.genmKngHsuFl


    '---------------------------------------------------------------------
    ' 機能      : Init処理
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Every read and write goes through m_Com01, so a missing instance is rejected here rather
        ' than failing on the first query.
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    '---------------------------------------------------------------------
    ' 機能      : SQL文字列のエスケープ
    ' 返り値    : シングルクォートを二重化した文字列
    '---------------------------------------------------------------------
    Private Function FncSqlStr(ByVal PI_Str As String) As String
        ' Doubles single quotes so a value can sit inside a '...' literal in the SQL strings built
        ' below. For example, A'B becomes A''B.
        Return Replace(PI_Str, "'", "''")
    End Function

    '---------------------------------------------------------------------
    ' 機能      : Read処理
    ' 返り値    : 0  正常終了
    '             15 対象データなし
    '           : 0以外 エラー
    ' 機能説明  : テーブルの読み込み
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Function GetSirskTnk(ByRef PO_DataList As List(Of gtypSirskTnk), ByRef PO_ErrMsg As String) As Integer
        ' Runs the query for the current m_Joken and fills PO_DataList with one converted
        ' gtypSirskTnk per row, in the query's sort order. It returns 0 when rows were read and 15
        ' when ExecuteAdapter reports Inv for an empty result. It returns -255 for a Nothing list,
        ' a failed read or an exception, with the reason in PO_ErrMsg.
        Dim PW_Ds As DataSet = Nothing
        Dim PW_Result As Com01Def.Com01Err
        Dim PW_Rtn As Integer
        Dim PW_Tnk As gtypSirskTnk
        Dim PW_Sql As String

        ' One structure is reused for every row. This works because Add stores a copy of a
        ' Structure value, and SetToStruct reinitializes it before filling it.
        PW_Tnk = New gtypSirskTnk

        'エラー情報初期化
        PW_Rtn = -255
        ' PW_Rtn stays -255 on every path that leaves the Try early, so only the last step inside
        ' it can report success.
        Try
            'エラーパラメータ初期化
            PO_ErrMsg = ""

            'リスト初期化
            If PO_DataList Is Nothing Then
                ' The caller must pass an existing list. This returns -255 and the list is left
                ' untouched.
                PO_ErrMsg = "仕入先別商品単価データを設定するリストがNothingです"
                Exit Try
            End If
            ' Cleared before the query so rows from an earlier call never mix with the new result.
            ' On any later failure the list is left empty.
            PO_DataList.Clear()

            PW_Sql = ""
            PW_Sql = FncMakeSqlRead()

            'データセット初期化
            PW_Ds = New DataSet

            'Adapter取得
            PW_Result = m_Com01.ExecuteAdapter(PW_Sql, PW_Ds, "")
            ' Negative codes from ExecuteAdapter are read failures. Inv is handled separately as
            ' "no rows", not as an error.
            If PW_Result < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf PW_Result = Com01Def.Com01Err.Inv Then
                ' Returned as 15 so callers can tell "nothing found" from a failure. The list
                ' stays empty.
                PW_Rtn = 15
                PW_Ds.Dispose() : PW_Ds = Nothing
                Exit Try
            End If

            'レコード数分ループ
            For ii As Integer = 0 To PW_Ds.Tables(0).Rows.Count - 1
                'Dataset内のデータをStructureにセットする
                SetToStruct(PW_Ds.Tables(0).Rows(ii), PW_Tnk)
                ' Rows are added in the order returned by the ORDER BY built in FncMakeSqlRead.
                PO_DataList.Add(PW_Tnk)
            Next

            'Dataset破棄
            PW_Ds.Dispose() : PW_Ds = Nothing

            ' Reached only after every row is converted. An exception in SetToStruct for any row
            ' skips this line and leaves -255, with the rows added before it still in the list.
            PW_Rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0. The message therefore
            ' ends with this class and method name after the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'Dataset破棄
            Try
                ' Disposes a DataSet left behind by an exception. Errors from Dispose are
                ' swallowed so they cannot replace the return code.
                If PW_Ds IsNot Nothing Then PW_Ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return PW_Rtn
    End Function

    '---------------------------------------------------------------------
    ' 機能      : Dataset内のデータをStructureにセットする
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSirskTnk)
        ' Converts one row from FncMakeSqlRead's query into PO_Struct. Column names here must
        ' match the aliases in both query branches; for example, SIR_TNK_NUKI_Sir is the M55 price
        ' and HSIR_TNK_NUKI is the M52_HIN price. Standard prices are scaled by the rate and then
        ' rounded with the settings in m_sirKNG_HSU_FL and FK01.gKetaTANKA_SYOSU_DISP.
        Dim wkKakeRate As Integer

        'Dataset内のデータをStructureにセットするプロシージャ

        '構造体にデータをセット
        PO_Struct.Initialize()
        ' Initialize runs first so fields this method does not fill, such as KousinSiji, are reset
        ' to their defaults and nothing is kept from the previous row.
        With PI_DataRow
            PO_Struct.SIRSK_CD = CStr(.Item("SIRSK_CD"))
            PO_Struct.HIN_CD = CStr(.Item("HIN_CD"))
            PO_Struct.SIR_TNK_NUKI = CDec(.Item("SIR_TNK_NUKI_Sir"))
            PO_Struct.SIR_TNK_KOMI = CDec(.Item("SIR_TNK_KOMI_Sir"))
            PO_Struct.SIRSK_RM = CStr(.Item("SIRSK_RM"))
            PO_Struct.HIN_RM = CStr(.Item("HIN_RM"))
            PO_Struct.HIN_NM2 = CStr(.Item("HIN_NM2"))
            PO_Struct.TANI_NM = CStr(.Item("TANI_NM"))
            PO_Struct.KAZEI_URICD = CStr(.Item("KAZEI_URICD"))
            PO_Struct.KAZEI_SIRCD = CStr(.Item("KAZEI_SIRCD"))

            '▽2016/12/22
            If m_Joken.UseKakeRate = True Then
                wkKakeRate = m_sirTKA_KAKE_RATE
            Else
                wkKakeRate = 100
            End If

            ' The arithmetic stays in Decimal, so no precision is lost before the rounding step at
            ' the end of the method.
            PO_Struct.HSIR_TNK_NUKI = CDec(.Item("HSIR_TNK_NUKI")) * wkKakeRate / 100
            PO_Struct.HSIR_TNK_KOMI = CDec(.Item("HSIR_TNK_KOMI")) * wkKakeRate / 100

            ' 単価種類から値を決定
            Select Case m_sirTKA_SYURUI
                Case FKDef.genmSirskTkaSyurui.HyojunUri
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * wkKakeRate / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI")) * wkKakeRate / 100
                Case FKDef.genmSirskTkaSyurui.HyojunSir
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HSIR_TNK_NUKI")) * wkKakeRate / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("HSIR_TNK_KOMI")) * wkKakeRate / 100
                Case FKDef.genmSirskTkaSyurui.HyojunGenka
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HGEN_TNK_NUKI")) * wkKakeRate / 100
                    ' The queries select only HGEN_TNK_NUKI, so the tax-inclusive value for this
                    ' kind is fixed at 0.
                    PO_Struct.HANB_TNK_KOMI = 0
                Case Else
                    PO_Struct.HANB_TNK_NUKI = 0
                    PO_Struct.HANB_TNK_KOMI = 0

            End Select
            '△2016/12/22
            PO_Struct.HIN_BNR_NM1 = CStr(.Item("HIN_BNR_NM1"))
            PO_Struct.KAZEI_URIRM = CStr(.Item("KAZEI_URIRM"))
            PO_Struct.KAZEI_SIRRM = CStr(.Item("KAZEI_SIRRM"))
            ' Both dates are turned into text in a fixed culture-independent yyyy/MM/dd HH:mm:ss
            ' form, so the result does not depend on the machine's regional settings.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD_Sir")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD_Sir")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN_Sir"))
            ' The version is kept so FncUpdate can detect a change made between this read and the
            ' update.
            PO_Struct.CNTER = CInt(.Item("CNTER_Sir"))
        End With

        '金額の端数処理

        Dim wkKetas As Integer
        ' Number of decimal places used when rounding unit prices.
        wkKetas = FK01.gKetaTANKA_SYOSU_DISP

        ' Only the four derived prices are rounded; SIR_TNK_NUKI and SIR_TNK_KOMI keep the stored
        ' values. Each value goes through Double for FK01_RoundDecimal and is converted back to
        ' Decimal on assignment.
        PO_Struct.HSIR_TNK_NUKI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HSIR_TNK_NUKI), wkKetas, m_sirKNG_HSU_FL)
        PO_Struct.HSIR_TNK_KOMI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HSIR_TNK_KOMI), wkKetas, m_sirKNG_HSU_FL)
        PO_Struct.HANB_TNK_NUKI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HANB_TNK_NUKI), wkKetas, m_sirKNG_HSU_FL)
        PO_Struct.HANB_TNK_KOMI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HANB_TNK_KOMI), wkKetas, m_sirKNG_HSU_FL)

    End Sub

    '---------------------------------------------------------------------
    ' 機能      : Read処理
    ' 返り値    : 0  正常終了
    '             15 対象データなし
    '           : 0以外 エラー
    ' 機能説明  : テーブルの読み込み
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Function GetSirskTnk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, _
                                ByRef PO_ErrMsg As String) As Integer
        ' Fills the caller's DataSet into a table named PI_TableNm, using the same query as the
        ' list overload. SetToStruct is not applied, so the DataSet holds the raw column aliases
        ' with no rate or rounding. The DataSet is not cleared first, and it stays owned by the
        ' caller. The return codes are 0, 15 for no rows, or -255.
        Dim PW_Result As Com01Def.Com01Err
        Dim PW_Rtn As Integer
        Dim PW_Sql As String

        'エラー情報初期化
        PW_Rtn = -255
        Try
            'エラーパラメータ初期化
            PO_ErrMsg = ""

            'データセット初期化
            If PO_Ds Is Nothing Then
                ' A Nothing DataSet returns -255 without running the query.
                PO_ErrMsg = "仕入先別商品単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            PW_Sql = ""
            PW_Sql = FncMakeSqlRead()

            'Adapter取得
            PW_Result = m_Com01.ExecuteAdapter(PW_Sql, PO_Ds, PI_TableNm)
            If PW_Result < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf PW_Result = Com01Def.Com01Err.Inv Then
                ' The DataSet is not disposed on Inv because it belongs to the caller.
                PW_Rtn = 15
                Exit Try
            End If

            PW_Rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' Same error text as the other methods: exception message, then class and method name
            ' taken from the current stack frame.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
        End Try

        Return PW_Rtn

    End Function
    ''' <summary>
    ''' 仕入先別商品単価のSQL文を作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead() As String
        ' Builds the read SELECT from m_Joken and FK01.gstrKaiCd, and quotes every filter value
        ' through FncSqlStr. Both branches return the same column names, so SetToStruct and the
        ' DataSet overload work with either branch.
        FncMakeSqlRead = ""

        With m_Joken
            FncMakeSqlRead = ""

            Dim PW_Sql As String
            PW_Sql = ""


            ' Without AllHin, only existing price rows are returned. The INNER JOIN with M52_HIN
            ' drops price rows whose product is not found for the same company.
            If m_Joken.AllHin = False Then
                PW_Sql = "SELECT "
                PW_Sql &= " M.SIRSK_CD,  "
                ' The _Sir aliases are the names SetToStruct reads. Renaming one means changing
                ' both query branches and SetToStruct together.
                PW_Sql &= " M.SIR_TNK_NUKI AS SIR_TNK_NUKI_Sir,"
                PW_Sql &= " M.SIR_TNK_KOMI AS SIR_TNK_KOMI_Sir,"
                PW_Sql &= " M.TRK_YMD AS TRK_YMD_Sir,"
                PW_Sql &= " M.MNT_YMD AS MNT_YMD_Sir,"
                PW_Sql &= " M.INPMAN AS INPMAN_Sir,"
                PW_Sql &= " M.CNTER AS CNTER_Sir,"
                ' IsNull turns a LEFT JOIN miss into an empty string. A supplier missing from
                ' M42_SIRSK therefore gives SIRSK_RM = '' rather than a null.
                PW_Sql &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "
                PW_Sql &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
                PW_Sql &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
                PW_Sql &= " HN.HURI_TNK_NUKI, "
                PW_Sql &= " HN.HURI_TNK_KOMI, "
                PW_Sql &= " HN.HGEN_TNK_NUKI, "
                PW_Sql &= " HN.HSIR_TNK_NUKI, "
                PW_Sql &= " HN.HSIR_TNK_KOMI, "
                PW_Sql &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
                PW_Sql &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
                PW_Sql &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "
                PW_Sql &= "FROM "
                PW_Sql &= " M55_SIRSK_HIN_TNK AS M "
                PW_Sql &= " INNER JOIN M52_HIN AS HN ON "
                PW_Sql &= " HN.HIN_CD = M.HIN_CD AND "
                PW_Sql &= " HN.KAISYA_CD = M.KAISYA_CD "
                PW_Sql &= " LEFT JOIN M42_SIRSK AS SK ON "
                PW_Sql &= " SK.SIRSK_CD = M.SIRSK_CD AND "
                PW_Sql &= " SK.KAISYA_CD = M.KAISYA_CD "
                PW_Sql &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
                ' Only product classifications of kind '1' that match HIN_BNR_CD1 are joined.
                ' HIN_BNR_NM1 is '' when none matches.
                PW_Sql &= " HNB.HIN_BNR_KBN = '1' AND "
                PW_Sql &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
                PW_Sql &= " HNB.KAISYA_CD = HN.KAISYA_CD "
                ' The tax headers are joined by code alone, with no company condition, once for
                ' the sales code and once for the purchase code.
                PW_Sql &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
                PW_Sql &= " KZ_URI.KAZEI = HN.KAZEI_URICD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
                PW_Sql &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_BD AS KZ_SIR_B ON "
                ' Today's date from the local clock is compared as a yyyyMMdd string. Fixed-width
                ' digits sort like dates, so <= and >= select rows whose range includes today.
                PW_Sql &= " (KZ_SIR_B.SEKOU <= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND KZ_SIR_B.END_YMD >= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "') AND "
                PW_Sql &= " KZ_SIR_B.KAZEI = HN.KAZEI_SIRCD "

                ' Each optional condition ends in " AND ". The company condition must stay last so
                ' the WHERE clause always closes correctly.
                PW_Sql &= "WHERE "
                '仕入先コードが入力されている場合-----------------------------
                If .SirskCd <> "" Then
                    ' SirskCd is an exact match. When it is empty, all suppliers for the company
                    ' are returned.
                    PW_Sql &= " M.SIRSK_CD = '" & FncSqlStr(.SirskCd) & "' AND "
                End If

                '商品コードが入力されている場合---------------------------------
                If .HinCd1 <> "" Then
                    ' HinCd1 and HinCd2 form an inclusive range compared as strings. Either bound
                    ' may be empty for an open range. GetOneSirskTnk sets both to the same code to
                    ' match a single product.
                    PW_Sql &= " M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                End If

                If .HinCd2 <> "" Then
                    PW_Sql &= " M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                End If

                '全件共通----------------------------------------------
                PW_Sql &= " M.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

                '順位
                PW_Sql &= "ORDER BY M.SIRSK_CD ASC, "
                ' The sort always starts with the supplier code. Junjo 0 to 3 adds product code,
                ' HIN_KM, registration date, or classification code then product code.
                Select Case .Junjo
                    Case 0 '商品コード順
                        PW_Sql &= "HN.HIN_CD ASC "
                    Case 1
                        PW_Sql &= "HN.HIN_KM ASC "
                    Case 2
                        PW_Sql &= "TRK_YMD_Sir ASC "
                    Case 3
                        PW_Sql &= "HN.HIN_BNR_CD1 ASC, HN.HIN_CD ASC "
                End Select

            Else
                ' With AllHin, a UNION of two halves is returned: products with no price row for
                ' SirskCd, and products with one. The union is wrapped in the derived table AHN so
                ' the ORDER BY can use plain output column names. Both halves filter by the single
                ' SirskCd value.
                PW_Sql = ""
                PW_Sql &= "SELECT * "
                PW_Sql &= "FROM ("
                PW_Sql &= "("
                'データのない商品
                PW_Sql &= "SELECT"
                ' Products without a price row get fixed values: SirskCd as a literal, zero
                ' prices, and CNTER -1. Because of the -1, a later FncUpdate on such a row skips
                ' the version comparison.
                PW_Sql &= " '" & FncSqlStr(m_Joken.SirskCd) & "' AS SIRSK_CD,  "
                PW_Sql &= " 0 AS SIR_TNK_NUKI_Sir,"
                PW_Sql &= " 0 AS SIR_TNK_KOMI_Sir,"
                PW_Sql &= " '2999/12/31' AS TRK_YMD_Sir,"
                PW_Sql &= " '' AS MNT_YMD_Sir,"
                PW_Sql &= " '' AS INPMAN_Sir,"
                PW_Sql &= " -1 AS CNTER_Sir,"
                PW_Sql &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "
                PW_Sql &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
                PW_Sql &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
                PW_Sql &= " HN.HURI_TNK_NUKI, "
                PW_Sql &= " HN.HURI_TNK_KOMI, "
                PW_Sql &= " HN.HGEN_TNK_NUKI, "
                PW_Sql &= " HN.HSIR_TNK_NUKI, "
                PW_Sql &= " HN.HSIR_TNK_KOMI, "
                PW_Sql &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
                PW_Sql &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
                PW_Sql &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "
                PW_Sql &= "FROM"
                PW_Sql &= " M52_HIN AS HN "
                PW_Sql &= " LEFT JOIN M42_SIRSK AS SK ON "
                ' The supplier join uses the requested code directly, since this half has no M55
                ' row to join on.
                PW_Sql &= " SK.SIRSK_CD = '" & FncSqlStr(m_Joken.SirskCd) & "' AND "
                PW_Sql &= " SK.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "'"
                PW_Sql &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
                PW_Sql &= " HNB.HIN_BNR_KBN = '1' AND "
                PW_Sql &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
                PW_Sql &= " HNB.KAISYA_CD = HN.KAISYA_CD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
                PW_Sql &= " KZ_URI.KAZEI = HN.KAZEI_URICD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
                PW_Sql &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_BD AS KZ_SIR_B ON "
                PW_Sql &= " (KZ_SIR_B.SEKOU <= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND KZ_SIR_B.END_YMD >= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "') AND "
                PW_Sql &= " KZ_SIR_B.KAZEI = HN.KAZEI_SIRCD "

                PW_Sql &= "WHERE"
                ' The NOT IN subquery removes products that already have a price row for this
                ' supplier and company. This keeps the two halves of the UNION from overlapping.
                PW_Sql &= " HN.HIN_CD NOT IN ("
                'データ化されている商品を除く
                PW_Sql &= "SELECT"
                PW_Sql &= " THM.HIN_CD "
                PW_Sql &= "FROM"
                PW_Sql &= " M55_SIRSK_HIN_TNK AS THM "
                PW_Sql &= "WHERE"
                PW_Sql &= " THM.SIRSK_CD = '" & FncSqlStr(m_Joken.SirskCd) & "' AND "
                PW_Sql &= " THM.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
                PW_Sql &= " ) AND "
                With m_Joken
                    '指定範囲の商品コード
                    If .HinCd1 <> "" Then
                        ' The product range here is applied to M52_HIN codes, because this half
                        ' reads products directly.
                        PW_Sql &= " HN.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                    End If
                    If .HinCd2 <> "" Then
                        PW_Sql &= " HN.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                    End If
                    PW_Sql &= " HN.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
                End With
                PW_Sql &= ")"

                ' UNION also removes fully identical rows. The NOT IN above already keeps the
                ' halves apart.
                PW_Sql &= " UNION "

                PW_Sql &= "("
                PW_Sql &= "SELECT "
                ' The literal gives the same value as M.SIRSK_CD, because this half is filtered to
                ' that supplier below.
                PW_Sql &= " '" & FncSqlStr(m_Joken.SirskCd) & "' AS SIRSK_CD,  "
                PW_Sql &= " M.SIR_TNK_NUKI AS SIR_TNK_NUKI_Sir,"
                PW_Sql &= " M.SIR_TNK_KOMI AS SIR_TNK_KOMI_Sir,"
                PW_Sql &= " M.TRK_YMD AS TRK_YMD_Sir,"
                PW_Sql &= " M.MNT_YMD AS MNT_YMD_Sir,"
                PW_Sql &= " M.INPMAN AS INPMAN_Sir,"
                PW_Sql &= " M.CNTER AS CNTER_Sir,"
                PW_Sql &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "
                PW_Sql &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
                PW_Sql &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
                PW_Sql &= " HN.HURI_TNK_NUKI, "
                PW_Sql &= " HN.HURI_TNK_KOMI, "
                PW_Sql &= " HN.HGEN_TNK_NUKI, "
                PW_Sql &= " HN.HSIR_TNK_NUKI, "
                PW_Sql &= " HN.HSIR_TNK_KOMI, "
                PW_Sql &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
                PW_Sql &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
                PW_Sql &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "
                PW_Sql &= "FROM "
                PW_Sql &= " M55_SIRSK_HIN_TNK AS M "
                PW_Sql &= " INNER JOIN M52_HIN AS HN ON "
                PW_Sql &= " HN.HIN_CD = M.HIN_CD AND "
                PW_Sql &= " HN.KAISYA_CD = M.KAISYA_CD "
                PW_Sql &= " LEFT JOIN M42_SIRSK AS SK ON "
                PW_Sql &= " SK.SIRSK_CD = M.SIRSK_CD AND "
                PW_Sql &= " SK.KAISYA_CD = M.KAISYA_CD "
                PW_Sql &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
                PW_Sql &= " HNB.HIN_BNR_KBN = '1' AND "
                PW_Sql &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
                PW_Sql &= " HNB.KAISYA_CD = HN.KAISYA_CD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
                PW_Sql &= " KZ_URI.KAZEI = HN.KAZEI_URICD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
                PW_Sql &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
                PW_Sql &= " LEFT JOIN M01_KAZEI_BD AS KZ_SIR_B ON "
                PW_Sql &= " (KZ_SIR_B.SEKOU <= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND KZ_SIR_B.END_YMD >= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "') AND "
                PW_Sql &= " KZ_SIR_B.KAZEI = HN.KAZEI_SIRCD "

                PW_Sql &= "WHERE "
                '仕入先を絞る
                PW_Sql &= " M.SIRSK_CD = '" & FncSqlStr(m_Joken.SirskCd) & "' AND "

                '商品範囲指定
                With m_Joken
                    '指定範囲の商品コード
                    If .HinCd1 <> "" Then
                        PW_Sql &= " M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                    End If
                    If .HinCd2 <> "" Then
                        PW_Sql &= " M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                    End If
                    PW_Sql &= " M.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
                End With
                PW_Sql &= ")"

                ' SQL Server requires an alias on a derived table, and the ORDER BY below refers
                ' to AHN's columns.
                PW_Sql &= ") AS AHN "
                PW_Sql &= "ORDER BY SIRSK_CD ASC, "

                '順位
                Select Case m_Joken.Junjo
                    ' Column names have no table prefix here because they name the derived table's
                    ' output columns.
                    Case 0 '商品コード順
                        PW_Sql &= "HIN_CD ASC "
                    Case 1
                        PW_Sql &= "HIN_KM ASC "
                    Case 2
                        PW_Sql &= "TRK_YMD_Sir ASC "
                    Case 3
                        PW_Sql &= "HIN_BNR_CD1 ASC, HIN_CD ASC "
                End Select
            End If

            Return PW_Sql
        End With

    End Function


    '---------------------------------------------------------------------
    ' 機能      : 単一行読み込み
    ' 返り値    : 0  正常終了
    ' 機能説明  : 
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Function GetOneSirskTnk(ByVal PI_SirskCd As String, _
                                   ByVal PI_HinCd As String, _
                                   ByRef PO_Data As CLS_M55_SirskTnk.gtypSirskTnk, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' Replaces m_Joken with a search for one supplier and one product, then converts the first
        ' row returned. For S1 and H1, the WHERE becomes M.SIRSK_CD='S1' AND M.HIN_CD>='H1' AND
        ' M.HIN_CD<='H1' plus the company. The earlier conditions are lost, UseKakeRate returns to
        ' True, and AllHin becomes False. The return codes are 0, 15, or -255.
        Dim PW_Sql As String
        Dim PW_Ds As DataSet = Nothing
        Dim PW_Result As Com01Def.Com01Err
        Dim PW_Rtn As Integer
        Dim PW_Dr As DataRow

        'エラー情報初期化
        PW_Rtn = -255
        Try
            'エラーパラメータ初期化
            PO_ErrMsg = ""

            '単一行なのでJokenに検索コードのみセット
            m_Joken.Initialize()
            m_Joken.SirskCd = PI_SirskCd
            m_Joken.HinCd1 = PI_HinCd
            m_Joken.HinCd2 = PI_HinCd

            '構造体初期化
            PO_Data.Initialize()

            PW_Sql = ""
            PW_Sql = FncMakeSqlRead()


            'データセット初期化
            PW_Ds = New DataSet

            'Adapter取得
            PW_Result = m_Com01.ExecuteAdapter(PW_Sql, PW_Ds, "")
            ' Any non-negative result other than Inv is treated as having rows, and only the first
            ' row of the sorted result is converted.
            If PW_Result < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf PW_Result = Com01Def.Com01Err.Inv Then
                ' PO_Data was already initialized above, so on 15 the caller gets empty fields and
                ' CNTER -1.
                PW_Rtn = 15
                PW_Ds.Dispose() : PW_Ds = Nothing
                Exit Try
            End If

            'データを取得できた
            PW_Dr = PW_Ds.Tables(0).Rows(0)
            'Dataset内のデータをStructureにセットする
            SetToStruct(PW_Dr, PO_Data)

            'Dataset破棄
            PW_Ds.Dispose() : PW_Ds = Nothing

            ' Success is set only after the row has been copied into PO_Data.
            PW_Rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'Dataset破棄
            Try
                If PW_Ds IsNot Nothing Then PW_Ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return PW_Rtn
    End Function


    '---------------------------------------------------------------------
    ' 機能      : Insert処理
    ' 返り値    : 0   正常
    '           : 0以外 エラー
    ' 機能説明  : 
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Function FncInsert(ByRef PI_AddStruct As gtypSirskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Inserts one price row for the company in FK01.gstrKaiCd, with both timestamps taken from
        ' the server. When PI_CanCommit is True, this method begins, commits or rolls back its own
        ' transaction. When it is False, the statement runs inside whatever transaction the caller
        ' holds. It returns 0, -100 for a duplicate key, -115 for a lock conflict, or -255
        ' otherwise.
        Dim PW_Trans As Boolean = False
        Dim PW_Result As Com01Def.Com01Err

        Dim PW_Rtn As Integer
        Dim PW_Sql As String
        Dim PW_Rct As Integer

        'エラー情報初期化
        PW_Rtn = -255

        Try

            'エラーパラメータ初期化
            PO_ErrMsg = ""
            PW_Sql = ""
            PW_Sql = "INSERT INTO M55_SIRSK_HIN_TNK ("
            PW_Sql &= " KAISYA_CD, "
            PW_Sql &= " SIRSK_CD, "
            PW_Sql &= " HIN_CD, "
            PW_Sql &= " SIR_TNK_NUKI, "
            PW_Sql &= " SIR_TNK_KOMI, "
            PW_Sql &= " TRK_YMD, "
            PW_Sql &= " MNT_YMD, "
            PW_Sql &= " INPMAN "
            PW_Sql &= ") VALUES ("
            PW_Sql &= "'" & FncSqlStr(FK01.gstrKaiCd) & "', "
            PW_Sql &= "'" & FncSqlStr(PI_AddStruct.SIRSK_CD) & "', "
            PW_Sql &= "'" & FncSqlStr(PI_AddStruct.HIN_CD) & "', "
            ' The prices are written as unquoted numbers, using the Decimal's string form.
            PW_Sql &= "" & PI_AddStruct.SIR_TNK_NUKI & ", "
            PW_Sql &= "" & PI_AddStruct.SIR_TNK_KOMI & ", "
            ' Registration and maintenance times both come from the server clock through
            ' FK01.gcnnMain rather than the local machine.
            PW_Sql &= "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            PW_Sql &= "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            PW_Sql &= "'" & FncSqlStr(PI_AddStruct.INPMAN) & "' "
            PW_Sql &= ") "

            ' The transaction starts only after the SQL has been built, so an exception while
            ' building it leaves no transaction to undo.
            If PI_CanCommit Then
                '「コミット/ロールバック要」の場合、トランザクション開始
                'BeginTrans
                PW_Result = m_Com01.BeginTrans
                If PW_Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Marks an open transaction of our own so the Finally block knows it must roll it
                ' back on failure.
                PW_Trans = True
            End If

            'RunSql
            PW_Result = m_Com01.RunSql(PW_Sql, PW_Rct)

            ' A primary-key conflict returns -100 with the supplier and product codes in the
            ' message.
            If PW_Result = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                PW_Rtn = -100
                Exit Try

            ElseIf PW_Result = Com01Def.Com01Err.LockErr Then
                'ロック取得できていない
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                PW_Rtn = -115
                Exit Try

            ElseIf PW_Result <> Com01Def.Com01Err.Ok Then
                '登録失敗
                PO_ErrMsg = "仕入先商品単価マスタの追加に失敗しました。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                ' Any other failure leaves PW_Rtn at -255.
                Exit Try

            Else
                'Commit
                If PI_CanCommit Then
                    ' PW_Trans is cleared after commit so the Finally block does not try a
                    ' rollback.
                    m_Com01.Commit()
                    PW_Trans = False
                End If
                PW_Rtn = Com01Def.Com01Err.Ok
                Exit Try
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Rolls back only a transaction this method opened, and only when the result is not
            ' Ok. This covers every early Exit Try and every caught exception.
            If PW_Rtn <> Com01Def.Com01Err.Ok And PI_CanCommit = True Then
                If PW_Trans Then
                    m_Com01.RollBack()
                    PW_Trans = False
                End If
            End If
        End Try

        Return PW_Rtn
        '-----------------------------------------------------------------------
    End Function

    '---------------------------------------------------------------------
    ' 機能      : Update処理
    ' 返り値    : 0   正常
    '           : 0以外 エラー
    ' 機能説明  : 
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypSirskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Updates prices, maintenance time and user for one row, and raises CNTER in the same
        ' statement. The order is: begin the transaction if owned, lock and check the version
        ' through FncLockMyRec, then run the UPDATE. For example, if the caller read CNTER 3 and
        ' another process has already raised it to 4, the lock step returns -100 and nothing is
        ' written. PI_UpdStruct.CNTER is not advanced, so the caller must read the row again
        ' before another update.
        Dim PW_Trans As Boolean = False
        Dim PW_Result As Com01Def.Com01Err

        Dim PW_Rtn As Integer
        Dim PW_Sql As String
        Dim PW_Rct As Integer

        Dim PW_LockRtn As Integer

        'エラー情報初期化
        PW_Rtn = -255

        Try

            'エラーパラメータ初期化
            PO_ErrMsg = ""

            If PI_CanCommit Then
                '「コミット/ロールバック要」の場合、トランザクション開始
                'BeginTrans
                PW_Result = m_Com01.BeginTrans
                If PW_Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                PW_Trans = True
            End If

            '更新行のロックを取る
            PW_LockRtn = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            If PW_LockRtn <> Com01Def.Com01Err.Ok Then
                'ロック取得失敗
                PW_Rtn = PW_LockRtn
                Exit Try
            End If

            'Update文を作成
            PW_Sql = ""
            PW_Sql = "UPDATE M55_SIRSK_HIN_TNK SET "
            ' Only the prices, MNT_YMD, INPMAN and CNTER change. The key columns and TRK_YMD are
            ' left as they are.
            PW_Sql &= " SIR_TNK_NUKI = " & PI_UpdStruct.SIR_TNK_NUKI & ", "
            PW_Sql &= " SIR_TNK_KOMI = " & PI_UpdStruct.SIR_TNK_KOMI & ", "
            PW_Sql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            PW_Sql &= " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' CNTER is raised by the database relative to the locked row's value rather than being
            ' written from the structure.
            PW_Sql &= " CNTER = (CNTER + 1) "
            PW_Sql &= "WHERE "
            PW_Sql &= " SIRSK_CD = '" & FncSqlStr(PI_UpdStruct.SIRSK_CD) & "' AND "
            PW_Sql &= " HIN_CD = '" & FncSqlStr(PI_UpdStruct.HIN_CD) & "' AND "
            PW_Sql &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

            'RunSql
            PW_Result = m_Com01.RunSql(PW_Sql, PW_Rct)

            If PW_Result = Com01Def.Com01Err.LockErr Then
                'ロック取得できていない
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                PW_Rtn = -115
                Exit Try

            ElseIf PW_Result <> Com01Def.Com01Err.Ok Then
                '更新失敗
                PO_ErrMsg = "仕入先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                Exit Try

            ElseIf PW_Rct <> 1 Then
                '更新件数異常
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                Exit Try

            Else
                'Commit
                If PI_CanCommit Then
                    m_Com01.Commit()
                    PW_Trans = False
                End If
                PW_Rtn = Com01Def.Com01Err.Ok
                Exit Try
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If PW_Rtn <> Com01Def.Com01Err.Ok And PI_CanCommit = True Then
                If PW_Trans Then
                    m_Com01.RollBack()
                    PW_Trans = False
                End If
            End If
        End Try

        Return PW_Rtn
        '-----------------------------------------------------------------------
    End Function


    '---------------------------------------------------------------------
    ' 機能      : Delete処理
    ' 返り値    : 0   正常
    '           : 0以外 エラー
    ' 機能説明  : 
    ' 備考      : 
    ' 履歴      : 
    '---------------------------------------------------------------------
    Public Function FncDelete(ByRef PI_DelStruct As gtypSirskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Deletes one price row by supplier, product and company. Unlike FncUpdate, it takes no
        ' lock and checks no version. The affected-row count is not checked, so deleting a row
        ' that no longer exists still returns 0. Transaction handling and the -115 and -255 codes
        ' work as in FncInsert.
        Dim PW_Trans As Boolean = False
        Dim PW_Result As Com01Def.Com01Err

        Dim PW_Rtn As Integer
        Dim PW_Sql As String
        Dim PW_Rct As Integer

        'エラー情報初期化
        PW_Rtn = -255

        Try

            'エラーパラメータ初期化
            PO_ErrMsg = ""

            If PI_CanCommit Then
                '「コミット/ロールバック要」の場合、トランザクション開始
                'BeginTrans
                PW_Result = m_Com01.BeginTrans
                If PW_Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                PW_Trans = True
            End If

            PW_Sql = ""
            PW_Sql = "DELETE FROM M55_SIRSK_HIN_TNK "
            PW_Sql &= "WHERE "
            PW_Sql &= " SIRSK_CD = '" & FncSqlStr(PI_DelStruct.SIRSK_CD) & "' AND "
            PW_Sql &= " HIN_CD = '" & FncSqlStr(PI_DelStruct.HIN_CD) & "' AND "
            ' The company condition keeps the delete from touching rows with the same codes under
            ' another company.
            PW_Sql &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

            'RunSql
            PW_Result = m_Com01.RunSql(PW_Sql, PW_Rct)

            ' A lock conflict returns -115. Any other failure below leaves -255.
            If PW_Result = Com01Def.Com01Err.LockErr Then
                'ロック取得できていない
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_DelStruct.SIRSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "])"
                PW_Rtn = -115
                Exit Try

            ElseIf PW_Result <> Com01Def.Com01Err.Ok Then
                '削除失敗
                PO_ErrMsg = "仕入先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_DelStruct.SIRSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "])"
                Exit Try

            Else
                'Commit
                If PI_CanCommit Then
                    ' Commits only a transaction this method started. With PI_CanCommit False, the
                    ' caller decides.
                    m_Com01.Commit()
                    PW_Trans = False
                End If
                PW_Rtn = Com01Def.Com01Err.Ok
                Exit Try
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Same rollback rule as FncInsert: only when the result is not Ok and this method
            ' opened the transaction.
            If PW_Rtn <> Com01Def.Com01Err.Ok And PI_CanCommit = True Then
                If PW_Trans Then
                    m_Com01.RollBack()
                    PW_Trans = False
                End If
            End If
        End Try

        Return PW_Rtn
    End Function

    ''' <summary>
    ''' Selects the row's CNTER WITH (UPDLOCK), so other writers to the row wait or fail until the
    ''' current transaction ends. It returns 0 when the row exists and PI_OldCnter is -1 or equals
    ''' the stored CNTER. It returns -100 when the counter differs and -150 when ExecuteAdapter
    ''' reports Inv because the row is gone. A lock conflict, any other failure, or an exception
    ''' returns -255. PO_ErrMsg is set on every non-zero result.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Tnk As gtypSirskTnk, _
                           ByRef PO_ErrMsg As String, _
                           Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim PW_Result As Com01Def.Com01Err
        Dim PW_Ds As DataSet = Nothing
        Dim PW_Sql As String

        'エラー情報初期化
        FncLockMyRec = -255
        Try
            'エラーパラメータ初期化
            PO_ErrMsg = ""

            PW_Sql = ""
            PW_Sql &= "SELECT CNTER FROM M55_SIRSK_HIN_TNK WITH (UPDLOCK) "
            PW_Sql &= "WHERE "
            PW_Sql &= " SIRSK_CD = '" & FncSqlStr(PI_Tnk.SIRSK_CD) & "' AND "
            PW_Sql &= " HIN_CD = '" & FncSqlStr(PI_Tnk.HIN_CD) & "' AND "
            PW_Sql &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

            PW_Ds = New DataSet
            'Adapter取得
            PW_Result = m_Com01.ExecuteAdapter(PW_Sql, PW_Ds, "")
            Select Case PW_Result
                Case Com01Def.Com01Err.Ok
                    'ロック成功
                    '　行存在チェック
                    If PI_OldCnter = -1 OrElse _
                        CInt(PW_Ds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                        '同一 or チェックなし
                        PW_Ds.Dispose() : PW_Ds = Nothing
                        FncLockMyRec = Com01Def.Com01Err.Ok
                    Else
                        '更新されている
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                        ' The locked version differs from the one the caller read, so the caller's
                        ' data is stale.
                        FncLockMyRec = -100
                    End If
                    Exit Try

                ' No return code is set here, so a lock conflict returns -255 with this message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"

                Case Com01Def.Com01Err.Inv
                    '削除されている
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                    ' -150 tells the caller the row was deleted between its read and this lock.
                    FncLockMyRec = -150
                    Exit Try

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg &= "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"

            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'Dataset破棄
            Try
                ' Disposes the DataSet on every path that did not already dispose it, swallowing
                ' errors from Dispose.
                If PW_Ds IsNot Nothing Then PW_Ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function

End Class
