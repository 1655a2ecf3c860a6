Public Class CLS_M52_Hin
    Private Const C_CLASS_NAME As String = "CLS_M52_Hin"

    ''' <summary>
    ''' Database helper that runs every query, statement and transaction call in this class. The one
    ''' exception is the rental-balance check in FncCheck_HenkZan, which goes straight to gcnnMain.
    ''' </summary>
    Public m_Com01 As Com01

    '検索条件
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' A missing helper is refused by throwing, the only place in the class that throws rather than
    ''' returning a code, so every later m_Com01 call can rely on an instance. m_Joken starts with
    ''' every filter off, so a plain GetHin on a new instance reads every product of the company.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M52_Hin初期化エラー  PI_Com01がNothingです")
        End If
        ' The helper is stored as given. Nothing in this class opens or closes connections itself;
        ' transactions are begun, committed and rolled back only through this object.
        m_Com01 = PI_Com01

        'メンバー変数の初期化
        m_Joken.Initialize()

    End Sub

    '******************************************************************************
    'Purpose  : SQL文字列リテラル用に引用符を二重化する
    '******************************************************************************
    Private Shared Function SqlText(ByVal PI_Value As String) As String
        ' Returns "" for Nothing so unset struct strings can be concatenated safely, and doubles
        ' every single quote so the value stays inside the '...' literal the caller wraps around
        ' it; for example it's becomes it''s, which the server reads back as it's. It does not add
        ' the enclosing quotes and leaves LIKE wildcards untouched.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    '******************************************************************************
    'Purpose  : SQL数値リテラル用に数値として解釈して文字列化する
    '******************************************************************************
    Private Shared Function SqlNumber(ByVal PI_Value As String) As String
        ' Parses with NumberStyles.Float under the invariant culture, so a sign, a '.' decimal
        ' point, an exponent and surrounding blanks are accepted, and the output always uses '.'
        ' whatever the machine culture; ' 12.50 ' becomes 12.50 and 1e2 becomes 100. Text that is
        ' not a number makes Decimal.Parse throw, and the calling reader's Catch turns that into
        ' its error message.
        Return Decimal.Parse(PI_Value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    '******************************************************************************
    'Function  : 商品マスタを全件読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PO_DataList: 商品データを返すリスト
    '******************************************************************************
    Public Function GetHin(ByRef PO_DataList As List(Of gtypHin), ByRef PO_ErrMsg As String) As Integer
        ' Fills PO_DataList with one gtypHin per product matching the current m_Joken, ordered by
        ' product code as Junjo dictates. Returns 0 after copying the rows, 15 when the query
        ' finds none (list left empty, no message), and -255 with PO_ErrMsg set for a Nothing
        ' list, a failed query or any exception.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim wkHin As New gtypHin

        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A Nothing list cannot receive rows, so it is reported through PO_ErrMsg and the
            ' default -255. Otherwise the list is emptied before the query, so it never keeps
            ' entries from an earlier call, even when this one fails.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "商品データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            'SQL文を作成
            strSQL = ""
            ' The SELECT reflects whatever filters m_Joken holds at this moment. After GetOneHin
            ' or GetOneHinNm it still holds their single-code range and usage filter.
            strSQL = FncMakeSqlRead()

            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
            ' Codes below Ok are failures. Ok and Inv both pass this test and are told apart next.
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is treated as "no matching rows": the method returns 15 with an empty list and
            ' an empty message, so callers must test for 15 separately from 0.
            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                cReadData.Dispose()
                cReadData = Nothing
                Exit Try
            End If

            ' wkHin is one structure reused for every row. SetToStruct re-initializes it each
            ' time, including new warehouse lists, and List.Add stores a copy of the structure
            ' value, so later rows never change entries already added.
            For ii As Integer = 0 To cReadData.Tables(0).Rows.Count - 1
                SetToStruct(cReadData.Tables(0).Rows(ii), wkHin)
                PO_DataList.Add(wkHin)
            Next ii

            ' Disposing and clearing here on success leaves nothing for the Finally block, which
            ' disposes only what is still set. The same pattern recurs in the other readers.
            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            ' Any exception leaves the return at -255 and builds the message from the exception
            ' text, a blank line, then the type and method name taken from frame 0 of a new stack
            ' trace, which is this method itself. Every other Catch in the class builds its
            ' message the same way.
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg

        Finally
            ' Errors while disposing are swallowed so they cannot replace the real return code or
            ' message set above.
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Purpose: DataRowをStructureへコピーする
    'Inputs:  source=コピー元DataRow
    'Outputs: dist=コピー先Structure
    '******************************************************************************
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypHin)

        '  INITIALIZE PO_Struct
        PO_Struct.Initialize()

        ' Initialize runs first, so fields with no column here keep their defaults and the
        ' warehouse lists start empty. Columns are read by name, so each name below must appear in
        ' the FncMakeSqlRead SELECT: HN.* supplies the product's own columns and the aliases
        ' supply the looked-up names. Values are assigned through implicit conversion. The
        ' looked-up names are wrapped in IsNull in the query, so they arrive as '' rather than
        ' DBNull.
        With PI_DataRow
            '商品マスタ
            PO_Struct.CD = .Item("HIN_CD")
            PO_Struct.KM = .Item("HIN_KM")
            PO_Struct.NM1 = .Item("HIN_NM")
            PO_Struct.NM2 = .Item("HIN_NM2")
            PO_Struct.RM = .Item("HIN_RM")
            PO_Struct.JIGYOU_CD = .Item("JIGYOU_CD")
            ' JIGYOU_RM and the other looked-up names (classification names, type name, tax names,
            ' customer, supplier and operator names) are display-only. FncInsert and FncUpdate
            ' never write them back to M52_HIN.
            PO_Struct.JIGYOU_RM = .Item("JIGYOU_RM")
            ' The three classification codes come from the product row. Their names come from
            ' three separate M51_HIN_BNR joins that also check the parent codes.
            PO_Struct.HIN_BNR_CD1 = .Item("HIN_BNR_CD1")
            PO_Struct.HIN_BNR_NM1 = .Item("HIN_BNR_NM1")
            PO_Struct.HIN_BNR_CD2 = .Item("HIN_BNR_CD2")
            PO_Struct.HIN_BNR_NM2 = .Item("HIN_BNR_NM2")
            PO_Struct.HIN_BNR_CD3 = .Item("HIN_BNR_CD3")
            PO_Struct.HIN_BNR_NM3 = .Item("HIN_BNR_NM3")
            PO_Struct.SYOKEIHI_FL = .Item("SYOKEIHI_FL")
            PO_Struct.BUGYO_KARI_KMK = .Item("BUGYO_KARI_KMK")
            PO_Struct.BUGYO_KARI_HJO_FL = .Item("BUGYO_KARI_HJO_FL")
            PO_Struct.BUGYO_KARI_HJO = .Item("BUGYO_KARI_HJO")
            PO_Struct.DAIJIN_KARI_KMK = .Item("DAIJIN_KARI_KMK")
            PO_Struct.DAIJIN_KARI_HJO_FL = .Item("DAIJIN_KARI_HJO_FL")
            PO_Struct.DAIJIN_KARI_HJO = .Item("DAIJIN_KARI_HJO")
            PO_Struct.YAYOI_KARI_KMK = .Item("YAYOI_KARI_KMK")
            PO_Struct.YAYOI_KARI_HJO_FL = .Item("YAYOI_KARI_HJO_FL")
            PO_Struct.YAYOI_KARI_HJO = .Item("YAYOI_KARI_HJO")
            PO_Struct.HAN_BNR_FL = .Item("HAN_BNR_FL")
            PO_Struct.ZAIKO_YOUHI = .Item("ZAIKO_YOUHI")
            PO_Struct.TUISEKI_FL = .Item("TUISEKI_FL")
            PO_Struct.KAKERITU_YOUHI = .Item("KAKERITU_YOUHI")
            ' SYUTOKU_YMD takes whatever the column converts to as text. Unlike TRK_YMD and
            ' MNT_YMD below, it gets no explicit format.
            PO_Struct.SYUTOKU_YMD = .Item("SYUTOKU_YMD")
            PO_Struct.SYUTOKU_KIN = .Item("SYUTOKU_KIN")
            PO_Struct.TAIYO_NENSU = .Item("TAIYO_NENSU")
            PO_Struct.HIN_SYU_CD = .Item("HIN_SYU_CD")
            PO_Struct.HIN_SYU_RM = .Item("HIN_SYU_RM")
            PO_Struct.HIN_KBN1 = .Item("HIN_KBN1")
            PO_Struct.HIN_KBN2 = .Item("HIN_KBN2")
            PO_Struct.HIN_KBN3 = .Item("HIN_KBN3")
            PO_Struct.HIN_KBN4 = .Item("HIN_KBN4")
            PO_Struct.HIN_KBN5 = .Item("HIN_KBN5")
            PO_Struct.KAZEI_URICD = .Item("KAZEI_URICD")
            PO_Struct.KAZEI_URIRM = .Item("KAZEI_URIRM")
            PO_Struct.KAZEI_SIRCD = .Item("KAZEI_SIRCD")
            PO_Struct.KAZEI_SIRRM = .Item("KAZEI_SIRRM")
            PO_Struct.TANA_HOU = .Item("TANA_HOU")
            PO_Struct.GENKA_HOU = .Item("GENKA_HOU")
            PO_Struct.HGEN_TNK_NUKI = .Item("HGEN_TNK_NUKI")
            PO_Struct.HSIR_TNK_NUKI = .Item("HSIR_TNK_NUKI")
            PO_Struct.HSIR_TNK_KOMI = .Item("HSIR_TNK_KOMI")
            PO_Struct.HURI_TNK_NUKI = .Item("HURI_TNK_NUKI")
            PO_Struct.HURI_TNK_KOMI = .Item("HURI_TNK_KOMI")
            PO_Struct.URI_TNK1_NUKI = .Item("URI_TNK1_NUKI")
            PO_Struct.URI_TNK1_KOMI = .Item("URI_TNK1_KOMI")
            PO_Struct.URI_TNK2_NUKI = .Item("URI_TNK2_NUKI")
            PO_Struct.URI_TNK2_KOMI = .Item("URI_TNK2_KOMI")
            PO_Struct.URI_TNK3_NUKI = .Item("URI_TNK3_NUKI")
            PO_Struct.URI_TNK3_KOMI = .Item("URI_TNK3_KOMI")
            PO_Struct.URI_TNK4_NUKI = .Item("URI_TNK4_NUKI")
            PO_Struct.URI_TNK4_KOMI = .Item("URI_TNK4_KOMI")
            PO_Struct.HGEN_TNK_NUKI_RENT = .Item("HGEN_TNK_NUKI_RENT")
            PO_Struct.HSIR_TNK_NUKI_RENT = .Item("HSIR_TNK_NUKI_RENT")
            PO_Struct.HSIR_TNK_KOMI_RENT = .Item("HSIR_TNK_KOMI_RENT")
            PO_Struct.HURI_TNK_NUKI_RENT = .Item("HURI_TNK_NUKI_RENT")
            PO_Struct.HURI_TNK_KOMI_RENT = .Item("HURI_TNK_KOMI_RENT")
            PO_Struct.URI_TNK1_NUKI_RENT = .Item("URI_TNK1_NUKI_RENT")
            PO_Struct.URI_TNK1_KOMI_RENT = .Item("URI_TNK1_KOMI_RENT")
            PO_Struct.URI_TNK2_NUKI_RENT = .Item("URI_TNK2_NUKI_RENT")
            PO_Struct.URI_TNK2_KOMI_RENT = .Item("URI_TNK2_KOMI_RENT")
            PO_Struct.URI_TNK3_NUKI_RENT = .Item("URI_TNK3_NUKI_RENT")
            PO_Struct.URI_TNK3_KOMI_RENT = .Item("URI_TNK3_KOMI_RENT")
            PO_Struct.URI_TNK4_NUKI_RENT = .Item("URI_TNK4_NUKI_RENT")
            PO_Struct.URI_TNK4_KOMI_RENT = .Item("URI_TNK4_KOMI_RENT")
            PO_Struct.MESSON_TNK_NUKI = .Item("MESSON_TNK_NUKI")
            PO_Struct.MESSON_TNK_KOMI = .Item("MESSON_TNK_KOMI")
            PO_Struct.ZAIKO_TNK_NUKI = .Item("ZAIKO_TNK_NUKI")
            PO_Struct.TANI_NM = .Item("TANI_NM")
            PO_Struct.TOKSK_CD = .Item("TOKSK_CD")
            PO_Struct.TOKSK_RM = .Item("TOKSK_RM")
            PO_Struct.SIRSK_CD = .Item("SIRSK_CD")
            PO_Struct.SIRSK_RM = .Item("SIRSK_RM")
            PO_Struct.HATU_LOTTO = .Item("HATU_LOTTO")
            PO_Struct.LEAD_TIME = .Item("LEAD_TIME")
            PO_Struct.HIRI_SUR = .Item("HIRI_SUR")
            PO_Struct.TANI_JUR = .Item("TANI_JUR")

            ' JUR_TANI_NM is forced to "Kg" rather than read, matching the literal 'Kg' that
            ' FncInsert and FncUpdate always write.
            PO_Struct.JUR_TANI_NM = "Kg"
            PO_Struct.KNG_HSU_FL = .Item("KNG_HSU_FL")
            ' SET_OYAKO_FL, like HINDO below, is read here but is not among the columns FncInsert
            ' and FncUpdate write.
            PO_Struct.SET_OYAKO_FL = .Item("SET_OYAKO_FL")
            PO_Struct.GAZO_PATH = .Item("GAZO_PATH")
            PO_Struct.COMMENT = .Item("COMMENT")
            PO_Struct.SIYO_KBN = .Item("SIYO_KBN")
            PO_Struct.HINDO = .Item("HINDO")
            PO_Struct.BIKOU = .Item("BIKOU")
            PO_Struct.BIKOU2 = .Item("BIKOU2")
            PO_Struct.BIKOU3 = .Item("BIKOU3")
            ' Timestamps are rendered with the invariant culture as yyyy/MM/dd HH:mm:ss, so a time
            ' of 14:05:09 always appears as 14:05:09 and the separators are always '/' and ':'
            ' whatever the machine settings. FncInsert and FncUpdate send a non-empty string of
            ' this form back unchanged.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            ' CNTER is the row's update counter as read. Callers keep it in the struct and hand it
            ' back to FncUpdate, where FncLockMyRec compares it with the locked row to detect an
            ' update made in between.
            PO_Struct.CNTER = .Item("CNTER")
            ' DenCount is the computed column of FncMakeSqlRead: the number of detail lines in six
            ' transaction tables that reference this product.
            PO_Struct.denCount = .Item("DenCount")

        End With
    End Sub

    '******************************************************************************
    'Function  : 商品マスタを全件DataSetへ読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PO_Ds: 商品データを返すDataSet
    'PI_TableNm: PO_Dsへ設定するTable名
    '******************************************************************************
    Public Function GetHin(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Runs the same m_Joken-based SELECT as the list overload but lets m_Com01 fill the
        ' caller's PO_Ds under the table name PI_TableNm. The DataSet belongs to the caller and is
        ' never disposed here. Returns 0, 15 when nothing matched, or -255 with a message.
        Dim strSQL As String = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "商品データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文を作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            ' PO_Ds is filled directly; no SetToStruct copy is made, so the caller works with the
            ' raw columns, including the aliased names and DenCount.
            cErr = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' On Inv the caller's DataSet keeps whatever ExecuteAdapter left in it. Only the
            ' return code 15 signals that no rows matched.
            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                Exit Try
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Purpose  : 読み込み用SQL文作成処理
    'PI_NeedSouko: 倉庫情報が欲しいか？
    '          :  False...ヘッダ情報のみ
    '          :  True ...倉庫情報付き
    '******************************************************************************
    Private Function FncMakeSqlRead(Optional ByVal PI_NeedSouko As Boolean = False) As String
        ' Builds one SELECT in three parts, columns with joins, the WHERE clause and the ORDER BY,
        ' joined at the end. With PI_NeedSouko True it adds warehouse columns, two warehouse
        ' joins, a warehouse filter and a secondary sort, so each product comes out once per
        ' warehouse row; GetHinWithSouko depends on that shape. Exceptions from SqlNumber are not
        ' caught here but in the calling reader.
        Dim strSelect As New Text.StringBuilder
        Dim strWhere As New Text.StringBuilder
        Dim strOrder As New Text.StringBuilder

        strSelect.Length = 0
        strSelect.AppendLine("SELECT ")
        strSelect.AppendLine("HN.* , ")
        ' Every looked-up name is wrapped in IsNull(...,'') because the lookups are LEFT JOINs. A
        ' product whose code has no match still appears, with an empty name instead of NULL, which
        ' SetToStruct can assign to a String.
        strSelect.AppendLine("IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        strSelect.AppendLine("IsNull(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1, ")
        strSelect.AppendLine("IsNull(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2, ")
        strSelect.AppendLine("IsNull(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3, ")
        strSelect.AppendLine("IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
        strSelect.AppendLine("IsNull(KZ_URI.KAZEI_RM, '') AS KAZEI_URIRM, ")
        strSelect.AppendLine("IsNull(KZ_SIR.KAZEI_RM, '') AS KAZEI_SIRRM, ")

        If PI_NeedSouko = True Then
            ' Warehouse columns that would clash with M52_HIN's own TRK_YMD, MNT_YMD, INPMAN and
            ' CNTER from HN.* get a SOHN_ prefix. Numeric warehouse quantities default to 0 and
            ' text to ''.
            strSelect.AppendLine("IsNull(SOHN.SOUKO_CD, '') AS SOHN_SOUKO_CD, ")
            strSelect.AppendLine("IsNull(SO2.SOUKO_RM, '') AS SOHN_SOUKO_RM, ")
            strSelect.AppendLine("IsNull(SOHN.SAITEI_ZAI, 0) AS SAITEI_ZAI, ")
            strSelect.AppendLine("IsNull(SOHN.TEKISEI_ZAI, 0) AS TEKISEI_ZAI, ")
            strSelect.AppendLine("IsNull(SOHN.SAIDAI_ZAI, 0) AS SAIDAI_ZAI, ")
            strSelect.AppendLine("IsNull(SOHN.ST_KAZN_YMD, '') AS ST_KAZN_YMD, ")
            strSelect.AppendLine("IsNull(SOHN.ST_KAZN_SUR, 0) AS ST_KAZN_SUR, ")
            strSelect.AppendLine("IsNull(SOHN.TRK_YMD, '') AS SOHN_TRK_YMD, ")
            strSelect.AppendLine("IsNull(SOHN.MNT_YMD, '') AS SOHN_MNT_YMD, ")
            strSelect.AppendLine("IsNull(SOHN.INPMAN, '') AS SOHN_INPMAN, ")
            strSelect.AppendLine("IsNull(SOHN.CNTER, 0) AS SOHN_CNTER, ")
        End If

        ' Adds six per-product line counts, each taken from a grouped subquery joined further
        ' down, with ISNULL turning a missing group into 0. For example, 3 sales lines, 2 purchase
        ' lines and none elsewhere give DenCount 5. Counting inside grouped subqueries keeps each
        ' product row from being multiplied by the rows of each detail table.
        strSelect.AppendLine("ISNULL(D12.UB_CNT,0) + ISNULL(D32.SB_CNT,0) + ISNULL(D42.NB_CNT,0) + ISNULL(D02.MB_CNT,0) + ISNULL(D07.JB_CNT,0) + ISNULL(D22.HB_CNT,0) AS DenCount, ")

        strSelect.AppendLine("IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        strSelect.AppendLine("IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
        strSelect.AppendLine("IsNull(TN.TAN_RM, '') AS INPMAN_RM ")
        strSelect.AppendLine("FROM ")
        strSelect.AppendLine("M52_HIN AS HN ")
        strSelect.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSelect.AppendLine(" JG.JIGYOU_CD = HN.JIGYOU_CD AND ")
        ' Each master lookup is limited to the company in gstrKaiCd, so only that company's row
        ' with the same code can match.
        strSelect.AppendLine(" JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M29_TANTO AS TN ON ")
        strSelect.AppendLine(" TN.TAN_CD = HN.INPMAN AND ")
        strSelect.AppendLine(" TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON ")
        ' The classification joins pick the level through HIN_BNR_KBN '1', '2' and '3'. The
        ' level-2 join must also share the level-1 code, and the level-3 join both parent codes,
        ' so the same child code filed under a different parent is not picked up.
        strSelect.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
        strSelect.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON ")
        strSelect.AppendLine(" HNB2.HIN_BNR_KBN = '2' AND ")
        strSelect.AppendLine(" HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND ")
        strSelect.AppendLine(" HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND ")
        strSelect.AppendLine(" HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON ")
        strSelect.AppendLine(" HNB3.HIN_BNR_KBN = '3' AND ")
        strSelect.AppendLine(" HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND ")
        strSelect.AppendLine(" HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND ")
        strSelect.AppendLine(" HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND ")
        strSelect.AppendLine(" HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON ")
        strSelect.AppendLine(" HNS.HIN_SYU_CD = HN.HIN_SYU_CD AND ")
        strSelect.AppendLine(" HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ_URI ON ")
        ' The two tax lookups join on the tax code alone, with no company condition, unlike the
        ' other masters here.
        strSelect.AppendLine(" KZ_URI.KAZEI = HN.KAZEI_URICD ")
        strSelect.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON ")
        strSelect.AppendLine(" KZ_SIR.KAZEI = HN.KAZEI_SIRCD ")
        strSelect.AppendLine("LEFT JOIN M32_TOKSK AS TK ON ")
        strSelect.AppendLine(" TK.TOKSK_CD = HN.TOKSK_CD AND ")
        strSelect.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSelect.AppendLine("LEFT JOIN M42_SIRSK AS SK ON ")
        strSelect.AppendLine(" SK.SIRSK_CD = HN.SIRSK_CD AND ")
        strSelect.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

        If PI_NeedSouko = True Then
            ' LEFT JOIN to the product's warehouse rows, then M50_SOUKO for the warehouse short
            ' name. Each matched warehouse row becomes its own result row for the same product.
            strSelect.AppendLine("LEFT JOIN M53_SOUKO_HIN AS SOHN ON ")
            strSelect.AppendLine(" SOHN.HIN_CD = HN.HIN_CD AND ")
            strSelect.AppendLine(" SOHN.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSelect.AppendLine("INNER JOIN M50_SOUKO AS SO2 ON ")
            strSelect.AppendLine(" SO2.SOUKO_CD = SOHN.SOUKO_CD AND ")
            strSelect.AppendLine(" SO2.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        strSelect.AppendLine("LEFT JOIN ")
        ' Each subquery counts the current company's detail lines per product. COUNT(HIN_CD)
        ' counts every referencing line, so a document with two lines for the product counts
        ' twice.
        strSelect.AppendLine(" (SELECT HIN_CD ,COUNT(HIN_CD) AS UB_CNT FROM D12_URI_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D12 ON ")
        strSelect.AppendLine(" D12.HIN_CD = HN.HIN_CD ")

        strSelect.AppendLine("LEFT JOIN ")
        strSelect.AppendLine(" (SELECT HIN_CD ,COUNT(HIN_CD) AS SB_CNT FROM D32_SIR_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D32 ON ")
        strSelect.AppendLine(" D32.HIN_CD = HN.HIN_CD ")

        strSelect.AppendLine("LEFT JOIN ")
        strSelect.AppendLine(" (SELECT HIN_CD ,COUNT(HIN_CD) AS NB_CNT FROM D42_NYUSYU_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D42 ON ")
        strSelect.AppendLine(" D42.HIN_CD = HN.HIN_CD ")

        strSelect.AppendLine("LEFT JOIN ")
        strSelect.AppendLine(" (SELECT HIN_CD ,COUNT(HIN_CD) AS MB_CNT FROM D02_MIT_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D02 ON ")
        strSelect.AppendLine(" D02.HIN_CD = HN.HIN_CD ")

        strSelect.AppendLine("LEFT JOIN ")
        strSelect.AppendLine(" (SELECT HIN_CD ,COUNT(HIN_CD) AS JB_CNT FROM D07_JYU_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D07 ON ")
        strSelect.AppendLine(" D07.HIN_CD = HN.HIN_CD ")

        strSelect.AppendLine("LEFT JOIN ")
        strSelect.AppendLine(" (SELECT HIN_CD ,COUNT(HIN_CD) AS HB_CNT FROM D22_HTU_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D22 ON ")
        strSelect.AppendLine(" D22.HIN_CD = HN.HIN_CD ")

        With m_Joken
            ' Every optional condition ends in "AND ", and the company test is appended last
            ' without one, so any subset of filters, including none, still forms valid SQL. With
            ' only Cd1 'A100' and Cd2 'A199' set, the clause reads WHERE HN.HIN_CD >= 'A100' AND
            ' HN.HIN_CD <= 'A199' AND HN.KAISYA_CD = the company code. An empty string means "no
            ' filter" for every text field.
            strWhere.AppendLine("WHERE ")
            ' Cd1 and Cd2 are inclusive bounds compared as strings, so '10' sorts before '9'.
            ' Setting both to the same code, as GetOneHin does, gives an exact match.
            If .Cd1 <> "" Then
                strWhere.AppendLine("HN.HIN_CD >= '" & SqlText(.Cd1) & "' AND ")
            End If
            If .Cd2 <> "" Then
                strWhere.AppendLine("HN.HIN_CD <= '" & SqlText(.Cd2) & "' AND ")
            End If
            If .Cd_Not <> "" Then
                strWhere.AppendLine("HN.HIN_CD <> '" & SqlText(.Cd_Not) & "' AND ")
            End If
            ' The like filters wrap the value in % on both sides, so they match anywhere in the
            ' column. A % or _ typed by the user keeps its LIKE meaning because SqlText escapes
            ' only quotes.
            If .Cd_Like <> "" Then
                strWhere.AppendLine("HN.HIN_CD LIKE '%" & SqlText(.Cd_Like) & "%' AND ")
            End If
            If .Km_Like <> "" Then
                ' Name and remark searches use N'...' Unicode literals so non-ASCII search text
                ' reaches the comparison intact. Code filters use plain literals.
                strWhere.AppendLine(" HN.HIN_KM LIKE N'%" & SqlText(.Km_Like) & "%' AND ")
            End If
            If .Nm_Like <> "" Then
                ' Nm_Like matches either name column. The parentheses keep the OR from breaking
                ' the AND chain around it.
                strWhere.AppendLine("(HN.HIN_NM LIKE N'%" & SqlText(.Nm_Like) & "%' OR HN.HIN_NM2 LIKE N'%" & SqlText(.Nm_Like) & "%') AND ")
            End If
            If .Rm_Like <> "" Then
                strWhere.AppendLine("HN.HIN_RM LIKE N'%" & SqlText(.Rm_Like) & "%' AND ")
            End If
            If .JigyouCd <> "" Then
                strWhere.AppendLine("HN.JIGYOU_CD = '" & SqlText(.JigyouCd) & "' AND ")
            End If
            If .HinBnrCd1 <> "" Then
                strWhere.AppendLine("HN.HIN_BNR_CD1 = '" & SqlText(.HinBnrCd1) & "' AND ")
            End If
            If .HinBnrCd2 <> "" Then
                strWhere.AppendLine("HN.HIN_BNR_CD2 = '" & SqlText(.HinBnrCd2) & "' AND ")
            End If
            If .HinBnrCd3 <> "" Then
                strWhere.AppendLine("HN.HIN_BNR_CD3 = '" & SqlText(.HinBnrCd3) & "' AND ")
            End If
            ' The enum filters use All (-1) as "no filter". Otherwise the column is compared with
            ' the enum's integer value, written as a bare number.
            If .SyokeihiFl <> enmFindSyokeihiKbn.All Then
                strWhere.AppendLine("HN.SYOKEIHI_FL = " & CType(.SyokeihiFl, Integer) & " AND ")
            End If
            If .BugyoKariKmk <> "" Then
                strWhere.AppendLine("HN.BUGYO_KARI_KMK = '" & SqlText(.BugyoKariKmk) & "' AND ")
            End If
            If .BugyoKariHjo <> "" Then
                strWhere.AppendLine("HN.BUGYO_KARI_HJO = '" & SqlText(.BugyoKariHjo) & "' AND ")
            End If
            If .DaijinKariKmk <> "" Then
                strWhere.AppendLine("HN.DAIJIN_KARI_KMK = '" & SqlText(.DaijinKariKmk) & "' AND ")
            End If
            If .DaijinKariHjo <> "" Then
                strWhere.AppendLine("HN.DAIJIN_KARI_HJO = '" & SqlText(.DaijinKariHjo) & "' AND ")
            End If
            If .YayoiKariKmk <> "" Then
                strWhere.AppendLine("HN.YAYOI_KARI_KMK = '" & SqlText(.YayoiKariKmk) & "' AND ")
            End If
            If .YayoiKariHjo <> "" Then
                strWhere.AppendLine("HN.YAYOI_KARI_HJO = '" & SqlText(.YayoiKariHjo) & "' AND ")
            End If
            If .ZaikoYouhi <> enmFindZaikoYouhi.All Then
                strWhere.AppendLine("HN.ZAIKO_YOUHI = " & CType(.ZaikoYouhi, Integer) & " AND ")
            End If
            If .KakerituYouhi <> enmFindKakerituYouhi.All Then
                strWhere.AppendLine("HN.KAKERITU_YOUHI = " & CType(.KakerituYouhi, Integer) & " AND ")
            End If
            If .HinSyuCd <> "" Then
                strWhere.AppendLine("HN.HIN_SYU_CD = '" & SqlText(.HinSyuCd) & "' AND ")
            End If
            If .HinKbn1 <> "" Then
                strWhere.AppendLine("HN.HIN_KBN1 = '" & SqlText(.HinKbn1) & "' AND ")
            End If
            If .HinKbn2 <> "" Then
                strWhere.AppendLine("HN.HIN_KBN2 = '" & SqlText(.HinKbn2) & "' AND ")
            End If
            If .HinKbn3 <> "" Then
                strWhere.AppendLine("HN.HIN_KBN3 = '" & SqlText(.HinKbn3) & "' AND ")
            End If
            If .HinKbn4 <> "" Then
                strWhere.AppendLine("HN.HIN_KBN4 = '" & SqlText(.HinKbn4) & "' AND ")
            End If
            If .HinKbn5 <> "" Then
                strWhere.AppendLine("HN.HIN_KBN5 = '" & SqlText(.HinKbn5) & "' AND ")
            End If
            If .TanaHou <> enmFindTanaHou.All Then
                strWhere.AppendLine("HN.TANA_HOU = " & CType(.TanaHou, Integer) & " AND ")
            End If
            If .GenkaHou <> enmFindGenkaHou.All Then
                strWhere.AppendLine("HN.GENKA_HOU = " & CType(.GenkaHou, Integer) & " AND ")
            End If
            If .TokskCd <> "" Then
                strWhere.AppendLine("HN.TOKSK_CD = '" & SqlText(.TokskCd) & "' AND ")
            End If
            If .SirskCd <> "" Then
                strWhere.AppendLine("HN.SIRSK_CD = '" & SqlText(.SirskCd) & "' AND ")
            End If
            ' SiyoKbn is the only filter besides the code range that GetOneHin and GetOneHinNm
            ' set, to the value their caller passes.
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                strWhere.AppendLine("HN.SIYO_KBN = " & CType(.SiyoKbn, Integer) & " AND ")
            End If
            If .Hindo <> "" Then
                ' HINDO is compared as a number. SqlNumber turns the text into an invariant
                ' numeric literal and throws on anything non-numeric, which the calling reader
                ' reports as its error.
                strWhere.AppendLine("HN.HINDO = " & SqlNumber(.Hindo) & " AND ")
            End If
            If .bikou <> "" Then
                strWhere.AppendLine(" HN.BIKOU = N'" & SqlText(.bikou) & "' AND ")
            End If
            If .bikou2 <> "" Then
                strWhere.AppendLine(" HN.BIKOU2 = N'" & SqlText(.bikou2) & "' AND ")
            End If
            If .bikou3 <> "" Then
                strWhere.AppendLine(" HN.BIKOU3 = N'" & SqlText(.bikou3) & "' AND ")
            End If
            ' TuisekiFl uses the usage-type enum's All value as its "no filter" value.
            If .TuisekiFl <> MstDef.defFindSiyoKbn.All Then
                strWhere.AppendLine("HN.TUISEKI_FL = " & CType(.TuisekiFl, Integer) & " AND ")
            End If
            ' The warehouse filter is applied only when the warehouse join exists, so GetHin,
            ' GetOneHin and GetOneHinNm ignore TrkSouko. The code goes through SqlNumber and is
            ' written unquoted, so it must be numeric text.
            If PI_NeedSouko = True Then
                If .TrkSouko <> "" Then
                    strWhere.AppendLine("SOHN.SOUKO_CD = " & SqlNumber(.TrkSouko) & " AND ")
                End If
            End If
            If .TrkDate1 <> "" Then
                ' Date bounds are passed through as text and are inclusive. The server must be
                ' able to compare the given string with the stored column.
                strWhere.AppendLine("HN.TRK_YMD >= '" & SqlText(.TrkDate1) & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                strWhere.AppendLine("HN.TRK_YMD <= '" & SqlText(.TrkDate2) & "' AND ")
            End If
            If .MntDate1 <> "" Then
                strWhere.AppendLine("HN.MNT_YMD >= '" & SqlText(.MntDate1) & "' AND ")
            End If
            If .MntDate2 <> "" Then
                strWhere.AppendLine("HN.MNT_YMD <= '" & SqlText(.MntDate2) & "' AND ")
            End If
            If .Inpman <> "" Then
                strWhere.AppendLine("HN.INPMAN = '" & SqlText(.Inpman) & "' AND ")
            End If
            ' Cnter -1, the Initialize value, disables the counter filter. It is an Integer, so it
            ' is written directly without SqlText.
            If .Cnter <> -1 Then
                strWhere.AppendLine("HN.CNTER = " & .Cnter & " AND ")
            End If
            strWhere.AppendLine("HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '順序
            If .Junjo = 0 Then
                strOrder.AppendLine("ORDER BY HN.HIN_CD ASC ")
            Else
                strOrder.AppendLine("ORDER BY HN.HIN_CD DESC ")
            End If
        End With

        '倉庫情報も含むなら...
        If PI_NeedSouko = True Then
            ' Within each product the warehouse rows are sorted by warehouse code. In either code
            ' direction a product's rows stay adjacent, which GetHinWithSouko's grouping needs.
            strOrder.AppendLine(",SOHN.SOUKO_CD ASC ")
        End If

        Return strSelect.ToString & strWhere.ToString & strOrder.ToString
    End Function

    '******************************************************************************
    'Function  : 商品マスタを1件読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_Cd: 商品コード
    'PO_Data: 商品データが格納される
    'PI_SiyoKbn: 使用区分
    '          : 省略時...defFindSiyoKbn.All
    '          : defFindSiyoKbn.UseOnly...使用中のみ
    '          : defFindSiyoKbn.UnUseOnly...未使用のみ
    '******************************************************************************
    Public Function GetOneHin(ByVal PI_Cd As String, _
                              ByRef PO_Data As gtypHin, _
                              ByRef PO_ErrMsg As String, _
                              Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer

        ' Reads one product by setting m_Joken to the range Cd1 = Cd2 = PI_Cd plus the usage
        ' filter, running the shared SELECT and copying the first row into PO_Data. Returns 0 when
        ' found, 15 when no row matches (PO_Data then stays at its Initialize values, with CNTER
        ' -1) and -255 on failure.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            'パラメータを作成
            m_Joken.Initialize()
            ' Equal lower and upper bounds turn the range filter into an exact match. m_Joken
            ' keeps this filter after the call returns.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn

            '戻り値用のパラメータを初期化（PO_Data）
            PO_Data.Initialize()

            'SQL文を作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' No row: return 15 and leave PO_Data at its Initialize defaults. Callers that go on
            ' to FncUpdate with this struct would pass CNTER -1, which disables the counter check.
            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                cReadData.Dispose()
                cReadData = Nothing
                Exit Try
            End If

            ' Only the first row is copied. The filter is a single code within one company.
            SetToStruct(cReadData.Tables(0).Rows(0), PO_Data)

            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 商品マスタから商品名称を1件読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_Cd: 商品コード
    'PI_SiyoKbn: 使用区分(defFindSiyoKbn)
    'PO_Nm1: 商品名称
    'PO_Nm2: 商品名称2
    'PO_Rm: 商品略名
    '******************************************************************************
    Public Function GetOneHinNm(ByVal PI_Cd As String, _
                                ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn, _
                                ByRef PO_Nm1 As String, _
                                ByRef PO_Nm2 As String, _
                                ByRef PO_Rm As String, _
                                ByRef PO_ErrMsg As String) As Integer
        ' Same single-code lookup as GetOneHin, including overwriting m_Joken, but only the three
        ' name columns are returned. Each output is touched only when the caller passes a
        ' non-Nothing string, so passing Nothing opts out of that field. On 15 or failure the
        ' requested outputs are left as ''.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            'パラメータを作成
            m_Joken.Initialize()
            ' The shared m_Joken is replaced, just as GetOneHin does.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn

            '戻り値用のパラメータを初期化
            If PO_Nm1 IsNot Nothing Then
                ' Requested outputs are cleared before the query, so a failed read never leaves a
                ' caller's earlier value in place.
                PO_Nm1 = ""
            End If

            If PO_Nm2 IsNot Nothing Then
                PO_Nm2 = ""
            End If

            If PO_Rm IsNot Nothing Then
                PO_Rm = ""
            End If
            'SQL文を作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                cReadData.Dispose()
                cReadData = Nothing
                Exit Try
            End If

            ' The names come straight from HN.* columns of the first row, with no lookup join
            ' involved.
            If PO_Nm1 IsNot Nothing Then
                PO_Nm1 = cReadData.Tables(0).Rows(0).Item("HIN_NM")
            End If
            If PO_Nm2 IsNot Nothing Then
                PO_Nm2 = cReadData.Tables(0).Rows(0).Item("HIN_NM2")
            End If
            If PO_Rm IsNot Nothing Then
                PO_Rm = cReadData.Tables(0).Rows(0).Item("HIN_RM")
            End If

            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 商品マスタへ追加する
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_Struct: Insert内容
    'PI_CanCommit: 自関数内でコミット可能ならTrue
    '            : トランザクション中ならFalse
    '******************************************************************************
    Public Function FncInsert(ByRef PI_Struct As gtypHin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Adds one product row and its history row. The order is: case-insensitive duplicate
        ' check, StructCheck normalization (which edits the caller's struct through ByRef),
        ' optional transaction start, INSERT, history insert, optional commit. With PI_CanCommit
        ' False no transaction is opened, committed or rolled back here, so a caller running its
        ' own transaction must roll back itself when this returns non-zero.
        Dim DBTran As Boolean = False
        Dim sqlStr As New Text.StringBuilder
        Dim wkRtn As Integer
        Dim RtnCode As Integer = -255
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            'CD重複チェック　小文字・大文字区別
            wkRtn = CheckCd_Lower(PI_Struct.CD, PO_ErrMsg)
            ' CheckCd_Lower returns -100 when the same code exists in different letter case, and
            ' the message is replaced with a clearer one. Any other negative result keeps
            ' CheckCd_Lower's message. Both cases return -255.
            If wkRtn < 0 Then
                If wkRtn = -100 Then
                    PO_ErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                End If
                Exit Try
            End If

            'データの整合性チェック
            wkRtn = StructCheck(PI_Struct, PO_ErrMsg)
            ' StructCheck runs before the SQL is built, so its cleared account fields and forced
            ' flags are what get inserted, and the caller's struct shows them afterwards.
            If wkRtn < 0 Then
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                ' DBTran records that this call owns an open transaction. The Finally block rolls
                ' back only when DBTran is True, so a failed BeginTrans is never rolled back.
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                DBTran = True
            End If

            'Insertクエリ作成
            sqlStr.Length = 0
            ' The column list and the VALUES list must stay in the same order; nothing binds them
            ' by name. HINDO and SET_OYAKO_FL are not among the inserted columns.
            sqlStr.AppendLine("INSERT INTO M52_HIN (")
            sqlStr.AppendLine(" KAISYA_CD, ")
            sqlStr.AppendLine(" HIN_CD, ")
            sqlStr.AppendLine(" HIN_KM, ")
            sqlStr.AppendLine(" HIN_NM, ")
            sqlStr.AppendLine(" HIN_NM2, ")
            sqlStr.AppendLine(" HIN_RM, ")
            sqlStr.AppendLine(" JIGYOU_CD, ")
            sqlStr.AppendLine(" HIN_BNR_CD1, ")
            sqlStr.AppendLine(" HIN_BNR_CD2, ")
            sqlStr.AppendLine(" HIN_BNR_CD3, ")
            sqlStr.AppendLine(" SYOKEIHI_FL, ")
            sqlStr.AppendLine(" BUGYO_KARI_KMK, ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO_FL, ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO, ")
            sqlStr.AppendLine(" DAIJIN_KARI_KMK, ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO, ")
            sqlStr.AppendLine(" YAYOI_KARI_KMK, ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO_FL, ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO, ")
            sqlStr.AppendLine(" HAN_BNR_FL, ")
            sqlStr.AppendLine(" ZAIKO_YOUHI, ")
            sqlStr.AppendLine(" TUISEKI_FL, ")
            sqlStr.AppendLine(" KAKERITU_YOUHI, ")
            sqlStr.AppendLine(" SYUTOKU_YMD, ")
            sqlStr.AppendLine(" SYUTOKU_KIN, ")
            sqlStr.AppendLine(" TAIYO_NENSU, ")
            sqlStr.AppendLine(" HIN_SYU_CD, ")
            sqlStr.AppendLine(" HIN_KBN1, ")
            sqlStr.AppendLine(" HIN_KBN2, ")
            sqlStr.AppendLine(" HIN_KBN3, ")
            sqlStr.AppendLine(" HIN_KBN4, ")
            sqlStr.AppendLine(" HIN_KBN5, ")
            sqlStr.AppendLine(" KAZEI_URICD, ")
            sqlStr.AppendLine(" KAZEI_SIRCD, ")
            sqlStr.AppendLine(" TANA_HOU, ")
            sqlStr.AppendLine(" GENKA_HOU, ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI, ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI, ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI, ")
            sqlStr.AppendLine(" HURI_TNK_NUKI, ")
            sqlStr.AppendLine(" HURI_TNK_KOMI, ")
            sqlStr.AppendLine(" URI_TNK1_NUKI, ")
            sqlStr.AppendLine(" URI_TNK1_KOMI, ")
            sqlStr.AppendLine(" URI_TNK2_NUKI, ")
            sqlStr.AppendLine(" URI_TNK2_KOMI, ")
            sqlStr.AppendLine(" URI_TNK3_NUKI, ")
            sqlStr.AppendLine(" URI_TNK3_KOMI, ")
            sqlStr.AppendLine(" URI_TNK4_NUKI, ")
            sqlStr.AppendLine(" URI_TNK4_KOMI, ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI_RENT, ")
            sqlStr.AppendLine(" HURI_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HURI_TNK_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK1_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK1_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK2_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK2_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK3_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK3_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK4_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK4_KOMI_RENT, ")
            sqlStr.AppendLine(" MESSON_TNK_NUKI, ")
            sqlStr.AppendLine(" MESSON_TNK_KOMI, ")
            sqlStr.AppendLine(" ZAIKO_TNK_NUKI, ")
            sqlStr.AppendLine(" TANI_NM, ")
            sqlStr.AppendLine(" TOKSK_CD, ")
            sqlStr.AppendLine(" SIRSK_CD, ")
            sqlStr.AppendLine(" HATU_LOTTO, ")
            sqlStr.AppendLine(" LEAD_TIME, ")
            sqlStr.AppendLine(" HIRI_SUR, ")
            sqlStr.AppendLine(" TANI_JUR, ")
            sqlStr.AppendLine(" JUR_TANI_NM, ")
            sqlStr.AppendLine(" KNG_HSU_FL, ")
            sqlStr.AppendLine(" GAZO_PATH, ")
            sqlStr.AppendLine(" COMMENT, ")
            sqlStr.AppendLine(" SIYO_KBN, ")
            sqlStr.AppendLine(" BIKOU, ")
            sqlStr.AppendLine(" BIKOU2, ")
            sqlStr.AppendLine(" BIKOU3, ")
            sqlStr.AppendLine(" TRK_YMD, ")
            sqlStr.AppendLine(" MNT_YMD, ")
            sqlStr.AppendLine(" INPMAN, ")
            sqlStr.AppendLine(" CNTER ")
            sqlStr.AppendLine(") VALUES (")
            ' The company code comes from gstrKaiCd, not from the struct.
            sqlStr.AppendLine("'" & gstrKaiCd & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.CD) & "', ")
            ' Names, units, comments and notes use N'...' Unicode literals; code columns use plain
            ' '...' literals. Every struct string passes through SqlText so embedded quotes are
            ' doubled.
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.KM) & "', ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.NM1) & "', ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.NM2) & "', ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.RM) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.JIGYOU_CD) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_BNR_CD1) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_BNR_CD2) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_BNR_CD3) & "', ")
            ' Integer and Decimal fields are concatenated as numbers. Enum fields go through
            ' CType(...,Integer), so the stored value is the enum's number, not its name.
            sqlStr.AppendLine(PI_Struct.SYOKEIHI_FL & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.BUGYO_KARI_KMK) & "', ")
            sqlStr.AppendLine(PI_Struct.BUGYO_KARI_HJO_FL & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.BUGYO_KARI_HJO) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.DAIJIN_KARI_KMK) & "', ")
            sqlStr.AppendLine(PI_Struct.DAIJIN_KARI_HJO_FL & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.DAIJIN_KARI_HJO) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.YAYOI_KARI_KMK) & "', ")
            sqlStr.AppendLine(PI_Struct.YAYOI_KARI_HJO_FL & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.YAYOI_KARI_HJO) & "', ")
            sqlStr.AppendLine(CType(PI_Struct.HAN_BNR_FL, Integer) & ", ")
            sqlStr.AppendLine(CType(PI_Struct.ZAIKO_YOUHI, Integer) & ", ")
            sqlStr.AppendLine(CType(PI_Struct.TUISEKI_FL, Integer) & ", ")
            sqlStr.AppendLine(CType(PI_Struct.KAKERITU_YOUHI, Integer) & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.SYUTOKU_YMD) & "', ")
            sqlStr.AppendLine(PI_Struct.SYUTOKU_KIN & ", ")
            sqlStr.AppendLine(PI_Struct.TAIYO_NENSU & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_SYU_CD) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_KBN1) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_KBN2) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_KBN3) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_KBN4) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.HIN_KBN5) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.KAZEI_URICD) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.KAZEI_SIRCD) & "', ")
            sqlStr.AppendLine(CType(PI_Struct.TANA_HOU, Integer) & ", ")
            sqlStr.AppendLine(CType(PI_Struct.GENKA_HOU, Integer) & ", ")
            sqlStr.AppendLine(PI_Struct.HGEN_TNK_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.HSIR_TNK_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.HSIR_TNK_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.HURI_TNK_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.HURI_TNK_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK1_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK1_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK2_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK2_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK3_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK3_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK4_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK4_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.HGEN_TNK_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.HSIR_TNK_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.HSIR_TNK_KOMI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.HURI_TNK_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.HURI_TNK_KOMI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK1_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK1_KOMI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK2_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK2_KOMI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK3_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK3_KOMI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK4_NUKI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.URI_TNK4_KOMI_RENT & ", ")
            sqlStr.AppendLine(PI_Struct.MESSON_TNK_NUKI & ", ")
            sqlStr.AppendLine(PI_Struct.MESSON_TNK_KOMI & ", ")
            sqlStr.AppendLine(PI_Struct.ZAIKO_TNK_NUKI & ", ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.TANI_NM) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.TOKSK_CD) & "', ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.SIRSK_CD) & "', ")
            sqlStr.AppendLine(PI_Struct.HATU_LOTTO & ", ")
            sqlStr.AppendLine(PI_Struct.LEAD_TIME & ", ")
            sqlStr.AppendLine(PI_Struct.HIRI_SUR & ", ")
            sqlStr.AppendLine(PI_Struct.TANI_JUR & ", ")

            ' JUR_TANI_NM is always stored as 'Kg', whatever the struct holds.
            sqlStr.AppendLine("'Kg', ")
            sqlStr.AppendLine(CType(PI_Struct.KNG_HSU_FL, Integer) & ", ")
            sqlStr.AppendLine("'" & SqlText(PI_Struct.GAZO_PATH) & "', ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.COMMENT) & "', ")
            sqlStr.AppendLine(CType(PI_Struct.SIYO_KBN, Integer) & ", ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.BIKOU) & "', ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.BIKOU2) & "', ")
            sqlStr.AppendLine("N'" & SqlText(PI_Struct.BIKOU3) & "', ")

            ' A blank registration or maintenance time is replaced by gcnnMain.GetSvrTime, so new
            ' timestamps come from the server clock rather than the client's. A non-blank value,
            ' such as the string SetToStruct produced, is stored as given.
            If PI_Struct.TRK_YMD <> "" Then
                sqlStr.AppendLine("'" & SqlText(PI_Struct.TRK_YMD) & "', ")
            Else
                sqlStr.AppendLine(" '" & gcnnMain.GetSvrTime & "', ")
            End If

            If PI_Struct.MNT_YMD <> "" Then
                sqlStr.AppendLine("'" & SqlText(PI_Struct.MNT_YMD) & "', ")
            Else
                sqlStr.AppendLine(" '" & gcnnMain.GetSvrTime & "', ")
            End If

            sqlStr.AppendLine("'" & SqlText(PI_Struct.INPMAN) & "', ")
            ' A new row starts with CNTER 0; each successful FncUpdate adds 1.
            sqlStr.AppendLine("0 ")
            sqlStr.AppendLine(") ")

            'SQL文実行
            cErr = m_Com01.RunSql(sqlStr.ToString)

            ' A duplicate primary key (another session inserted the same code first) returns -100,
            ' a lock conflict returns -115, and any other non-Ok result returns -255. All three
            ' messages name the product code.
            If cErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                RtnCode = -100
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                RtnCode = -115
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Exit Try
            End If

            '商品マスタ本体に追加成功したので、履歴テーブルに追加
            wkRtn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.Add, 0, PO_ErrMsg) '履歴が正常終了以外ならエラー
            ' FncInsertRireki copies the just-inserted M52_HIN row with INSERT...SELECT, so it
            ' must follow the INSERT inside the same transaction. NEW_CNTER 0 matches the new
            ' row's CNTER. A history failure fails the whole insert and, when this call owns the
            ' transaction, also undoes the product row.
            If wkRtn < 0 Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                ' Commit happens only after both the product row and its history row succeeded, so
                ' they become visible together.
                m_Com01.Commit()
                DBTran = False
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            ' Rolls back only when this call began the transaction and did not reach RtnCode 0. An
            ' exception after BeginTrans is covered as well, because Finally runs after the Catch.
            If RtnCode <> 0 And PI_CanCommit = True Then
                If DBTran = True Then
                    m_Com01.RollBack()
                    DBTran = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 商品マスタを更新する
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_Struct: Update内容
    'PI_CanCommit: 自関数内でコミット可能ならTrue
    '            : トランザクション中ならFalse
    'PO_ErrMsg: エラーメッセージ
    '******************************************************************************
    Public Function FncUpdate(ByRef PI_Struct As gtypHin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Updates one product using optimistic concurrency and before/after history. The order is:
        ' StructCheck, optional transaction, FncLockMyRec with the struct's CNTER, an UpdBefore
        ' copy of the still-unchanged row, the UPDATE with CNTER + 1, a row-count check, an
        ' UpdAfter copy, then optional commit. The before copy must come after the lock and before
        ' the UPDATE; otherwise it could capture another session's write or the new values.
        Dim DBTran As Boolean = False
        Dim sqlStr As New Text.StringBuilder
        Dim wkRtn As Integer
        Dim RtnCode As Integer = -255
        Dim UpdCnt As Integer
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            'データの整合性チェック
            wkRtn = StructCheck(PI_Struct, PO_ErrMsg)
            If wkRtn < 0 Then
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                ' With PI_CanCommit False the caller's transaction is used as it stands. The lock
                ' taken below then lasts as long as that outer transaction.
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                DBTran = True
            End If

            'ロック処理
            wkRtn = FncLockMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            ' FncLockMyRec's code is passed straight through: -100 when the stored CNTER differs
            ' from PI_Struct.CNTER (someone updated the row since it was read), -150 when the row
            ' is gone, and -255 otherwise. A struct with CNTER -1 skips the comparison, and the
            ' update then goes ahead on whatever is stored.
            If wkRtn <> 0 Then
                RtnCode = wkRtn
                Exit Try
            End If

            '履歴テーブルに現在のデータを登録(Update Before)
            wkRtn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdBefore, PI_Struct.CNTER + 1, PO_ErrMsg) 'CNTERはUpd時にインクリメントされるため、+1した数を履歴テーブルに格納
            ' Worked counters: the struct was read with CNTER 4 and the lock confirmed 4, so both
            ' history rows get NEW_CNTER 5, the value the UPDATE is about to store. The before
            ' row's own CNTER column still copies 4, and the after row's copies 5.
            If wkRtn < 0 Then
                Exit Try
            End If

            'Updateクエリ作成
            sqlStr.Length = 0
            ' TRK_YMD is not in the SET list, so the registration time never changes on update.
            ' HIN_CD and KAISYA_CD appear only in WHERE, so the key cannot be changed here.
            sqlStr.AppendLine("UPDATE M52_HIN SET ")
            sqlStr.AppendLine(" HIN_KM = N'" & SqlText(PI_Struct.KM) & "', ")
            sqlStr.AppendLine(" HIN_NM = N'" & SqlText(PI_Struct.NM1) & "', ")
            sqlStr.AppendLine(" HIN_NM2 = N'" & SqlText(PI_Struct.NM2) & "', ")
            sqlStr.AppendLine(" HIN_RM = N'" & SqlText(PI_Struct.RM) & "', ")
            sqlStr.AppendLine(" JIGYOU_CD = '" & SqlText(PI_Struct.JIGYOU_CD) & "', ")
            sqlStr.AppendLine(" HIN_BNR_CD1 = '" & SqlText(PI_Struct.HIN_BNR_CD1) & "', ")
            sqlStr.AppendLine(" HIN_BNR_CD2 = '" & SqlText(PI_Struct.HIN_BNR_CD2) & "', ")
            sqlStr.AppendLine(" HIN_BNR_CD3 = '" & SqlText(PI_Struct.HIN_BNR_CD3) & "', ")
            sqlStr.AppendLine(" SYOKEIHI_FL = " & PI_Struct.SYOKEIHI_FL & ", ")
            sqlStr.AppendLine(" BUGYO_KARI_KMK = '" & SqlText(PI_Struct.BUGYO_KARI_KMK) & "', ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO_FL = " & PI_Struct.BUGYO_KARI_HJO_FL & ", ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO = '" & SqlText(PI_Struct.BUGYO_KARI_HJO) & "', ")
            sqlStr.AppendLine(" DAIJIN_KARI_KMK = '" & SqlText(PI_Struct.DAIJIN_KARI_KMK) & "', ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO_FL = " & PI_Struct.DAIJIN_KARI_HJO_FL & ", ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO = '" & SqlText(PI_Struct.DAIJIN_KARI_HJO) & "', ")
            sqlStr.AppendLine(" YAYOI_KARI_KMK = '" & SqlText(PI_Struct.YAYOI_KARI_KMK) & "', ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO_FL = " & PI_Struct.YAYOI_KARI_HJO_FL & ", ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO = '" & SqlText(PI_Struct.YAYOI_KARI_HJO) & "', ")
            sqlStr.AppendLine(" HAN_BNR_FL = " & CType(PI_Struct.HAN_BNR_FL, Integer) & ", ")
            sqlStr.AppendLine(" ZAIKO_YOUHI = " & CType(PI_Struct.ZAIKO_YOUHI, Integer) & ", ")
            sqlStr.AppendLine(" TUISEKI_FL = " & CType(PI_Struct.TUISEKI_FL, Integer) & ", ")
            sqlStr.AppendLine(" KAKERITU_YOUHI = " & CType(PI_Struct.KAKERITU_YOUHI, Integer) & ", ")
            sqlStr.AppendLine(" SYUTOKU_YMD = '" & SqlText(PI_Struct.SYUTOKU_YMD) & "', ")
            sqlStr.AppendLine(" SYUTOKU_KIN = " & PI_Struct.SYUTOKU_KIN & ", ")
            sqlStr.AppendLine(" TAIYO_NENSU = " & PI_Struct.TAIYO_NENSU & ", ")
            sqlStr.AppendLine(" HIN_SYU_CD = '" & SqlText(PI_Struct.HIN_SYU_CD) & "', ")
            sqlStr.AppendLine(" HIN_KBN1 = '" & SqlText(PI_Struct.HIN_KBN1) & "', ")
            sqlStr.AppendLine(" HIN_KBN2 = '" & SqlText(PI_Struct.HIN_KBN2) & "', ")
            sqlStr.AppendLine(" HIN_KBN3 = '" & SqlText(PI_Struct.HIN_KBN3) & "', ")
            sqlStr.AppendLine(" HIN_KBN4 = '" & SqlText(PI_Struct.HIN_KBN4) & "', ")
            sqlStr.AppendLine(" HIN_KBN5 = '" & SqlText(PI_Struct.HIN_KBN5) & "', ")
            sqlStr.AppendLine(" KAZEI_URICD = '" & SqlText(PI_Struct.KAZEI_URICD) & "', ")
            sqlStr.AppendLine(" KAZEI_SIRCD = '" & SqlText(PI_Struct.KAZEI_SIRCD) & "', ")
            sqlStr.AppendLine(" TANA_HOU = " & CType(PI_Struct.TANA_HOU, Integer) & ", ")
            sqlStr.AppendLine(" GENKA_HOU = " & CType(PI_Struct.GENKA_HOU, Integer) & ", ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI = " & PI_Struct.HGEN_TNK_NUKI & ", ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI = " & PI_Struct.HSIR_TNK_NUKI & ", ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI = " & PI_Struct.HSIR_TNK_KOMI & ", ")
            sqlStr.AppendLine(" HURI_TNK_NUKI = " & PI_Struct.HURI_TNK_NUKI & ", ")
            sqlStr.AppendLine(" HURI_TNK_KOMI = " & PI_Struct.HURI_TNK_KOMI & ", ")
            sqlStr.AppendLine(" URI_TNK1_NUKI = " & PI_Struct.URI_TNK1_NUKI & ", ")
            sqlStr.AppendLine(" URI_TNK1_KOMI = " & PI_Struct.URI_TNK1_KOMI & ", ")
            sqlStr.AppendLine(" URI_TNK2_NUKI = " & PI_Struct.URI_TNK2_NUKI & ", ")
            sqlStr.AppendLine(" URI_TNK2_KOMI = " & PI_Struct.URI_TNK2_KOMI & ", ")
            sqlStr.AppendLine(" URI_TNK3_NUKI = " & PI_Struct.URI_TNK3_NUKI & ", ")
            sqlStr.AppendLine(" URI_TNK3_KOMI = " & PI_Struct.URI_TNK3_KOMI & ", ")
            sqlStr.AppendLine(" URI_TNK4_NUKI = " & PI_Struct.URI_TNK4_NUKI & ", ")
            sqlStr.AppendLine(" URI_TNK4_KOMI = " & PI_Struct.URI_TNK4_KOMI & ", ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI_RENT = " & PI_Struct.HGEN_TNK_NUKI_RENT & ", ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI_RENT = " & PI_Struct.HSIR_TNK_NUKI_RENT & ", ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI_RENT = " & PI_Struct.HSIR_TNK_KOMI_RENT & ", ")
            sqlStr.AppendLine(" HURI_TNK_NUKI_RENT = " & PI_Struct.HURI_TNK_NUKI_RENT & ", ")
            sqlStr.AppendLine(" HURI_TNK_KOMI_RENT = " & PI_Struct.HURI_TNK_KOMI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK1_NUKI_RENT = " & PI_Struct.URI_TNK1_NUKI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK1_KOMI_RENT = " & PI_Struct.URI_TNK1_KOMI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK2_NUKI_RENT = " & PI_Struct.URI_TNK2_NUKI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK2_KOMI_RENT = " & PI_Struct.URI_TNK2_KOMI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK3_NUKI_RENT = " & PI_Struct.URI_TNK3_NUKI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK3_KOMI_RENT = " & PI_Struct.URI_TNK3_KOMI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK4_NUKI_RENT = " & PI_Struct.URI_TNK4_NUKI_RENT & ", ")
            sqlStr.AppendLine(" URI_TNK4_KOMI_RENT = " & PI_Struct.URI_TNK4_KOMI_RENT & ", ")
            sqlStr.AppendLine(" MESSON_TNK_NUKI = " & PI_Struct.MESSON_TNK_NUKI & ", ")
            sqlStr.AppendLine(" MESSON_TNK_KOMI = " & PI_Struct.MESSON_TNK_KOMI & ", ")
            sqlStr.AppendLine(" ZAIKO_TNK_NUKI = " & PI_Struct.ZAIKO_TNK_NUKI & ", ")
            sqlStr.AppendLine(" TANI_NM = N'" & SqlText(PI_Struct.TANI_NM) & "', ")
            sqlStr.AppendLine(" TOKSK_CD = '" & SqlText(PI_Struct.TOKSK_CD) & "', ")
            sqlStr.AppendLine(" SIRSK_CD = '" & SqlText(PI_Struct.SIRSK_CD) & "', ")
            sqlStr.AppendLine(" HATU_LOTTO = " & PI_Struct.HATU_LOTTO & ", ")
            sqlStr.AppendLine(" LEAD_TIME = " & PI_Struct.LEAD_TIME & ", ")
            sqlStr.AppendLine(" HIRI_SUR = " & PI_Struct.HIRI_SUR & ", ")
            sqlStr.AppendLine(" TANI_JUR = " & PI_Struct.TANI_JUR & ", ")

            sqlStr.AppendLine(" JUR_TANI_NM = 'Kg', ")
            sqlStr.AppendLine(" KNG_HSU_FL = " & CType(PI_Struct.KNG_HSU_FL, Integer) & ", ")
            sqlStr.AppendLine(" GAZO_PATH = '" & SqlText(PI_Struct.GAZO_PATH) & "', ")
            sqlStr.AppendLine(" COMMENT = N'" & SqlText(PI_Struct.COMMENT) & "', ")
            sqlStr.AppendLine(" SIYO_KBN = " & CType(PI_Struct.SIYO_KBN, Integer) & ", ")
            sqlStr.AppendLine(" BIKOU = N'" & SqlText(PI_Struct.BIKOU) & "', ")
            sqlStr.AppendLine(" BIKOU2 = N'" & SqlText(PI_Struct.BIKOU2) & "', ")
            sqlStr.AppendLine(" BIKOU3 = N'" & SqlText(PI_Struct.BIKOU3) & "', ")
            ' A non-blank MNT_YMD from the struct is stored as given, for example the value
            ' SetToStruct read. A blank one takes the server time.
            If PI_Struct.MNT_YMD <> "" Then
                sqlStr.AppendLine(" MNT_YMD = '" & SqlText(PI_Struct.MNT_YMD) & "', ")
            Else
                sqlStr.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime & "',")
            End If
            sqlStr.AppendLine(" INPMAN = '" & SqlText(PI_Struct.INPMAN) & "', ")
            ' The counter is advanced by the server expression CNTER + 1, not from the struct's
            ' value, so it always moves on from what the locked row held.
            sqlStr.AppendLine(" CNTER = (CNTER + 1) ")
            sqlStr.AppendLine("WHERE ")
            sqlStr.AppendLine(" HIN_CD = '" & SqlText(PI_Struct.CD) & "' AND ")
            sqlStr.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            'SQL文実行
            cErr = m_Com01.RunSql(sqlStr.ToString, UpdCnt)
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                RtnCode = -115
                Exit Try
            End If
            If cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Exit Try
            End If
            ' UpdCnt must be exactly 1. Zero means the code and company matched no row, which ends
            ' with -255 and a "no data" message, rolled back if this call owns the transaction.
            If UpdCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Exit Try
            End If

            '更新成功なので履歴テーブルに登録(Update After)
            wkRtn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdAfter, PI_Struct.CNTER + 1, PO_ErrMsg) 'Updateした場合はmain(本体)のCNTERがインクリメントされるため
            ' The after copy is read from the row just updated, inside the same transaction, so it
            ' records exactly the values that will be committed.
            If wkRtn < 0 Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                DBTran = False
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            If RtnCode <> 0 And PI_CanCommit = True Then
                If DBTran = True Then
                    m_Com01.RollBack()
                    DBTran = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 商品マスタを削除する
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_Cd: 商品コード
    'PI_CanCommit: 自関数内でコミット可能ならTrue
    '            : トランザクション中ならFalse
    '******************************************************************************
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Deletes a product together with its history entry and dependent master rows as one unit.
        ' The order is: usage check in FncDeleteCheck, optional transaction, lock without a
        ' counter check, Del history copy, DELETE, then FncDeleteOtherMst for the dependent
        ' tables, then optional commit.
        Dim DBTran As Boolean = False
        Dim sqlStr As String
        Dim wkRtn As Integer
        Dim RtnCode As Integer = -255
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            '削除する前のチェック
            wkRtn = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' Any reference found by FncDeleteCheck makes it return -255 with a message naming the
            ' table. The delete then stops before any transaction is opened.
            If wkRtn < 0 Then
                Exit Try
            ElseIf wkRtn = 15 Then '削除できるデータがない
                RtnCode = -105
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                DBTran = True
            End If

            'ロック処理
            wkRtn = FncLockMyRec(PI_Cd, PO_ErrMsg)
            ' No CNTER is passed, so the lock only confirms the row still exists (-150 if not) and
            ' holds it against concurrent writers until commit or rollback.
            If wkRtn <> 0 Then
                RtnCode = wkRtn
                Exit Try
            End If

            '履歴テーブルに登録(Delete)
            'ここで登録するレコードは現データと同じものになる。
            wkRtn = FncInsertRireki(PI_Cd, MstDef.defLogFl.Del, -1, PO_ErrMsg)
            ' The history row must be written before the DELETE, because FncInsertRireki copies
            ' the row from M52_HIN. Passing -1 stores the row's current CNTER as NEW_CNTER.
            If wkRtn < 0 Then
                Exit Try
            End If

            'Deleteクエリ作成
            sqlStr = ""
            ' No row-count check follows, unlike FncUpdate. The lock above has already shown the
            ' row exists within this transaction.
            sqlStr = "DELETE FROM M52_HIN "
            sqlStr = sqlStr & "WHERE "
            sqlStr = sqlStr & " HIN_CD = '" & SqlText(PI_Cd) & "' AND "
            ' The company condition keeps the delete to the current company's row with this code.
            sqlStr = sqlStr & " KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL文実行
            cErr = m_Com01.RunSql(sqlStr)
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                RtnCode = -115
                Exit Try
            End If
            If cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                Exit Try
            End If

            '商品マスタ自体のレコードを消せたらサブテーブルも消す
            wkRtn = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' Dependent rows are removed only after the master row is gone. A failure there
            ' returns -255 and, if this call owns the transaction, also rolls back the master
            ' delete and its history row.
            If wkRtn < 0 Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                DBTran = False
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            If RtnCode <> 0 And PI_CanCommit = True Then
                If DBTran = True Then
                    m_Com01.RollBack()
                    DBTran = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 自データの行ロック
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_Cd: 商品コード
    'PO_ErrMsg: エラーメッセージ
    'PI_OldCnter: 比較対象のCNTER
    '           : 指定された場合、PI_CdのCNTERとの
    '           : 比較を行い、異なればエラーとします。
    '           : 省略可
    '******************************************************************************
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Takes an update lock on one product row with SELECT ... WITH (UPDLOCK) and, if asked,
        ' compares its CNTER with PI_OldCnter. SQL Server holds an update lock until the end of
        ' the transaction, so the lock protects anything only when a transaction is already open,
        ' as FncUpdate and FncDelete arrange. Returns 0, -100 for a counter mismatch, -150 when
        ' the row no longer exists, and -255 for a lock conflict or other failure.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文を作成
            strSQL = ""
            ' UPDLOCK still lets other sessions read the row but stops them from taking their own
            ' update lock or writing it. Two editors therefore cannot both pass this check and
            ' then overwrite each other.
            strSQL = "SELECT CNTER FROM M52_HIN WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_CD = '" & SqlText(PI_Cd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "
            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)

            ' A lock conflict (another session holds the row) leaves RtnCode at -255. Only the
            ' message tells it apart from other failures.
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.Ok Then
                'cReadDataに結果が入っている

                If PI_OldCnter <> -1 Then
                    'CNTER check
                    If CType(cReadData.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                        ' Example: PI_OldCnter 4 against a stored 5 means one update happened
                        ' after the caller read the row. -100 is returned and the caller's changes
                        ' are not applied.
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                        RtnCode = -100
                        Exit Try
                    End If
                End If
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                ' Inv here means no row exists for this code and company, which is reported as
                ' deleted by another session.
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                RtnCode = -150
                Exit Try
            Else
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                Exit Try
            End If

            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 商品マスタを全件読み込む（倉庫情報を含む）
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PO_DataList: (OUT)商品データを返すリスト
    'PO_ErrMsg:   (OUT)エラーメッセージ
    'Comment   : 一覧表で使います
    '******************************************************************************
    Public Function GetHinWithSouko(ByRef PO_DataList As List(Of gtypHin), _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Reads every product matching m_Joken together with its warehouse rows. Consecutive rows
        ' of one product are folded into a single list entry whose TrkSoukoCd and TrkSoukoRm lists
        ' hold that product's warehouses in order. Returns 0, 15 when no rows came back, and -255
        ' on failure.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim wkHin As New gtypHin

        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "商品データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            'SQL文を作成
            strSQL = ""
            'FncMakeSqlReadにパラメタを渡して、倉庫のデータを含んだセレクトを作成する
            strSQL = FncMakeSqlRead(True)

            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '商品ヘッダ部分が同じものについては同じデータと判定
            '倉庫コードと倉庫名称は同じ商品コードに複数の値がありうる
            Dim ii As Integer = 0
            ' Grouping relies on FncMakeSqlRead(True) ordering by product code and then warehouse
            ' code. A product's rows are adjacent, so comparing with the previous product code is
            ' enough. Example: rows (A,01), (A,02), (B,01) give two entries, A with warehouses 01
            ' and 02 and B with 01.
            While ii <= cReadData.Tables(0).Rows.Count - 1
                '前と違うコードなら新規レコードをめんどうみる
                If ii = 0 Or (ii <> 0 And wkHin.CD <> CStr(cReadData.Tables(0).Rows(ii).Item("HIN_CD"))) Then
                    ' A new product re-initializes wkHin, which also creates fresh warehouse
                    ' lists. Its first warehouse is added before the structure is copied into
                    ' PO_DataList.
                    SetToStruct(cReadData.Tables(0).Rows(ii), wkHin)
                    wkHin.TrkSoukoCd.Add(cReadData.Tables(0).Rows(ii).Item("SOHN_SOUKO_CD"))
                    wkHin.TrkSoukoRm.Add(cReadData.Tables(0).Rows(ii).Item("SOHN_SOUKO_RM"))
                    ' Add copies the structure, but the two List fields are references, so the
                    ' stored entry and wkHin share the same list objects. Warehouse rows appended
                    ' through wkHin later in the loop therefore appear in the stored entry too,
                    ' until the next product gives wkHin new lists.
                    PO_DataList.Add(wkHin)

                Else
                    '前と同じコードなら倉庫情報をデータに追加する
                    With cReadData.Tables(0)
                        ' A row for the same product only appends its warehouse code and short
                        ' name. The header fields copied from the product's first row stay as they
                        ' are.
                        wkHin.TrkSoukoCd.Add(.Rows(ii).Item("SOHN_SOUKO_CD"))
                        wkHin.TrkSoukoRm.Add(.Rows(ii).Item("SOHN_SOUKO_RM"))
                    End With
                End If

                ii = ii + 1
            End While

            cReadData.Dispose()
            cReadData = Nothing
            ' With no rows the loop does not run, so Inv needs no early exit here. It is turned
            ' into 15 after the DataSet is released.
            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                Exit Try
            End If
            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg

        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Func: FncDeleteCheck
    'Desc: 削除する前の使用チェック
    'Retrun: 0:正常終了
    '          : <0 エラー
    'PI_DelCd: 削除対象の商品コード
    'PO_ErrMsg: (OUT)エラーメッセージ
    '******************************************************************************
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Checks eight tables in turn for any row of the current company carrying PI_DelCd, and
        ' stops at the first hit with a message naming that table. Returns 0 only when every table
        ' answers Inv (no rows), and -255 when the code is in use or a query fails.
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim ii As Integer
        Dim chkTableNm, chkFieldNm, vErrTableAlias As String
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            chkTableNm = ""
            vErrTableAlias = ""
            chkFieldNm = ""

            ' The bound 20 only caps the loop. Case Else exits at ii = 8, so the branches alone
            ' define the table list, and a table is added by adding a Case.
            For ii = 0 To 20

                Select Case ii
                    Case 0
                        chkTableNm = "D02_MIT_BD"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "見積データ"
                    Case 1
                        chkTableNm = "D07_JYU_BD"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "受注データ"
                    Case 2
                        chkTableNm = "D12_URI_BD"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "売上データ"
                    Case 3
                        chkTableNm = "D22_HTU_BD"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "発注データ"
                    Case 4
                        chkTableNm = "D32_SIR_BD"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "仕入データ"
                    Case 5
                        chkTableNm = "D42_NYUSYU_BD"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "入出庫データ"
                    Case 6
                        chkTableNm = "D61_SYURI"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "修理ﾃﾞｰﾀ"
                    ' Composition body rows are matched here on HIN_CD, which blocks deleting a
                    ' product used as a component. FncDeleteOtherMst instead removes composition
                    ' rows matched on KANSEIHIN_CD.
                    Case 7
                        chkTableNm = "M60_KOUSEI_HIN_B"
                        chkFieldNm = "HIN_CD"
                        vErrTableAlias = "構成商品マスタ"

                    Case Else
                        Exit For
                End Select

                strSQL = ""
                ' Table and column names come from the branches above, never from input. Only the
                ' product code is caller data, and it goes through SqlText.
                strSQL = "SELECT " & chkFieldNm & " FROM " & chkTableNm & " WHERE " & chkFieldNm & " = '" & SqlText(PI_DelCd) & "' "
                strSQL = strSQL & " AND KAISYA_CD = '" & gstrKaiCd & "' "

                cReadData = New DataSet
                cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)

                ' Ok means at least one referencing row exists, so deletion is refused. Inv means
                ' none, and the loop moves to the next table. Any other code is a query failure.
                If cErr = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この商品は使用されているため削除できません(" & vErrTableAlias & "　商品コード[" & PI_DelCd & "])"
                    Exit Try
                ElseIf cErr <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "使用チェックに失敗しました(" & vErrTableAlias & "　商品コード[" & PI_DelCd & "])"
                    Exit Try
                End If
                ' Each table's DataSet is released before the next one is created.
                cReadData.Dispose()
            Next

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Func: FncDeleteOtherMst
    'Desc: 他のテーブルのレコードを消す
    'Retrun: 0:正常終了
    '          : <0 エラー
    'PI_DelCd: 削除対象の商品コード
    'PO_ErrMsg: (OUT)エラーメッセージ
    '******************************************************************************
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Removes rows for PI_DelCd from eleven dependent tables of the current company. For each
        ' table it first locks any matching rows with an UPDLOCK select, and deletes only when
        ' that select found rows; Inv (none) is skipped. The first failure stops the loop with
        ' -255 and a message naming the table, leaving the rollback to the caller's transaction.
        Dim cErr As Com01Def.Com01Err
        Dim strSQL, vOtherTableNm, vOtherTableAlias, vOtherFieldNm As String
        Dim cReadData As DataSet = Nothing
        Dim RtnCode As Integer = -255
        Dim ii As Integer

        Try
            PO_ErrMsg = ""

            'その他の関連するマスタのレコードを消す
            vOtherTableNm = ""
            vOtherTableAlias = ""
            vOtherFieldNm = ""
            ' Same bounded loop as FncDeleteCheck: Case Else exits at ii = 11.
            For ii = 0 To 20

                Select Case ii
                    Case 0
                        vOtherTableNm = "M09_TOKSK_HIN_INSATU"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "得意先別印刷用商品コードマスタ"

                    Case 1
                        vOtherTableNm = "M10_SIRSK_HIN_INSATU"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "仕入先別印刷用商品コードマスタ"

                    Case 2
                        vOtherTableNm = "M53_SOUKO_HIN"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "倉庫別商品在庫マスタ"

                    Case 3
                        vOtherTableNm = "M54_TOKSK_HIN_TNK"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "得意先商品別単価マスタ"

                    Case 4
                        vOtherTableNm = "M55_SIRSK_HIN_TNK"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "仕入先商品別単価マスタ"

                    Case 5
                        vOtherTableNm = "M56_T_N_HIN_SUR_TNK"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "得意先納入先商品数量別単価マスタ"

                    Case 6
                        vOtherTableNm = "M95_HIN_YOSAN"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "商品予算マスタ"
                    Case 7
                        ' The composition header and body tables are matched on KANSEIHIN_CD;
                        ' every other table here is matched on HIN_CD.
                        vOtherTableNm = "M59_KOUSEI_HIN_H"
                        vOtherFieldNm = "KANSEIHIN_CD"
                        vOtherTableAlias = "構成商品マスタヘッダ"
                    Case 8
                        vOtherTableNm = "M60_KOUSEI_HIN_B"
                        vOtherFieldNm = "KANSEIHIN_CD"
                        vOtherTableAlias = "構成商品マスタボディ"
                    Case 9
                        vOtherTableNm = "M61_KIKAN_TNK"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "商品別期間単価マスタ"
                    Case 10
                        vOtherTableNm = "R31_SOUKO_HIN"
                        vOtherFieldNm = "HIN_CD"
                        vOtherTableAlias = "倉庫別商品累計"
                    Case Else
                        Exit For
                End Select

                strSQL = ""
                strSQL = "SELECT " & vOtherFieldNm & " FROM " & vOtherTableNm & " WITH (UPDLOCK) WHERE "
                strSQL = strSQL & " " & vOtherFieldNm & " = '" & SqlText(PI_DelCd) & "' AND "
                strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "
                ' The previous table's DataSet is disposed before a new one is made. The last one
                ' is disposed in Finally.
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If

                cReadData = New DataSet
                cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
                If cErr = Com01Def.Com01Err.Ok Then
                    'レコードがあったら消す
                    strSQL = ""
                    strSQL = "DELETE FROM " & vOtherTableNm & " WHERE "
                    strSQL = strSQL & " " & vOtherFieldNm & " = '" & SqlText(PI_DelCd) & "' AND "
                    strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

                    cErr = m_Com01.RunSql(strSQL)
                    ' A DELETE failure is tested with < Ok, whereas the select before it treats
                    ' anything other than Ok or Inv as a failure.
                    If cErr < Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = vOtherTableAlias & "からの削除に失敗しました(商品コード[" & PI_DelCd & "])"
                        Exit Try
                    End If

                ElseIf cErr <> Com01Def.Com01Err.Inv Then
                    'InvはOKなのでここ以外は異常終了
                    PO_ErrMsg = vOtherTableAlias & "からの削除に失敗しました(商品コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 商品マスタ履歴に1レコード追加する
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_HinCd: 商品コード
    'PI_LogKbn: defLogFl.Add...追加
    '         : defLogFl.UpdBefore...更新前
    '         : defLogFl.UpdAfter...更新後
    '         : defLogFl.Del...削除
    'PI_NewCnter: 履歴に格納する値。-1以外を指定された場合はその値を
    '           : 使用します。-1を指定された場合、商品マスタのCNTER値を
    '           : 格納します。
    'PO_ErrMsg:   (OUT)エラーメッセージ
    '******************************************************************************
    Private Function FncInsertRireki(ByVal PI_HinCd As String, _
                                     ByVal PI_LogKbn As MstDef.defLogFl, _
                                     ByVal PI_NewCnter As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Writes one history row with INSERT INTO MR52_HIN_LOG ... SELECT ... FROM M52_HIN for the
        ' given code. The history therefore holds the product row exactly as the database has it
        ' at this moment, not the caller's struct. Call order matters: before the UPDATE for
        ' UpdBefore, after it for UpdAfter, after the INSERT for Add, and before the DELETE for
        ' Del. Returns 0, -100 for a duplicate key, -115 for a lock conflict, and -255 otherwise.
        Dim cErr As Com01Def.Com01Err
        Dim sqlStr As New Text.StringBuilder
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            sqlStr.Length = 0
            ' The history columns are the product columns with LOG_FL and NEW_CNTER added after
            ' KAISYA_CD. The SELECT list below must match them position for position.
            sqlStr.AppendLine("INSERT INTO MR52_HIN_LOG (")
            sqlStr.AppendLine(" KAISYA_CD, ")
            sqlStr.AppendLine(" LOG_FL, ")
            sqlStr.AppendLine(" NEW_CNTER, ")

            sqlStr.AppendLine(" HIN_CD, ")
            sqlStr.AppendLine(" HIN_KM, ")
            sqlStr.AppendLine(" HIN_NM, ")
            sqlStr.AppendLine(" HIN_NM2, ")
            sqlStr.AppendLine(" HIN_RM, ")
            sqlStr.AppendLine(" JIGYOU_CD, ")
            sqlStr.AppendLine(" HIN_BNR_CD1, ")
            sqlStr.AppendLine(" HIN_BNR_CD2, ")
            sqlStr.AppendLine(" HIN_BNR_CD3, ")
            sqlStr.AppendLine(" SYOKEIHI_FL, ")
            sqlStr.AppendLine(" BUGYO_KARI_KMK, ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO_FL, ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO, ")
            sqlStr.AppendLine(" DAIJIN_KARI_KMK, ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO, ")
            sqlStr.AppendLine(" YAYOI_KARI_KMK, ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO_FL, ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO, ")
            sqlStr.AppendLine(" HAN_BNR_FL, ")
            sqlStr.AppendLine(" ZAIKO_YOUHI, ")
            sqlStr.AppendLine(" TUISEKI_FL, ")
            sqlStr.AppendLine(" KAKERITU_YOUHI, ")
            sqlStr.AppendLine(" SYUTOKU_YMD, ")
            sqlStr.AppendLine(" SYUTOKU_KIN, ")
            sqlStr.AppendLine(" TAIYO_NENSU, ")
            sqlStr.AppendLine(" HIN_SYU_CD, ")
            sqlStr.AppendLine(" HIN_KBN1, ")
            sqlStr.AppendLine(" HIN_KBN2, ")
            sqlStr.AppendLine(" HIN_KBN3, ")
            sqlStr.AppendLine(" HIN_KBN4, ")
            sqlStr.AppendLine(" HIN_KBN5, ")
            sqlStr.AppendLine(" KAZEI_URICD, ")
            sqlStr.AppendLine(" KAZEI_SIRCD, ")
            sqlStr.AppendLine(" TANA_HOU, ")
            sqlStr.AppendLine(" GENKA_HOU, ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI, ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI, ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI, ")
            sqlStr.AppendLine(" HURI_TNK_NUKI, ")
            sqlStr.AppendLine(" HURI_TNK_KOMI, ")
            sqlStr.AppendLine(" URI_TNK1_NUKI, ")
            sqlStr.AppendLine(" URI_TNK1_KOMI, ")
            sqlStr.AppendLine(" URI_TNK2_NUKI, ")
            sqlStr.AppendLine(" URI_TNK2_KOMI, ")
            sqlStr.AppendLine(" URI_TNK3_NUKI, ")
            sqlStr.AppendLine(" URI_TNK3_KOMI, ")
            sqlStr.AppendLine(" URI_TNK4_NUKI, ")
            sqlStr.AppendLine(" URI_TNK4_KOMI, ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI_RENT, ")
            sqlStr.AppendLine(" HURI_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HURI_TNK_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK1_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK1_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK2_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK2_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK3_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK3_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK4_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK4_KOMI_RENT, ")
            sqlStr.AppendLine(" MESSON_TNK_NUKI, ")
            sqlStr.AppendLine(" MESSON_TNK_KOMI, ")
            sqlStr.AppendLine(" ZAIKO_TNK_NUKI, ")
            sqlStr.AppendLine(" TANI_NM, ")
            sqlStr.AppendLine(" TOKSK_CD, ")
            sqlStr.AppendLine(" SIRSK_CD, ")
            sqlStr.AppendLine(" HATU_LOTTO, ")
            sqlStr.AppendLine(" LEAD_TIME, ")
            sqlStr.AppendLine(" HIRI_SUR, ")
            sqlStr.AppendLine(" TANI_JUR, ")
            sqlStr.AppendLine(" JUR_TANI_NM, ")
            sqlStr.AppendLine(" KNG_HSU_FL, ")
            sqlStr.AppendLine(" GAZO_PATH, ")
            sqlStr.AppendLine(" COMMENT, ")
            sqlStr.AppendLine(" SIYO_KBN, ")
            sqlStr.AppendLine(" HINDO, ")
            sqlStr.AppendLine(" BIKOU, ")
            sqlStr.AppendLine(" BIKOU2, ")
            sqlStr.AppendLine(" BIKOU3, ")
            sqlStr.AppendLine(" TRK_YMD, ")
            sqlStr.AppendLine(" MNT_YMD, ")
            sqlStr.AppendLine(" INPMAN, ")
            sqlStr.AppendLine(" CNTER ")
            sqlStr.AppendLine(") ")
            sqlStr.AppendLine(" SELECT ")
            sqlStr.AppendLine("'" & gstrKaiCd & "', ")
            ' LOG_FL stores the integer value of the MstDef.defLogFl member passed in.
            sqlStr.AppendLine(" " & CType(PI_LogKbn, Integer) & ", ")
            ' NEW_CNTER: -1 copies the row's own CNTER (the delete log uses this), and any other
            ' value is written as a literal. FncUpdate passes the struct's CNTER + 1, and
            ' FncInsert passes 0.
            If PI_NewCnter = -1 Then
                sqlStr.AppendLine(" CNTER, ")
            Else
                sqlStr.AppendLine(" " & PI_NewCnter & ", ")
            End If

            sqlStr.AppendLine(" HIN_CD, ")
            sqlStr.AppendLine(" HIN_KM, ")
            sqlStr.AppendLine(" HIN_NM, ")
            sqlStr.AppendLine(" HIN_NM2, ")
            sqlStr.AppendLine(" HIN_RM, ")
            sqlStr.AppendLine(" JIGYOU_CD, ")
            sqlStr.AppendLine(" HIN_BNR_CD1, ")
            sqlStr.AppendLine(" HIN_BNR_CD2, ")
            sqlStr.AppendLine(" HIN_BNR_CD3, ")
            sqlStr.AppendLine(" SYOKEIHI_FL, ")
            sqlStr.AppendLine(" BUGYO_KARI_KMK, ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO_FL, ")
            sqlStr.AppendLine(" BUGYO_KARI_HJO, ")
            sqlStr.AppendLine(" DAIJIN_KARI_KMK, ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            sqlStr.AppendLine(" DAIJIN_KARI_HJO, ")
            sqlStr.AppendLine(" YAYOI_KARI_KMK, ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO_FL, ")
            sqlStr.AppendLine(" YAYOI_KARI_HJO, ")
            sqlStr.AppendLine(" HAN_BNR_FL, ")
            sqlStr.AppendLine(" ZAIKO_YOUHI, ")
            sqlStr.AppendLine(" TUISEKI_FL, ")
            sqlStr.AppendLine(" KAKERITU_YOUHI, ")
            sqlStr.AppendLine(" SYUTOKU_YMD, ")
            sqlStr.AppendLine(" SYUTOKU_KIN, ")
            sqlStr.AppendLine(" TAIYO_NENSU, ")
            sqlStr.AppendLine(" HIN_SYU_CD, ")
            sqlStr.AppendLine(" HIN_KBN1, ")
            sqlStr.AppendLine(" HIN_KBN2, ")
            sqlStr.AppendLine(" HIN_KBN3, ")
            sqlStr.AppendLine(" HIN_KBN4, ")
            sqlStr.AppendLine(" HIN_KBN5, ")
            sqlStr.AppendLine(" KAZEI_URICD, ")
            sqlStr.AppendLine(" KAZEI_SIRCD, ")
            sqlStr.AppendLine(" TANA_HOU, ")
            sqlStr.AppendLine(" GENKA_HOU, ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI, ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI, ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI, ")
            sqlStr.AppendLine(" HURI_TNK_NUKI, ")
            sqlStr.AppendLine(" HURI_TNK_KOMI, ")
            sqlStr.AppendLine(" URI_TNK1_NUKI, ")
            sqlStr.AppendLine(" URI_TNK1_KOMI, ")
            sqlStr.AppendLine(" URI_TNK2_NUKI, ")
            sqlStr.AppendLine(" URI_TNK2_KOMI, ")
            sqlStr.AppendLine(" URI_TNK3_NUKI, ")
            sqlStr.AppendLine(" URI_TNK3_KOMI, ")
            sqlStr.AppendLine(" URI_TNK4_NUKI, ")
            sqlStr.AppendLine(" URI_TNK4_KOMI, ")
            sqlStr.AppendLine(" HGEN_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HSIR_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HSIR_TNK_KOMI_RENT, ")
            sqlStr.AppendLine(" HURI_TNK_NUKI_RENT, ")
            sqlStr.AppendLine(" HURI_TNK_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK1_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK1_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK2_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK2_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK3_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK3_KOMI_RENT, ")
            sqlStr.AppendLine(" URI_TNK4_NUKI_RENT, ")
            sqlStr.AppendLine(" URI_TNK4_KOMI_RENT, ")
            sqlStr.AppendLine(" MESSON_TNK_NUKI, ")
            sqlStr.AppendLine(" MESSON_TNK_KOMI, ")
            sqlStr.AppendLine(" ZAIKO_TNK_NUKI, ")
            sqlStr.AppendLine(" TANI_NM, ")
            sqlStr.AppendLine(" TOKSK_CD, ")
            sqlStr.AppendLine(" SIRSK_CD, ")
            sqlStr.AppendLine(" HATU_LOTTO, ")
            sqlStr.AppendLine(" LEAD_TIME, ")
            sqlStr.AppendLine(" HIRI_SUR, ")
            sqlStr.AppendLine(" TANI_JUR, ")
            sqlStr.AppendLine(" JUR_TANI_NM, ")
            sqlStr.AppendLine(" KNG_HSU_FL, ")
            sqlStr.AppendLine(" GAZO_PATH, ")
            sqlStr.AppendLine(" COMMENT, ")
            sqlStr.AppendLine(" SIYO_KBN, ")
            sqlStr.AppendLine(" HINDO, ")
            sqlStr.AppendLine(" BIKOU, ")
            sqlStr.AppendLine(" BIKOU2, ")
            sqlStr.AppendLine(" BIKOU3, ")

            sqlStr.AppendLine(" TRK_YMD, ")
            ' In a delete entry the MNT_YMD column receives the server time, recording when the
            ' deletion happened. Every other kind copies the row's own MNT_YMD.
            If PI_LogKbn = MstDef.defLogFl.Del Then
                sqlStr.AppendLine(" '" & gcnnMain.GetSvrTime & "', ")
            Else
                sqlStr.AppendLine(" MNT_YMD, ")
            End If
            sqlStr.AppendLine(" INPMAN, ")
            sqlStr.AppendLine(" CNTER ")
            sqlStr.AppendLine("FROM M52_HIN ")
            sqlStr.AppendLine("WHERE ")
            sqlStr.AppendLine(" HIN_CD = '" & SqlText(PI_HinCd) & "' AND ")
            sqlStr.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            'SQL文実行
            cErr = m_Com01.RunSql(sqlStr.ToString)
            ' The history table has its own key, so a duplicate or lock conflict here is reported
            ' with the history table named in the message. The calling write then fails and is
            ' rolled back if it owns the transaction.
            If cErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                RtnCode = -100
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                RtnCode = -115
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタ履歴の追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                Exit Try
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 倉庫別商品在庫マスタを倉庫情報を限定して読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_HinCdFr:  検索範囲：開始商品コード
    'PI_HinCdTo:  検索範囲：終了商品コード
    'PI_SoukoCD: 　検索対象の倉庫コード
    'PO_DataList: （戻り値）商品データを返すリスト
    'PO_ErrMsg:  　(OUT)エラーメッセージ
    'Comment   : 倉庫情報の変更時に表示するデータを読み込むのに使います
    '******************************************************************************
    Public Function GetSoukoHin(ByRef PI_HinCdFr As String, _
                                ByRef PI_HinCdTo As String, _
                                ByRef PI_SoukoCd As String, _
                                ByRef PO_DataList As List(Of gtypSoukoHin), _
                                ByRef PO_ErrMsg As String) As Integer

        ' Reads warehouse-product rows for one warehouse and an optional product code range into
        ' PO_DataList, ordered by warehouse and then product. Returns 0, 15 when no rows match,
        ' and -255 on failure.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim wkSoukoHin As New gtypSoukoHin
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "倉庫別商品在庫データを設定するDataSetがNothingです"
                Exit Try
            End If

            ' A warehouse code is required here. Both early exits happen before Clear, so the
            ' caller's list keeps its previous contents on these two errors.
            If PI_SoukoCd = "" Then
                'エラー：倉庫コードは必須
                PO_ErrMsg = "倉庫コードが指定されていません"
                Exit Try
            End If
            PO_DataList.Clear()


            'SQL文を作成
            strSQL = ""
            strSQL = FncMakeSqlReadSoukoHin(PI_HinCdFr, PI_HinCdTo, PI_SoukoCd)

            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                cReadData.Dispose()
                cReadData = Nothing
                Exit Try
            End If

            ' Same reuse pattern as GetHin. SetToStructSoukoHin re-initializes wkSoukoHin for each
            ' row and Add stores a copy, and this structure has no reference fields, so no two
            ' entries share anything.
            For ii As Integer = 0 To cReadData.Tables(0).Rows.Count - 1
                SetToStructSoukoHin(cReadData.Tables(0).Rows(ii), wkSoukoHin)
                PO_DataList.Add(wkSoukoHin)
            Next ii

            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 倉庫別商品在庫マスタをDataSetへ読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_HinCdFr:  検索範囲：開始商品コード
    'PI_HinCdTo:  検索範囲：終了商品コード
    'PI_SoukoCD: 　検索対象の倉庫コード
    'PO_Ds: 商品データを返すDataSet
    'PI_TableNm: PO_Dsへ設定するTable名
    'PO_ErrMsg:  　(OUT)エラーメッセージ
    '******************************************************************************
    Public Function GetSoukoHin(ByRef PI_HinCdFr As String, _
                                ByRef PI_HinCdTo As String, _
                                ByRef PI_SoukoCd As String, _
                                ByRef PO_Ds As DataSet, _
                                ByRef PI_TableNm As String, _
                                ByRef PO_ErrMsg As String) As Integer
        ' DataSet form of the same query. It checks only for a Nothing DataSet, so an empty
        ' PI_SoukoCd is accepted here and simply drops the warehouse filter in
        ' FncMakeSqlReadSoukoHin. The caller owns PO_Ds and is never given a disposed object.
        Dim strSQL As String = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "倉庫別商品在庫データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文を作成
            strSQL = ""
            strSQL = FncMakeSqlReadSoukoHin(PI_HinCdFr, PI_HinCdTo, PI_SoukoCd)

            ' The caller's DataSet receives the rows under PI_TableNm. On 15 it holds no data rows
            ' from this query.
            cErr = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)

            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                Exit Try
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Purpose  : 読み込み用SQL文作成処理（倉庫別商品在庫）
    '******************************************************************************
    Private Function FncMakeSqlReadSoukoHin(ByVal PI_HinCdFr As String, _
                                            ByVal PI_HinCdTo As String, _
                                            ByVal PI_SoukoCd As String) As String
        ' Builds a SELECT of M53_SOUKO_HIN rows with their product and warehouse names. Both joins
        ' are INNER and match on code and company, so a row appears only if its product exists
        ' with the required ZAIKO_YOUHI and its warehouse exists.
        Dim strSQL As String = ""

        strSQL = ""
        strSQL = "SELECT "
        strSQL = strSQL & " ZN.*, "
        strSQL = strSQL & " HN.HIN_NM, HN.HIN_RM, HN.HIN_NM2, "
        strSQL = strSQL & " SO.SOUKO_NM, SO.SOUKO_RM "
        strSQL = strSQL & "FROM "
        strSQL = strSQL & "  M53_SOUKO_HIN AS ZN "
        strSQL = strSQL & " INNER JOIN M52_HIN AS HN ON "
        strSQL = strSQL & "  HN.HIN_CD = ZN.HIN_CD AND "
        strSQL = strSQL & "  HN.KAISYA_CD = ZN.KAISYA_CD "
        ' Only products whose ZAIKO_YOUHI equals enmFindZaikoYouhi.Need qualify. The enum value is
        ' written as its integer.
        strSQL = strSQL & "  AND HN.ZAIKO_YOUHI = " & CType(enmFindZaikoYouhi.Need, Integer) & " "
        strSQL = strSQL & " INNER JOIN M50_SOUKO AS SO ON "
        strSQL = strSQL & "  SO.SOUKO_CD = ZN.SOUKO_CD AND "
        strSQL = strSQL & "  SO.KAISYA_CD = ZN.KAISYA_CD "
        ' As in FncMakeSqlRead, each optional test ends in AND and the company test closes the
        ' chain. With only PI_SoukoCd '01' set, the clause becomes WHERE ZN.SOUKO_CD = '01' AND
        ' ZN.KAISYA_CD = the company code.
        strSQL = strSQL & "WHERE "
        If PI_HinCdFr <> "" Then
            strSQL = strSQL & " ZN.HIN_CD >= '" & SqlText(PI_HinCdFr) & "' AND "
        End If
        If PI_HinCdTo <> "" Then
            strSQL = strSQL & " ZN.HIN_CD <= '" & SqlText(PI_HinCdTo) & "' AND "
        End If
        If PI_SoukoCd <> "" Then
            strSQL = strSQL & "  ZN.SOUKO_CD = '" & SqlText(PI_SoukoCd) & "' AND "
        End If
        strSQL = strSQL & " ZN.KAISYA_CD = '" & gstrKaiCd & "' "

        ' Sorted by warehouse code and then product code, so the rows of one warehouse are listed
        ' together.
        strSQL = strSQL & "ORDER BY ZN.SOUKO_CD, ZN.HIN_CD ASC "

        Return strSQL
    End Function

    '******************************************************************************
    'Purpose: DataRowをStructureへコピーする（倉庫別商品在庫マスタ）
    'Inputs:  source=コピー元DataRow
    'Outputs: dist=コピー先Structure
    '******************************************************************************
    Private Sub SetToStructSoukoHin(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSoukoHin)

        '  INITIALIZE PO_Struct
        PO_Struct.Initialize()

        '倉庫別商品在庫マスタ
        With PI_DataRow
            ' Initialize runs first. ZN.* supplies the warehouse-product columns, including CNTER,
            ' and the two joins supply the product and warehouse names.
            PO_Struct.SOUKO_CD = .Item("SOUKO_CD")
            PO_Struct.HIN_CD = .Item("HIN_CD")
            PO_Struct.SOUKO_NM = .Item("SOUKO_NM")
            PO_Struct.SOUKO_RM = .Item("SOUKO_RM")
            PO_Struct.HIN_NM = .Item("HIN_NM")
            PO_Struct.HIN_RM = .Item("HIN_RM")
            PO_Struct.HIN_NM2 = .Item("HIN_NM2")
            PO_Struct.SAITEI_ZAI = .Item("SAITEI_ZAI")
            PO_Struct.TEKISEI_ZAI = .Item("TEKISEI_ZAI")
            PO_Struct.SAIDAI_ZAI = .Item("SAIDAI_ZAI")
            ' Com06_99toDD converts the stored start date on read, and FncUpdateSoukoHin and
            ' FncInsertSoukoHin apply Com06_DDto99 before writing. The struct therefore carries
            ' the converted form and the table the stored form, and callers must not convert
            ' again.
            PO_Struct.ST_KAZN_YMD = Com06.Com06_99toDD(.Item("ST_KAZN_YMD"))         '表示は和暦に
            PO_Struct.ST_KAZN_SUR = .Item("ST_KAZN_SUR")
            ' CNTER is kept so FncUpdateSoukoHin can compare it through FncLockSoukoHinMyRec.
            PO_Struct.CNTER = .Item("CNTER")

        End With
    End Sub

    '******************************************************************************
    'Function  : 倉庫別商品在庫マスタを更新する
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_UpdStruct: Update後の内容
    'PI_CanCommit: 自関数内でコミット可能ならTrue
    '            : トランザクション中ならFalse
    'PO_ErrMsg: エラーメッセージ
    'PI_UpdRyo: (省略可)更新する対象
    '         : True...最低・適正・最大在庫を更新(初期値)、False...変更しない
    'PI_UpdKaisi: (省略可)
    '           : True...開始日と開始数を更新(初期値)、False...変更しない
    '******************************************************************************
    Public Function FncUpdateSoukoHin(ByRef PI_UpdStruct As gtypSoukoHin, _
                                      ByRef PI_CanCommit As Boolean, _
                                      ByRef PO_ErrMsg As String, _
                                      Optional ByVal PI_UpdRyo As Boolean = True, _
                                      Optional ByVal PI_UpdKaisi As Boolean = True) As Integer
        ' Updates one warehouse-product row under the same lock-and-compare scheme as FncUpdate,
        ' but writes no history and does not run StructCheck. PI_UpdRyo and PI_UpdKaisi select
        ' which column groups change. MNT_YMD, INPMAN and CNTER are always set, so the SET list is
        ' never empty: with both flags False it reads SET MNT_YMD = server time, INPMAN =
        ' gstrInpMan, CNTER = (CNTER + 1).
        Dim DBTran As Boolean = False
        Dim sqlStr As String
        Dim wkRtn As Integer
        Dim RtnCode As Integer = -255
        Dim UpdCnt As Integer
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                DBTran = True
            End If

            '最新のCNTERでロックしてよいかロック＆チェック
            wkRtn = FncLockSoukoHinMyRec(PI_UpdStruct.SOUKO_CD, PI_UpdStruct.HIN_CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock result is passed through unchanged: -100 for a counter mismatch, -150 when
            ' the row is gone, and -255 for a lock conflict or other failure.
            If wkRtn <> 0 Then
                RtnCode = wkRtn
                Exit Try
            End If


            sqlStr = "UPDATE M53_SOUKO_HIN SET "
            ' Each group ends in a comma because the always-present MNT_YMD assignment follows it.
            If PI_UpdRyo = True Then
                sqlStr = sqlStr & " SAITEI_ZAI = " & PI_UpdStruct.SAITEI_ZAI & ", "
                sqlStr = sqlStr & " TEKISEI_ZAI = " & PI_UpdStruct.TEKISEI_ZAI & ", "
                sqlStr = sqlStr & " SAIDAI_ZAI = " & PI_UpdStruct.SAIDAI_ZAI & ", "
            End If

            ' The start date and the quantity at that date change together or not at all.
            If PI_UpdKaisi = True Then
                'Upd...年月日
                sqlStr = sqlStr & " ST_KAZN_YMD = '" & SqlText(Com06.Com06_DDto99(PI_UpdStruct.ST_KAZN_YMD)) & "', "    'UpdのときはＤＢは西暦にしておく
                sqlStr = sqlStr & " ST_KAZN_SUR = " & PI_UpdStruct.ST_KAZN_SUR & ", "
            End If

            ' MNT_YMD always takes the server time here; no struct value is kept.
            sqlStr = sqlStr & " MNT_YMD = '" & gcnnMain.GetSvrTime & "',"
            ' The operator code comes from gstrInpMan, not from the struct, and is not passed
            ' through SqlText.
            sqlStr = sqlStr & " INPMAN = '" & gstrInpMan & "', "
            sqlStr = sqlStr & " CNTER = (CNTER + 1) "         '同時アクセスを考えてUpdate時にサーバーで++する
            sqlStr = sqlStr & "WHERE "
            sqlStr = sqlStr & " SOUKO_CD = '" & SqlText(PI_UpdStruct.SOUKO_CD) & "' AND "
            sqlStr = sqlStr & " HIN_CD = '" & SqlText(PI_UpdStruct.HIN_CD) & "' AND "
            sqlStr = sqlStr & " KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL文実行
            cErr = m_Com01.RunSql(sqlStr, UpdCnt)
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先事業所別残高マスタ　倉庫コード[" & PI_UpdStruct.SOUKO_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                RtnCode = -115
                Exit Try
            End If
            If cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先事業所別残高マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先事業所別残高マスタ　倉庫コード[" & PI_UpdStruct.SOUKO_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                Exit Try
            End If
            ' Exactly one row must change; otherwise the result is -255, rolled back if this call
            ' owns the transaction.
            If UpdCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先事業所別残高マスタ　倉庫コード[" & PI_UpdStruct.SOUKO_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                DBTran = False
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            If RtnCode <> 0 And PI_CanCommit = True Then
                If DBTran = True Then
                    m_Com01.RollBack()
                    DBTran = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 自データの行ロック（倉庫別商品在庫）
    '          : 必要があればCNTERが処理を開始した時点と処理再開時点で
    '          : 異なればエラー
    'Parameter: (IN)PI_SoukoCd  = ロックする行の倉庫コード
    '          : (IN)PI_HinCd   = ロックする行の商品コード
    '          : (OUT)PO_ErrMsg  = エラー時（戻り値<>0時）にエラーMSG内容
    '          : (IN)PI_OldCnter = （省略可）比較対象のCNTER。
    '          :                   PI_OldCnterが指定されていれば
    '          :                   CNTER比較を行い、異なる場合はエラーとする
    '          :                   PI_OldCnterが省略されていた場合は比較は
    '          :                   行わない
    '******************************************************************************
    Public Function FncLockSoukoHinMyRec(ByVal PI_SoukoCd As String, _
                                         ByVal PI_HinCd As String, _
                                         ByRef PO_ErrMsg As String, _
                                         Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Same lock-and-compare as FncLockMyRec, but on M53_SOUKO_HIN and keyed by warehouse code,
        ' product code and company. The return codes are the same: 0, -100 for a counter mismatch,
        ' -150 when the row is gone, and -255 for a lock conflict or other failure. A PI_OldCnter
        ' of -1, which is also the CNTER set by gtypSoukoHin.Initialize, skips the comparison.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文を作成
            strSQL = "SELECT CNTER FROM M53_SOUKO_HIN WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            ' All three key columns are needed to single out one row; the product code alone would
            ' lock the product's rows in every warehouse.
            strSQL = strSQL & " SOUKO_CD = '" & SqlText(PI_SoukoCd) & "' AND "
            strSQL = strSQL & " HIN_CD = '" & SqlText(PI_HinCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)

            ' As in FncLockMyRec, a lock conflict leaves the default -255 and is distinguished
            ' only by its message.
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]、商品コード[" & PI_HinCd & "])"
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.Ok Then
                'cReadDataに結果が入っている

                If PI_OldCnter <> -1 Then
                    'CNTER check
                    If CType(cReadData.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]、商品コード[" & PI_HinCd & "])"
                        RtnCode = -100
                        Exit Try
                    End If
                End If
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]、商品コード[" & PI_HinCd & "])"
                RtnCode = -150
                Exit Try
            Else
                PO_ErrMsg = "得意先事業所別残高マスタのロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]、商品コード[" & PI_HinCd & "])"
                Exit Try
            End If

            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function: GetHin_NotSoukoRegist
    'Desc:     商品マスタから特定の倉庫で使用していない
    '          商品を読み込む
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_SoukoCd:  指定された倉庫コード
    'PI_HinCdFr:  検索範囲：開始商品コード
    'PI_HinCdTo:  検索範囲：終了商品コード
    'PO_HinCd:    引き当てられた商品コード
    'PO_HinRm_Nm2: 引き当てられた商品略名＋商品名2
    'PO_ErrMsg:   (OUT)エラーメッセージ
    '******************************************************************************
    Public Function GetHin_NotSoukoRegist(ByVal PI_SoukoCd As String, _
                                          ByVal PI_HinCdFr As String, _
                                          ByVal PI_HInCdTo As String, _
                                          ByRef PO_HinCd As List(Of String), _
                                          ByRef PO_HinRm_Nm2 As List(Of String), _
                                          ByRef PO_ErrMsg As String) As Integer
        ' Lists the products a warehouse does not carry yet: ZAIKO_YOUHI equal to
        ' enmFindZaikoYouhi.Need, SIYO_KBN 1, inside the optional code range, and absent from
        ' M53_SOUKO_HIN for PI_SoukoCd. Results go into two parallel lists, where index i of both
        ' describes the same product. Returns 0, 15 when none qualify, and -255 on failure.
        Dim strSQL As String = Nothing
        Dim cReadData As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_HinCd Is Nothing Then
                PO_ErrMsg = "商品コードを設定するリストがNothingです"
                Exit Try
            End If
            If PO_HinRm_Nm2 Is Nothing Then
                PO_ErrMsg = "商品略名を設定するリストがNothingです"
                Exit Try
            End If
            PO_HinCd.Clear()
            PO_HinRm_Nm2.Clear()

            strSQL = "SELECT HIN_CD, HIN_RM, HIN_NM2 FROM M52_HIN "
            strSQL = strSQL & "WHERE "
            ' Bounds are tested after Trim, so an all-blank bound counts as absent, but the
            ' untrimmed value is the one written into the SQL.
            If PI_HinCdFr.Trim <> "" Then
                strSQL = strSQL & " HIN_CD >='" & SqlText(PI_HinCdFr) & "' AND "
            End If
            If PI_HInCdTo.Trim <> "" Then
                strSQL = strSQL & " HIN_CD <='" & SqlText(PI_HInCdTo) & "' AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' AND "
            strSQL = strSQL & " ZAIKO_YOUHI = " & CType(enmFindZaikoYouhi.Need, Integer) & " AND "        '在庫要の商品のみ
            strSQL = strSQL & " SIYO_KBN = 1 AND "
            ' NOT IN against the warehouse's own product codes drops anything already registered
            ' there. The subquery is limited to the same company.
            strSQL = strSQL & " HIN_CD NOT IN ("
            strSQL = strSQL & "  SELECT HIN_CD FROM M53_SOUKO_HIN WHERE "
            strSQL = strSQL & "  SOUKO_CD = '" & SqlText(PI_SoukoCd) & "' AND "
            strSQL = strSQL & "  KAISYA_CD = '" & gstrKaiCd & "') "

            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL, cReadData)
            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタ、倉庫別商品在庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                cReadData.Dispose()
                cReadData = Nothing
                Exit Try
            End If

            With cReadData.Tables(0)
                For ii As Integer = 0 To .Rows.Count - 1
                    PO_HinCd.Add(.Rows(ii).Item("HIN_CD"))
                    ' The display text joins HIN_RM and HIN_NM2 with one space; for example RM 'X'
                    ' and NM2 'Y' give 'X Y'.
                    PO_HinRm_Nm2.Add(.Rows(ii).Item("HIN_RM") & " " & .Rows(ii).Item("HIN_NM2"))
                Next
            End With

            cReadData.Dispose()
            cReadData = Nothing

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function  : 倉庫別商品在庫マスタへ追加する
    'Retrun    : 0:正常終了
    '          : <0 エラー
    'PI_AddStruct: Insert内容
    'PI_CanCommit: 自関数内でコミット可能ならTrue
    '            : トランザクション中ならFalse
    'PO_ErrMsg: エラーメッセージ
    '******************************************************************************
    Public Function FncInsertSoukoHin(ByRef PI_AddStruct As gtypSoukoHin, _
                                      ByRef PI_CanCommit As Boolean, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Adds one warehouse-product row from the struct with CNTER 0, both timestamps from the
        ' server clock, and INPMAN from gstrInpMan. No history row is written. Returns 0, -100 for
        ' a duplicate key, -115 for a lock conflict, and -255 otherwise, rolling back only a
        ' transaction it opened itself.
        Dim DBTran As Boolean = False
        Dim sqlStr As String
        Dim RtnCode As Integer = -255
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                DBTran = True
            End If

            'Insertクエリ作成
            sqlStr = ""
            sqlStr = "INSERT INTO M53_SOUKO_HIN ("                  '倉庫別商品
            sqlStr = sqlStr & " KAISYA_CD, "
            sqlStr = sqlStr & " SOUKO_CD, "
            sqlStr = sqlStr & " HIN_CD, "
            sqlStr = sqlStr & " SAITEI_ZAI, "
            sqlStr = sqlStr & " TEKISEI_ZAI, "
            sqlStr = sqlStr & " SAIDAI_ZAI, "
            sqlStr = sqlStr & " ST_KAZN_YMD, "
            sqlStr = sqlStr & " ST_KAZN_SUR, "
            sqlStr = sqlStr & " TRK_YMD, "
            sqlStr = sqlStr & " MNT_YMD, "
            sqlStr = sqlStr & " INPMAN, "
            sqlStr = sqlStr & " CNTER "
            sqlStr = sqlStr & ") VALUES ("
            sqlStr = sqlStr & "'" & gstrKaiCd & "', "
            sqlStr = sqlStr & "'" & SqlText(PI_AddStruct.SOUKO_CD) & "', "
            sqlStr = sqlStr & "'" & SqlText(PI_AddStruct.HIN_CD) & "', "
            sqlStr = sqlStr & PI_AddStruct.SAITEI_ZAI & ", "
            sqlStr = sqlStr & PI_AddStruct.TEKISEI_ZAI & ", "
            sqlStr = sqlStr & PI_AddStruct.SAIDAI_ZAI & ", "
            ' The start date is converted with Com06_DDto99 before quoting, the reverse of the
            ' conversion applied on read.
            sqlStr = sqlStr & "'" & SqlText(Com06.Com06_DDto99(PI_AddStruct.ST_KAZN_YMD)) & "', "
            sqlStr = sqlStr & PI_AddStruct.ST_KAZN_SUR & ", "
            sqlStr = sqlStr & "'" & gcnnMain.GetSvrTime & "', "
            sqlStr = sqlStr & "'" & gcnnMain.GetSvrTime & "', "
            sqlStr = sqlStr & "'" & gstrInpMan & "', "
            ' A new warehouse row starts with CNTER 0, which FncUpdateSoukoHin later raises by 1
            ' on each change.
            sqlStr = sqlStr & "0 "
            sqlStr = sqlStr & ") "

            'SQL文実行
            cErr = m_Com01.RunSql(sqlStr)
            If cErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_AddStruct.SOUKO_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                RtnCode = -100
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_AddStruct.SOUKO_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                RtnCode = -115
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品在庫マスタ　倉庫コード[" & PI_AddStruct.SOUKO_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                DBTran = False
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            If RtnCode <> 0 And PI_CanCommit = True Then
                If DBTran = True Then
                    m_Com01.RollBack()
                    DBTran = False
                End If
            End If
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function: FncInsertSoukoHin
    'Desc:     倉庫別商品在庫マスタへINSERTする（商品コードと倉庫コードのみ設定）
    'Retrun: 0:正常終了
    '          : <0 エラー
    'PI_HinCd: (IN)商品コード
    'PI_SoukoCd: (IN)倉庫コード
    'PI_CanCommit: 自関数内でコミット可能ならTrue
    '            : トランザクション中ならFalse
    'PO_ErrMsg: (OUT)エラーメッセージ
    '******************************************************************************
    Public Function FncInsertSoukoHin(ByRef PI_HinCd As String, ByRef PI_SoukoCd As String, _
                                      ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Convenience form that inserts a row with only the two codes set: all quantities are 0
        ' and the start date is Initialize's empty string passed through Com06_DDto99. Any failure
        ' of the inner call, including its -100 and -115, comes back as -255, though the inner
        ' message is kept in PO_ErrMsg.
        Dim RtnCode As Integer = -255
        Dim wkSoukoHinst As New gtypSoukoHin

        Try
            PO_ErrMsg = ""

            '新規値をセット
            wkSoukoHinst.Initialize()
            wkSoukoHinst.HIN_CD = PI_HinCd
            wkSoukoHinst.SOUKO_CD = PI_SoukoCd

            If FncInsertSoukoHin(wkSoukoHinst, PI_CanCommit, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Function: StructCheck
    'Desc:     登録内容のうち、条件上残すべきでない項目を消す。
    '          UI側などでも削除しているがイレギュラー
    '          な場合に備えて一応の整合性を持たせておく
    '          項目値の妥当性のチェックは行わない
    'Retrun: 0:正常終了
    '          : <0 エラー
    'PI_Struct: 項目を消されるデータが格納されているgtyp
    'PO_ErrMsg: (OUT)エラーメッセージ
    '******************************************************************************
    Public Function StructCheck(ByRef PI_Struct As gtypHin, _
                                ByRef PO_ErrMsg As String) As Integer
        ' Normalizes the struct in place before FncInsert and FncUpdate build their SQL; it is
        ' ByRef, so the caller's copy changes too. It never rejects content. When SYOKEIHI_FL is
        ' 1, ZAIKO_YOUHI is switched to NotNeed; otherwise the nine ledger account fields are
        ' reset to '' or 0 so no NULL reaches the table. Only an exception returns -255.
        Dim RtnCode As Integer = -255
        Try
            PO_ErrMsg = ""
            '諸経費フラグに関連する項目を消す
            If PI_Struct.SYOKEIHI_FL = 1 Then
                ' The two rules run in sequence, so the ZAIKO_YOUHI set here is the value the test
                ' below sees.
                PI_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Else
                'NULL禁止防止のため初期化
                PI_Struct.BUGYO_KARI_KMK = ""
                PI_Struct.BUGYO_KARI_HJO_FL = 0
                PI_Struct.BUGYO_KARI_HJO = ""
                PI_Struct.DAIJIN_KARI_KMK = ""
                PI_Struct.DAIJIN_KARI_HJO_FL = 0
                PI_Struct.DAIJIN_KARI_HJO = ""
                PI_Struct.YAYOI_KARI_KMK = ""
                PI_Struct.YAYOI_KARI_HJO_FL = 0
                PI_Struct.YAYOI_KARI_HJO = ""
            End If

            ' This test compares ZAIKO_YOUHI with the raw value 0 rather than with an enum member.
            If PI_Struct.ZAIKO_YOUHI = 0 Then
                PI_Struct.TUISEKI_FL = FKDef.genmTuisekiFl.NotNeed
            End If

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try
        Return RtnCode
    End Function

    '******************************************************************************
    'Func: FncCheck_HenkZan
    'Desc: 返却残（貸出中）有無チェック
    'Retrun: 0:返却残なし
    '          : 15:返却残あり
    '          : <0 エラー
    'PI_HinCd: 商品コード
    'PO_ErrMsg: (OUT)エラーメッセージ
    'Comment: 使われている商品かどうかを確認する場合に使用します
    '******************************************************************************
    Public Function FncCheck_HenkZan(ByRef PI_HinCd As String, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Returns 15 when a rental product has a positive quantity still on loan, 0 when it has
        ' none. It runs on gcnnMain, not on this instance's connection.
        Dim strSQL As New Text.StringBuilder
        ' A blank or all-space code is refused with -255 before any query is built.
        Dim cErr As Com01Def.Com01Err
        Dim cReadData As DataSet = Nothing
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_HinCd.Trim = "" Then
                PO_ErrMsg = "システムエラー。商品コードを指定してください（返却残（貸出中）有無チェック）"
                Exit Try
            End If

            'SQL文を作成
            strSQL.Length = 0
            ' HENSUM totals the returned quantity per sales line (DATA_NO, MEI_SEQ) for the
            ' company. The outer query sums, per product, each sales line's quantity minus its
            ' returns, counting only lines with a positive quantity whose product type has
            ' HIN_SYU_BNR 101. HAVING keeps the product only when that total is above 0. Example:
            ' lines of 5 and 3 with returns of 5 and 1 give 0 + 2 = 2, so a row comes back.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" SUM(B.SUR - IsNull(HENSUM.SUR, 0)) AS ZAN_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("D12_URI_BD AS B ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine(" (SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS SUR ")
            strSQL.AppendLine("  FROM D13_URI_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ ")
            strSQL.AppendLine(" ) AS HENSUM ON ")
            strSQL.AppendLine(" HENSUM.DATA_NO = B.DATA_NO AND HENSUM.MEI_SEQ = B.MEI_SEQ ")
            ' The product type is taken from the sales line's own HIN_SYU_CD, not from the product
            ' master.
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" B.HIN_CD = '" & SqlText(PI_HinCd) & "' AND ")
            strSQL.AppendLine(" HNS.HIN_SYU_BNR = " & 101 & " AND ") '101:レンタル商品
            strSQL.AppendLine(" B.SUR > 0 AND ")
            strSQL.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY B.HIN_CD ")
            strSQL.AppendLine("HAVING SUM(B.SUR - IsNull(HENSUM.SUR, 0)) > 0")

            cReadData = New DataSet
            cErr = gcnnMain.ExecuteAdapter(strSQL.ToString, cReadData)

            ' Ok means the HAVING row exists, so some quantity is still out, giving 15. Inv means
            ' nothing is outstanding, giving 0. Any other code is a failure with -255.
            If cErr = Com01Def.Com01Err.Ok Then
                RtnCode = 15
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "返却残のチェックに失敗しました(商品コード[" & PI_HinCd & "])"
                Exit Try
            End If

            cReadData.Dispose()

            RtnCode = 0
        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        End Try

        Return RtnCode
    End Function

    '******************************************************************************
    'Func: CheckCd_Lower
    'Desc: 大文字、小文字区別の商品コード読込
    'Retrun: 0:未登録
    '          : -100 >> 大文字・小文字違いで登録済み
    '          : <0 エラー
    'PI_cd: 商品コード
    'PO_ErrMsg: (OUT)エラーメッセージ
    '******************************************************************************
    Public Function CheckCd_Lower(ByVal PI_cd As String, ByRef PO_ErrMsg As String) As Integer
        ' Looks for any product of the company whose code equals PI_cd once both are lower-cased,
        ' with PI_cd trimmed first. Returns 0 when none exists, -100 when one exists but differs
        ' from PI_cd after trimming, and also 0 when the stored code is exactly PI_cd. Example:
        ' stored 'abc1' and input 'ABC1' give -100; input 'abc1' gives 0, leaving the exact
        ' duplicate to the primary-key error in FncInsert.
        Dim strSQL As New Text.StringBuilder
        Dim RtnCode As Integer = -255
        Dim cErr As Com01Def.Com01Err
        Dim cReadData As New DataSet

        Try
            PO_ErrMsg = ""

            'SQL文を作成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT HIN_CD FROM M52_HIN")
            strSQL.AppendLine("WHERE ")
            ' LOWER on both sides makes the match independent of letter case, whatever the
            ' column's own comparison rules.
            strSQL.AppendLine(" LOWER(HIN_CD) = LOWER('" & SqlText(PI_cd.Trim) & "') ")
            strSQL.AppendLine(" AND KAISYA_CD = '" & gstrKaiCd & "' ")

            cReadData = New DataSet
            cErr = m_Com01.ExecuteAdapter(strSQL.ToString, cReadData)

            If cErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' No case-insensitive match means the code is free: 0.
            If cErr = Com01Def.Com01Err.Inv Then
                RtnCode = 0
                Exit Try
            End If

            ' Only the first matching row is compared, trimmed on both sides.
            If CType(cReadData.Tables(0).Rows(0).Item("HIN_CD"), String).Trim <> PI_cd.Trim Then
                RtnCode = -100
                Exit Try
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim msg As String
            Dim st As Diagnostics.StackFrame
            st = New Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
            PO_ErrMsg = msg
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnCode

    End Function

    '******************************************************************************
    'Func: GetUserDefData
    'Desc: 運用マスタから商品マスタの初期値を読み込む
    'PO_TokskDef: (OUT)初期値
    '******************************************************************************
    Private Sub GetUserDefData(ByRef PO_TokskDef As gtypHinDef)
        ' Loads company defaults for new products from C15_UNYO rows whose key contains M52Def and
        ' maps four known keys onto the structure; other keys are ignored. Any failure, including
        ' a value that will not convert to its enum, ends silently with the values set so far. The
        ' caller always gets at least Initialize's fallback values.
        Dim strSQL As New Text.StringBuilder
        Dim cReadData As DataSet = Nothing

        Try
            PO_TokskDef.Initialize()

            strSQL.Length = 0
            strSQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            strSQL.AppendLine("FROM C15_UNYO ")
            ' The LIKE matches the marker anywhere in the key, so the Select Case below decides
            ' which rows are actually used.
            strSQL.AppendLine("WHERE UNYO_KEY LIKE '%M52Def%' AND KAISYA_CD ='" & gstrKaiCd & "' ")

            cReadData = New DataSet
            ' Any result other than Ok, including Inv for no rows, leaves the fallback values
            ' untouched.
            If m_Com01.ExecuteAdapter(strSQL.ToString, cReadData) <> Com01Def.Com01Err.Ok Then
                Exit Try
            End If

            For ii As Integer = 0 To cReadData.Tables(0).Rows.Count - 1
                Select Case CStr(cReadData.Tables(0).Rows(ii).Item("UNYO_KEY"))
                    Case "M52Def_SUR_TANI_NM"
                        PO_TokskDef.SUR_TANI_NM = CStr(cReadData.Tables(0).Rows(ii).Item("UNYO_VAL"))
                    Case "M52Def_KNG_HSU_FL"
                        ' The stored text is converted to the enum through its numeric value, so
                        ' '1' becomes the member whose value is 1.
                        PO_TokskDef.KNG_HSU_FL = CType(cReadData.Tables(0).Rows(ii).Item("UNYO_VAL"), FKDef.genmKngHsuFl)
                    Case "M52Def_TANA_HOU"
                        PO_TokskDef.TANA_HOU = CType(cReadData.Tables(0).Rows(ii).Item("UNYO_VAL"), FKDef.genmTanaHou)
                    Case "M52Def_GENKA_HOU"
                        PO_TokskDef.GENKA_HOU = CType(cReadData.Tables(0).Rows(ii).Item("UNYO_VAL"), FKDef.genmGenkaHou)
                End Select
            Next

        Catch ex As Exception
        Finally
            Try
                If cReadData IsNot Nothing Then
                    cReadData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Sub

    '******************************************************************************
    '商品マスタのユーザー定義初期値
    '******************************************************************************
    Public Structure gtypHinDef
        ''' <summary>
        ''' Company defaults that gtypHin.Initialize(True) copies in: SUR_TANI_NM goes to TANI_NM,
        ''' and the other three go to the gtypHin fields of the same name.
        ''' </summary>
        Public SUR_TANI_NM As String
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        Public TANA_HOU As FKDef.genmTanaHou
        Public GENKA_HOU As FKDef.genmGenkaHou

        ''' <summary>
        ''' Fallback values used when C15_UNYO has no matching key or cannot be read.
        ''' </summary>
        Public Sub Initialize()
            SUR_TANI_NM = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TANA_HOU = FKDef.genmTanaHou.LastSir
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
        End Sub
        '
    End Structure


    '******************************************************************************
    '商品マスタのデータ構造体
    '******************************************************************************
    Public Structure gtypHin
        '商品マスタ
        Public CD As String
        Public KM As String
        Public NM1 As String
        Public NM2 As String
        Public RM As String
        Public JIGYOU_CD As String
        ''' <summary>
        ''' Name fields such as this one are filled from lookups by SetToStruct and are not written
        ''' to M52_HIN.
        ''' </summary>
        Public JIGYOU_RM As String
        Public HIN_BNR_CD1 As String
        Public HIN_BNR_NM1 As String
        Public HIN_BNR_CD2 As String
        Public HIN_BNR_NM2 As String
        Public HIN_BNR_CD3 As String
        Public HIN_BNR_NM3 As String
        ''' <summary>
        ''' StructCheck treats 1 as on: stock management is turned off, and the ledger account
        ''' fields are kept only in that case.
        ''' </summary>
        Public SYOKEIHI_FL As Integer
        Public BUGYO_KARI_KMK As String
        Public BUGYO_KARI_HJO_FL As Integer
        Public BUGYO_KARI_HJO As String
        Public DAIJIN_KARI_KMK As String
        Public DAIJIN_KARI_HJO_FL As Integer
        Public DAIJIN_KARI_HJO As String
        Public YAYOI_KARI_KMK As String
        Public YAYOI_KARI_HJO_FL As Integer
        Public YAYOI_KARI_HJO As String
        Public HAN_BNR_FL As FKDef.genmHanBnrFl
        ''' <summary>
        ''' Forced to NotNeed by StructCheck when SYOKEIHI_FL is 1. When it holds 0, StructCheck
        ''' also forces TUISEKI_FL to NotNeed.
        ''' </summary>
        Public ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Public TUISEKI_FL As FKDef.genmTuisekiFl
        Public KAKERITU_YOUHI As FKDef.genmKakerituYouhi
        Public SYUTOKU_YMD As String
        Public SYUTOKU_KIN As Decimal
        Public TAIYO_NENSU As Integer
        Public HIN_SYU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_KBN1 As String
        Public HIN_KBN2 As String
        Public HIN_KBN3 As String
        Public HIN_KBN4 As String
        Public HIN_KBN5 As String
        Public KAZEI_URICD As String
        Public KAZEI_URIRM As String
        Public KAZEI_SIRCD As String
        Public KAZEI_SIRRM As String
        Public TANA_HOU As FKDef.genmTanaHou
        Public GENKA_HOU As FKDef.genmGenkaHou
        Public HGEN_TNK_NUKI As Decimal
        Public HSIR_TNK_NUKI As Decimal
        Public HSIR_TNK_KOMI As Decimal
        Public HURI_TNK_NUKI As Decimal
        Public HURI_TNK_KOMI As Decimal
        Public URI_TNK1_NUKI As Decimal
        Public URI_TNK1_KOMI As Decimal
        Public URI_TNK2_NUKI As Decimal
        Public URI_TNK2_KOMI As Decimal
        Public URI_TNK3_NUKI As Decimal
        Public URI_TNK3_KOMI As Decimal
        Public URI_TNK4_NUKI As Decimal
        Public URI_TNK4_KOMI As Decimal
        Public HGEN_TNK_NUKI_RENT As Decimal
        Public HSIR_TNK_NUKI_RENT As Decimal
        Public HSIR_TNK_KOMI_RENT As Decimal
        Public HURI_TNK_NUKI_RENT As Decimal
        Public HURI_TNK_KOMI_RENT As Decimal
        Public URI_TNK1_NUKI_RENT As Decimal
        Public URI_TNK1_KOMI_RENT As Decimal
        Public URI_TNK2_NUKI_RENT As Decimal
        Public URI_TNK2_KOMI_RENT As Decimal
        Public URI_TNK3_NUKI_RENT As Decimal
        Public URI_TNK3_KOMI_RENT As Decimal
        Public URI_TNK4_NUKI_RENT As Decimal
        Public URI_TNK4_KOMI_RENT As Decimal
        Public MESSON_TNK_NUKI As Decimal
        Public MESSON_TNK_KOMI As Decimal
        Public ZAIKO_TNK_NUKI As Decimal
        Public TANI_NM As String
        Public TOKSK_CD As String
        Public TOKSK_RM As String
        Public SIRSK_CD As String
        Public SIRSK_RM As String
        Public HATU_LOTTO As Decimal
        Public LEAD_TIME As Integer
        Public HIRI_SUR As Decimal
        Public TANI_JUR As Decimal
        ''' <summary>
        ''' Always "Kg" in this class: Initialize and SetToStruct set it, and the writers store the
        ''' literal.
        ''' </summary>
        Public JUR_TANI_NM As String
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        Public SET_OYAKO_FL As FKDef.genmSetOyakoFl
        Public GAZO_PATH As String
        Public COMMENT As String
        Public SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>
        ''' Read by SetToStruct and copied into history, but not written by FncInsert or FncUpdate.
        ''' </summary>
        Public HINDO As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public BIKOU3 As String

        '***** 以下、複数倉庫登録されている場合 *****
        '倉庫コード（＊配列）
        Public TrkSoukoCd As List(Of String)
        '倉庫略名（＊配列）
        Public TrkSoukoRm As List(Of String)

        ''' <summary>
        ''' Formatted text; when blank, FncInsert uses the server time instead, and FncUpdate never
        ''' changes the stored value.
        ''' </summary>
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        ''' <summary>
        ''' -1 after Initialize. FncUpdate passes it to FncLockMyRec, where -1 disables the counter
        ''' comparison.
        ''' </summary>
        Public CNTER As Integer
        ''' <summary>
        ''' Computed by the read query and never written back.
        ''' </summary>
        Public denCount As Integer
        ''' <summary>
        ''' Initialize sets it to Skip; nothing else in this class reads or writes it.
        ''' </summary>
        Public KousinSiji As MstDef.defKousin

        '******************************************************************************
        'DBに依存しない部分のイニシャライズ処理
        'PI_UserMstDef: (省略可）
        '             : True..ユーザー定義の初期値を設定する
        '             : False（初期値）...すべてのメンバーを初期化する
        '******************************************************************************
        Public Sub Initialize(Optional ByVal PI_UserMstDef As Boolean = False)
            ' Resets every field, including new warehouse lists, so a reused structure never
            ' carries values or list contents from an earlier row. With PI_UserMstDef True it then
            ' overrides TANI_NM, KNG_HSU_FL, TANA_HOU and GENKA_HOU with the company defaults.
            CD = ""
            KM = ""
            NM1 = ""
            NM2 = ""
            RM = ""
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            HIN_BNR_CD1 = ""
            HIN_BNR_NM1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_NM2 = ""
            HIN_BNR_CD3 = ""
            HIN_BNR_NM3 = ""
            SYOKEIHI_FL = 0
            BUGYO_KARI_KMK = ""
            BUGYO_KARI_HJO_FL = 0
            BUGYO_KARI_HJO = ""
            DAIJIN_KARI_KMK = ""
            DAIJIN_KARI_HJO_FL = 0
            DAIJIN_KARI_HJO = ""
            YAYOI_KARI_KMK = ""
            YAYOI_KARI_HJO_FL = 0
            YAYOI_KARI_HJO = ""
            HAN_BNR_FL = FKDef.genmHanBnrFl.Rental
            ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
            TUISEKI_FL = FKDef.genmTuisekiFl.NotNeed
            KAKERITU_YOUHI = FKDef.genmKakerituYouhi.Need
            SYUTOKU_YMD = ""
            SYUTOKU_KIN = 0
            TAIYO_NENSU = 0
            HIN_SYU_CD = ""
            HIN_SYU_RM = ""
            HIN_KBN1 = ""
            HIN_KBN2 = ""
            HIN_KBN3 = ""
            HIN_KBN4 = ""
            HIN_KBN5 = ""
            KAZEI_URICD = ""
            KAZEI_URIRM = ""
            KAZEI_SIRCD = ""
            KAZEI_SIRRM = ""
            TANA_HOU = FKDef.genmTanaHou.ZaikoTnk
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            HGEN_TNK_NUKI = 0
            HSIR_TNK_NUKI = 0
            HSIR_TNK_KOMI = 0
            HURI_TNK_NUKI = 0
            HURI_TNK_KOMI = 0
            URI_TNK1_NUKI = 0
            URI_TNK1_KOMI = 0
            URI_TNK2_NUKI = 0
            URI_TNK2_KOMI = 0
            URI_TNK3_NUKI = 0
            URI_TNK3_KOMI = 0
            URI_TNK4_NUKI = 0
            URI_TNK4_KOMI = 0
            HGEN_TNK_NUKI_RENT = 0
            HSIR_TNK_NUKI_RENT = 0
            HSIR_TNK_KOMI_RENT = 0
            HURI_TNK_NUKI_RENT = 0
            HURI_TNK_KOMI_RENT = 0
            URI_TNK1_NUKI_RENT = 0
            URI_TNK1_KOMI_RENT = 0
            URI_TNK2_NUKI_RENT = 0
            URI_TNK2_KOMI_RENT = 0
            URI_TNK3_NUKI_RENT = 0
            URI_TNK3_KOMI_RENT = 0
            URI_TNK4_NUKI_RENT = 0
            URI_TNK4_KOMI_RENT = 0
            MESSON_TNK_NUKI = 0
            MESSON_TNK_KOMI = 0
            ZAIKO_TNK_NUKI = 0
            TANI_NM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            HATU_LOTTO = 0
            LEAD_TIME = 0
            HIRI_SUR = 0
            TANI_JUR = 0
            JUR_TANI_NM = "Kg"
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi
            GAZO_PATH = ""
            COMMENT = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            HINDO = ""
            BIKOU = ""
            BIKOU2 = ""
            BIKOU3 = ""
            '倉庫コード（＊配列）
            TrkSoukoCd = New List(Of String)
            '倉庫略名（＊配列）
            TrkSoukoRm = New List(Of String)
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' CNTER -1 marks a struct not read from the database.
            CNTER = -1
            denCount = 0
            KousinSiji = MstDef.defKousin.Skip

            If PI_UserMstDef = True Then
                Dim wkHinDef As New gtypHinDef
                ' A temporary CLS_M52_Hin on gcnnMain performs the read, because a structure has
                ' no connection of its own. GetUserDefData is Private but reachable because
                ' gtypHin is nested in the class. The constructor throws if gcnnMain is Nothing,
                ' and that exception leaves Initialize.
                Dim cls As New CLS_M52_Hin(gcnnMain)

                '初期値を設定する
                cls.GetUserDefData(wkHinDef)
                Me.TANI_NM = wkHinDef.SUR_TANI_NM
                Me.KNG_HSU_FL = wkHinDef.KNG_HSU_FL
                Me.TANA_HOU = wkHinDef.TANA_HOU
                Me.GENKA_HOU = wkHinDef.GENKA_HOU

            End If
            '
        End Sub
        '
    End Structure

    ''' <summary>検索条件：諸経費フラグ</summary>
    Public Enum enmFindSyokeihiKbn As Integer
        ''' <summary>
        ''' All (-1) is the "no filter" value that FncMakeSqlRead skips. The other members are
        ''' written into SQL as their integer values, so they must equal the stored flag values.
        ''' </summary>
        All = -1
        Normal = 0          '"通常"
        Syokeihi = 1        '"諸経費"
    End Enum
    '''<summary>検索条件：在庫要否</summary>
    Public Enum enmFindZaikoYouhi As Integer
        ''' <summary>
        ''' Same pattern: All skips the filter, and NotNeed and Need are written as 0 and 1.
        ''' FncMakeSqlReadSoukoHin and GetHin_NotSoukoRegist also use Need's integer value directly.
        ''' </summary>
        All = -1
        NotNeed = 0         '"無し"
        Need = 1            '"有り"
    End Enum
    '''<summary>検索条件：掛率要否</summary>
    Public Enum enmFindKakerituYouhi As Integer
        ''' <summary>
        ''' All skips the filter; the other values are compared as integers with KAKERITU_YOUHI.
        ''' </summary>
        All = -1
        NotNeed = 0         '"無し"
        Need = 1            '"有り"
    End Enum
    '''<summary>検索条件：棚卸評価方法</summary>
    Public Enum enmFindTanaHou As Integer
        ''' <summary>
        ''' Written as integers into the TANA_HOU test, so the values must match what the table
        ''' stores.
        ''' </summary>
        All = -1
        StandardCost = 0         '標準原価法
        LastSir = 1          '最終仕入単価法
        MovingAvg = 2        '移動平均法
        SoukoMovingAvg = 12       '倉庫移動平均法
    End Enum
    '''<summary>検索条件：原価算定方法</summary>
    Public Enum enmFindGenkaHou As Integer
        ''' <summary>
        ''' Same values as enmFindTanaHou, but this enum is used only for the GENKA_HOU filter.
        ''' </summary>
        All = -1
        StandardCost = 0         '標準原価法
        LastSir = 1          '最終仕入単価法
        MovingAvg = 2        '移動平均法
        SoukoMovingAvg = 12       '倉庫移動平均法
    End Enum

    ''' <summary>検索条件定義</summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' Inclusive lower and upper bounds of the product code. Both equal gives an exact match,
        ''' which GetOneHin uses.
        ''' </summary>
        Public Cd1 As String
        Public Cd2 As String
        Public Cd_Not As String
        Public Cd_Like As String
        Public Km_Like As String
        Public Nm_Like As String
        Public Rm_Like As String
        Public JigyouCd As String
        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String
        Public SyokeihiFl As enmFindSyokeihiKbn
        Public BugyoKariKmk As String
        Public BugyoKariHjo As String
        Public DaijinKariKmk As String
        Public DaijinKariHjo As String
        Public YayoiKariKmk As String
        Public YayoiKariHjo As String
        Public ZaikoYouhi As enmFindZaikoYouhi
        Public KakerituYouhi As enmFindKakerituYouhi
        Public HinSyuCd As String
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public TanaHou As enmFindTanaHou
        Public GenkaHou As enmFindGenkaHou
        Public TokskCd As String
        Public SirskCd As String
        Public SiyoKbn As MstDef.defFindSiyoKbn
        ''' <summary>
        ''' Text parsed as a number by SqlNumber when non-empty, so non-numeric text makes the read
        ''' fail.
        ''' </summary>
        Public Hindo As String
        Public bikou As String
        Public bikou2 As String
        Public bikou3 As String
        ''' <summary>
        ''' Typed with the usage-type enum; its All value means no filter.
        ''' </summary>
        Public TuisekiFl As MstDef.defFindSiyoKbn
        ''' <summary>
        ''' Used only when the query includes warehouses (GetHinWithSouko), and parsed as a number.
        ''' </summary>
        Public TrkSouko As String
        '登録年月日(検索範囲)
        Public TrkDate1 As String
        Public TrkDate2 As String
        '更新年月日(検索範囲)
        Public MntDate1 As String
        Public MntDate2 As String
        Public Inpman As String
        ''' <summary>
        ''' -1 disables the counter filter.
        ''' </summary>
        Public Cnter As Integer
        ''' <summary>
        ''' 0 sorts ascending by code; anything else sorts descending.
        ''' </summary>
        Public Junjo As Integer

        Public Sub Initialize()
            ' Sets every filter to its "no filter" value: '' for text, All for enums, -1 for Cnter
            ' and 0 (ascending) for Junjo. A GetHin after this reads the whole company.
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            JigyouCd = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            SyokeihiFl = enmFindSyokeihiKbn.All
            BugyoKariKmk = ""
            BugyoKariHjo = ""
            DaijinKariKmk = ""
            DaijinKariHjo = ""
            YayoiKariKmk = ""
            YayoiKariHjo = ""
            ZaikoYouhi = enmFindZaikoYouhi.All
            KakerituYouhi = enmFindKakerituYouhi.All
            HinSyuCd = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            TanaHou = enmFindTanaHou.All
            GenkaHou = enmFindGenkaHou.All
            TokskCd = ""
            SirskCd = ""
            SiyoKbn = MstDef.defFindSiyoKbn.All
            Hindo = ""
            bikou = ""
            bikou2 = ""
            bikou3 = ""
            TuisekiFl = MstDef.defFindSiyoKbn.All
            TrkSouko = ""

            '登録年月日(検索範囲)
            TrkDate1 = ""
            TrkDate2 = ""
            '更新年月日(検索範囲)
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0
        End Sub
        '
    End Structure

    ''' <summary>倉庫別商品データを読み込む構造体</summary>
    ''' <remarks>倉庫別商品マスタ＋倉庫、商品テーブルより読込</remarks>
    Public Structure gtypSoukoHin
        '倉庫コード
        Public SOUKO_CD As String
        '商品コード
        Public HIN_CD As String
        '倉庫名称
        Public SOUKO_NM As String
        '倉庫略称
        Public SOUKO_RM As String
        '商品名称
        Public HIN_NM As String
        '商品略称
        Public HIN_RM As String
        '商品名称２
        Public HIN_NM2 As String
        '最低在庫
        Public SAITEI_ZAI As Decimal
        '適正在庫
        Public TEKISEI_ZAI As Decimal
        '最大在庫
        Public SAIDAI_ZAI As Decimal
        '開始年月日
        Public ST_KAZN_YMD As String
        '(開始年月日時点)数量
        Public ST_KAZN_SUR As Decimal
        '更新回数
        Public CNTER As Integer

        ''' <summary>
        ''' CNTER -1 means the row was not read, and FncLockSoukoHinMyRec skips the counter
        ''' comparison for it. Empty codes and zero quantities are what the code-only
        ''' FncInsertSoukoHin overload inserts.
        ''' </summary>
        Public Sub Initialize()
            SOUKO_CD = ""
            HIN_CD = ""
            SOUKO_NM = ""
            SOUKO_RM = ""
            HIN_NM = ""
            HIN_RM = ""
            HIN_NM2 = ""
            SAITEI_ZAI = 0
            TEKISEI_ZAI = 0
            SAIDAI_ZAI = 0
            ST_KAZN_YMD = ""
            ST_KAZN_SUR = 0
            CNTER = -1
        End Sub
    End Structure

End Class
