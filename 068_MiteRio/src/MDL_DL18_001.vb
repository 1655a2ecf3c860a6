' Loads and stores the data behind a billing invoice print. For the billing customers listed in
' m_dtPrintOn, it reads customer and company details, plus the posted sales lines and the payment
' lines of one closing date, into tables of the shared m_dsSeq. It then builds the slip list
' m_dtSeqskDen from those tables. After printing, the customers' invoice-issued flag is set in one
' database transaction, either for the same list or for a comma-separated code string. The print
' options live in the Joken structure and are saved to and restored from program settings under
' the key DL19; m_dtPrintOn must hold a SEQSK_CD column before the fetch or the flag update runs.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Windows.Forms
Imports System.Text
Imports System.Data.SqlClient
Module MDL_DL18_001

    ''' <summary>
    ''' Shared by every fetch: it holds SeqInfo, SeqUriage and SeqNyukin, each removed and then
    ''' refilled by its own query on every run.
    ''' </summary>
    Public m_dsSeq As New DataSet
    ''' <summary>
    ''' Input list of billing customers; every query and the list-based flag update read its
    ''' SEQSK_CD column row by row in table order.
    ''' </summary>
    Public m_dtPrintOn As DataTable
    ''' <summary>
    ''' Built by GetData_Seiqsyo_SeqskDen as a fresh table each run, so rows from an earlier run
    ''' never carry over.
    ''' </summary>
    Public m_dtSeqskDen As DataTable
    Public m_dtGokeiSeq As DataTable

    ''' <summary>
    ''' The numbers are written into the SQL as the constant DATA_KBN column (0 for sales, 1 for
    ''' payments) and form part of the slip key in GetData_Seiqsyo_SeqskDen, so they must stay
    ''' distinct.
    ''' </summary>
    Public Enum enmDataKbn
        Uriage = 0
        Nyukin = 1
    End Enum
    Public Enum enmSort
        SeqskCd
        SeqskKm
    End Enum
    ''' <summary>
    ''' Saved as its number under KO_SORT (TokskYmd = 0, YmdToksk = 1), so renumbering would change
    ''' the meaning of already stored settings.
    ''' </summary>
    Public Enum enmKoSort
        TokskYmd
        YmdToksk
    End Enum
    ''' <summary>
    ''' Saved as its number (Nasi = 0, Zero = 1, Space = 2) under SUR_INJI_DEC_ZERO and
    ''' TANKA_INJI_DEC_ZERO, so the order of the members must not change.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi
        Zero
        Space
    End Enum
    ''' <summary>
    ''' Print and filter options for one run. The queries here read WRRenkeiOnly and injiTekiyo
    ''' through m_Joken, while the closing date they filter on comes from gusrFK26_Joken.SimeYmd,
    ''' not from this structure.
    ''' </summary>
    Public Structure Joken
        Public SimeYmd As String
        Public HakkoKbn As enmFk26HakkoKbn
        Public HakkoYmd As String
        Public Sort As enmSort
        Public onlyPreSime As Boolean
        Public WRRenkeiOnly As Boolean
        Public injiNykMei As Boolean
        Public injiTekiyo As Boolean
        Public injiUriGokei As Boolean
        Public injiHakkoYmd As Boolean
        Public injiSeqskAdr As Boolean
        Public injiHinCd As Boolean
        Public injiHinNm2 As Boolean
        Public tokuisakiBetu As Boolean
        Public koSort As enmKoSort
        Public gokeiUriOnly As Boolean
        Public FuyoFukumu As Boolean
        Public Jogai As enmFk26Jogai
        Public SurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public NyukinGrpKbn As String
        Public SeqskCd As String
        Public TokskBnrCd1 As String
        Public TanCd As String
        Public JigyouCd As String
        Public TikuCd As String
        Public chkGoukei As Boolean
        Public injiKubunKisai As Boolean
        ''' <summary>
        ''' Sets the option defaults first, then calls ReadUnyo_Kyoyu, then clears the filter codes.
        ''' ReadUnyo_Kyoyu catches its own exceptions, so the clearing below always runs and every
        ''' run starts with blank codes apart from the office code.
        ''' </summary>
        Public Sub Initialize()
            Me.SimeYmd = ""
            Me.HakkoKbn = enmFk26HakkoKbn.All
            Me.HakkoYmd = ""
            Me.Sort = enmSort.SeqskCd
            Me.onlyPreSime = True
            Me.WRRenkeiOnly = False
            Me.injiNykMei = False
            Me.injiTekiyo = False
            Me.injiUriGokei = False
            Me.injiHakkoYmd = False
            Me.injiSeqskAdr = False
            Me.injiHinCd = True
            Me.injiHinNm2 = True
            Me.tokuisakiBetu = False
            Me.koSort = enmKoSort.TokskYmd
            Me.gokeiUriOnly = False
            Me.FuyoFukumu = False
            Me.Jogai = enmFk26Jogai.None
            Me.SurInjiDecZero = enmInjiDecimalZero.Space
            Me.TankaInjiDecZero = enmInjiDecimalZero.Space
            ' ReadUnyo_Kyoyu writes into m_Joken rather than Me. Jogai and the two decimal-zero
            ' options keep their current value when the stored text does not parse, while the
            ' yes/no options it reaches get a fixed value when nothing is stored.
            ReadUnyo_Kyoyu()
            Me.NyukinGrpKbn = ""
            Me.SeqskCd = ""
            Me.TokskBnrCd1 = ""
            Me.TanCd = ""
            Me.TikuCd = ""
            ' The office code starts as the login office only when the initial-office setting
            ' selects that; otherwise it is blank.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then Me.JigyouCd = gstrInpJigyou Else Me.JigyouCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' The customer information, then the sales and payment lines of the closing date and the
    ''' slips that they make up (m_dtSeqskDen), one step of the progress bar each.
    ''' </summary>
    Public Function GetData_Seiqsyo(ByRef PO_ErrMsg As String) As Integer
        ' Starts as the error code, so every Exit Function below returns RTN_ERR with PO_ErrMsg
        ' saying why; only reaching the end returns RTN_OK.
        GetData_Seiqsyo = RTN_ERR
        Try
            PO_ErrMsg = ""

            'プログレスバー
            m_frmSyori.SetBarValue(4, 0, 0)

            '請求先情報取得
            If GetData_Seiqsyo_SeqInfo(PO_ErrMsg) < 0 Then Exit Function
            ' One of four counts set above: this step plus the three loop passes below, each
            ' followed by one CountUp.
            m_frmSyori.CountUp(0)
            ' DoEvents lets the form handle a click on its cancel button before CancelClicked is
            ' read; without it, the click would only be seen after the whole fetch ends.
            System.Windows.Forms.Application.DoEvents()

            '処理中止ボタンクリック判定
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '売上・入金明細、伝票一覧
            For intStep As Integer = 1 To 3
                ' The order matters: step 3 reads the SeqUriage and SeqNyukin tables that steps 1
                ' and 2 fill. A cancel after any step leaves the tables read so far in m_dsSeq.
                Select Case intStep
                    Case 1
                        If GetData_Seiqsyo_Uriage(PO_ErrMsg) < 0 Then Exit Function
                    Case 2
                        If GetData_Seiqsyo_Nyukin(PO_ErrMsg) < 0 Then Exit Function
                    Case 3
                        GetData_Seiqsyo_SeqskDen()
                End Select
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            '正常終了
            GetData_Seiqsyo = RTN_OK
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with the
            ' module's type name and GetData_Seiqsyo, not the name of the method that threw.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' m_dtSeqskDen: one row per sales or payment slip of SeqUriage / SeqNyukin (billing customer,
    ''' customer and its names, slip date, data kind, slip No, data No), the slips that the
    ''' invoice prints in turn.
    ''' </summary>
    Private Sub GetData_Seiqsyo_SeqskDen()
        m_dtSeqskDen = New DataTable
        For Each strCol As String In {"SEQSK_CD", "TOKSK_CD", "TOKSK_NM1", "TOKSK_NM2", "DEN_YMD"}
            m_dtSeqskDen.Columns.Add(strCol, GetType(String))
        Next
        For Each strCol As String In {"DATA_KBN", "DEN_NO", "DATA_NO"}
            m_dtSeqskDen.Columns.Add(strCol, GetType(Integer))
        Next
        ' Detail rows come one per slip line, so a slip with three lines appears three times. The
        ' key "kind:data No" (for example "0:120") lets only its first row through, and the kind
        ' prefix keeps a sales slip and a payment slip with the same data No apart.
        Dim hsDen As New HashSet(Of String)
        ' Sales are read before payments, so every sales slip precedes every payment slip, each
        ' group in its query's order (slip date ascending, data No descending).
        For Each strTbl As String In {"SeqUriage", "SeqNyukin"}
            For Each dr As DataRow In m_dsSeq.Tables(strTbl).Rows
                If hsDen.Add(CStr(dr("DATA_KBN")) & ":" & CStr(dr("DATA_NO"))) Then
                    ' Values are positional and must follow the column order added above.
                    m_dtSeqskDen.Rows.Add(dr("SEQSK_CD"), dr("TOKSK_CD"), dr("TOKSK_NM1"), dr("TOKSK_NM2"), dr("DEN_YMD"), dr("DATA_KBN"), dr("DEN_NO"), dr("DATA_NO"))
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Reads one row per listed billing customer with its address, the company's own name and
    ''' address, the customer's bank account, the sales rep's name, and the print text of the rep's
    ''' office, which is found through the rep's section.
    ''' </summary>
    Private Function GetData_Seiqsyo_SeqInfo(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder

        GetData_Seiqsyo_SeqInfo = RTN_ERR
        Try
            PO_ErrMsg = ""

            'SQL文の編成 
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SQ.TOKSK_CD AS SEQSK_CD, ")
            strSQL.AppendLine(" SQ.TOKSK_NM1 AS SEQSK_NM1, ")
            strSQL.AppendLine(" SQ.TOKSK_NM2 AS SEQSK_NM2, ")
            strSQL.AppendLine(" SQ.KEISYO_NM AS SEQSK_KEISYO_NM, ")
            strSQL.AppendLine(" SQ.POST_NO AS SEQSK_POST_NO, ")
            strSQL.AppendLine(" SQ.ADR1 AS SEQSK_ADR1, ")
            strSQL.AppendLine(" SQ.ADR2 AS SEQSK_ADR2, ")
            strSQL.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            strSQL.AppendLine(" CO.POST_NO AS KAISYA_POST_NO, ")
            strSQL.AppendLine(" CO.ADR1 AS KAISYA_ADR1, ")
            strSQL.AppendLine(" CO.ADR2 AS KAISYA_ADR2, ")
            strSQL.AppendLine(" CO.TELNO AS KAISYA_TELNO, ")
            strSQL.AppendLine(" CO.FAXNO AS KAISYA_FAXNO, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NO, '') AS KOZA_NO, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_SYU, '') AS KOZA_SYU, ")
            strSQL.AppendLine(" IsNull(JG_TN.PRINT_MOJI1, '') AS PRINT_MOJI1, ")      '	営業所　印字文字１
            strSQL.AppendLine(" IsNull(JG_TN.PRINT_MOJI2, '') AS PRINT_MOJI2, ")      '	営業所　印字文字２
            strSQL.AppendLine(" IsNull(JG_TN.PRINT_MOJI3, '') AS PRINT_MOJI3, ")      '	営業所　印字文字３
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM ")                '	担当者名

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M32_TOKSK AS SQ ")
            ' Bank account, rep, section and office are LEFT JOINs with IsNull defaults, so a
            ' missing one yields blank text rather than dropping the customer. The company join is
            ' INNER, so without a company row no customer is returned.
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = SQ.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = SQ.EIG_TNT_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG_TN ON JG_TN.JIGYOU_CD = BK.JIGYOU_CD AND JG_TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            Dim strWk As String = ""
            ' Joins the codes into a quoted IN list, doubling each single quote: codes A and O'K
            ' become IN ('A','O''K'). With no rows the list is IN (''), which matches only an
            ' empty code.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strWk &= Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                Else
                    strWk &= "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                End If
            Next
            strSQL.AppendLine(" (SQ.TOKSK_CD IN ('" & strWk & "')) AND  ")

            ' Keeps only customers whose WR_USER_NAME is neither empty nor '9'; a NULL value fails
            ' both comparisons in SQL and is left out as well.
            If m_Joken.WRRenkeiOnly Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            strSQL.AppendLine(" SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY SQ.TOKSK_CD ASC ")

            '請求先データテーブル作成
            Try
                ' DataTableCollection.Remove throws when the table is not there yet, as on the
                ' first run; the empty Catch turns this into a remove-if-present.
                m_dsSeq.Tables.Remove("SeqInfo")
            Catch ex As Exception
                'no operation
            End Try

            ' Here any result other than Ok counts as a failure, while the two detail fetches
            ' treat only a negative result as one.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqInfo") <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "請求先情報等のデータ読み込みに失敗しました"
                Exit Function
            End If

            '正常終了
            GetData_Seiqsyo_SeqInfo = RTN_OK
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' Reads one row per sales line for the listed billing customers and the closing date. Each row
    ''' carries the slip header, the customer and delivery addresses, the item and its print name
    ''' for that customer, the tax class name and the order line number.
    ''' </summary>
    Private Function GetData_Seiqsyo_Uriage(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder

        GetData_Seiqsyo_Uriage = RTN_ERR
        Try
            PO_ErrMsg = ""

            'SQL文の編成 
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            ' The enum converts to its number, so every row gets the constant 0 in DATA_KBN.
            strSQL.AppendLine(CStr(enmDataKbn.Uriage) & " AS DATA_KBN, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            ' Customer names come from the slip header here, while the payment query takes them
            ' from the customer master.
            strSQL.AppendLine(" H.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            strSQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            strSQL.AppendLine(" H.NOUNYU_NM1, ")
            strSQL.AppendLine(" H.NOUNYU_NM2, ")
            strSQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO, ")
            strSQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
            strSQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
            strSQL.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
            strSQL.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
            strSQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            strSQL.AppendLine(" H.TEKI_NM1, ")
            strSQL.AppendLine(" H.TEKI_NM2, ")
            strSQL.AppendLine(" H.TAX_PROC_FL, ")
            strSQL.AppendLine(" H.BUSYO_NM, ")
            strSQL.AppendLine(" H.KENMEI, ")
            strSQL.AppendLine(" B.JYU_NO, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" B.IRI_SUR, ")
            strSQL.AppendLine(" B.CASE_SUR, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            ' 請求書（DL18）の明細・税率別合計が読む列
            strSQL.AppendLine(" B.BIKOU2, B.KAZEI_CD, B.ZEIRIT, H.KIKAN, IsNull(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" IsNull(JB.LINE_NO, '') AS JYU_LINE_NO, ")
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' SQ is joined only so the WR filter below can test the billing customer's
            ' WR_USER_NAME.
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON HS.HIN_SYU_CD = B.HIN_SYU_CD AND HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Only tax class rows with ZEIBUN 1 are joined; any other match leaves KAZEI_RM blank.
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & CStr(1) & " ")
            strSQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The print name row is matched on both the slip's customer and the item, so a
            ' customer without its own entry for that item gets blank OUTHIN columns.
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            '受注連番追加
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            Dim strWk As String = ""
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strWk &= Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                Else
                    strWk &= "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                End If
            Next
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & strWk & "')) AND  ")

            If m_Joken.WRRenkeiOnly Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            ' Only slips with KEIJO_FL 1 are read.
            strSQL.AppendLine(" H.KEIJO_FL = " & CStr(1) & " AND ")
            ' The closing date comes from gusrFK26_Joken after conversion by Com06_DDto99 and must
            ' equal SIME_YMD exactly.
            strSQL.AppendLine(" H.SIME_YMD = '" & CStr(Com06_DDto99(gusrFK26_Joken.SimeYmd)) & "' AND ")
            ' DN is a LEFT JOIN, but testing DN.GENKAKE_FL in WHERE drops lines with no matching
            ' slip category, because their flag is NULL. With injiTekiyo set, lines whose DENKU_CD
            ' is '590' are kept even when the flag is not 1.
            If m_Joken.injiTekiyo Then
                strSQL.AppendLine(" (DN.GENKAKE_FL = " & CStr(1) & " OR B.DENKU_CD = '590') AND ")
            Else
                strSQL.AppendLine(" DN.GENKAKE_FL = " & CStr(1) & " AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            ' Example: two slips of the same date with data No 120 and 118 come out as all lines
            ' of 120 first, then all lines of 118, each in line No order.
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ")

            Try
                m_dsSeq.Tables.Remove("SeqUriage")
            Catch ex As Exception
                'no operation
            End Try

            '売上データ読込テーブル作成
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqUriage") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If
            '正常終了
            GetData_Seiqsyo_Uriage = RTN_OK
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' Reads one row per payment line for the listed billing customers and the closing date, with
    ''' the account name and the slip category name. The rows share the slip columns of the sales
    ''' query, so the slip list can read both tables the same way.
    ''' </summary>
    Private Function GetData_Seiqsyo_Nyukin(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder

        GetData_Seiqsyo_Nyukin = RTN_ERR
        Try
            PO_ErrMsg = ""

            'SQL文の編成 
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            ' Every row gets the constant 1 in DATA_KBN.
            strSQL.AppendLine(CStr(enmDataKbn.Nyukin) & " AS DATA_KBN, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" TK.TOKSK_NM1, ")
            strSQL.AppendLine(" TK.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            strSQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            strSQL.AppendLine(" B.MEI_SEQ, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.KOZA_CD, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.ZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM ")

            strSQL.AppendLine("FROM ")
            ' Unlike the sales query there is no KEIJO_FL test, and the category flag below is
            ' required whatever injiTekiyo says.
            strSQL.AppendLine(" D71_NYUKN_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            Dim strWk As String = ""
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strWk &= Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                Else
                    strWk &= "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                End If
            Next
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & strWk & "')) AND  ")

            If m_Joken.WRRenkeiOnly Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            strSQL.AppendLine(" H.SIME_YMD = '" & CStr(Com06_DDto99(gusrFK26_Joken.SimeYmd)) & "' AND ")
            ' As with sales, a payment line with no matching category row is dropped, since its
            ' flag is NULL.
            strSQL.AppendLine(" DN.GENKAKE_FL = " & CStr(1) & " AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ")

            Try
                m_dsSeq.Tables.Remove("SeqNyukin")
            Catch ex As Exception
                'no operation
            End Try

            '入金データ読込テーブル作成
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqNyukin") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Function
            End If
            '正常終了
            GetData_Seiqsyo_Nyukin = RTN_OK
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' Sets SEIQ_FL to 1 for each billing customer in m_dtPrintOn inside one transaction. For each
    ''' code it first reads CNTER, then runs the update; the first failure ends the loop, and the
    ''' Finally block rolls back every update made so far.
    ''' </summary>
    Public Function UpdateFl_SEIQ_FL(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim udtError As Com01Def.Com01Err
        Dim blnBeginTrans As Boolean = False

        UpdateFl_SEIQ_FL = RTN_ERR
        Try
            PO_ErrMsg = ""

            'トランザクション開始
            udtError = gcnnMain.BeginTrans()
            If udtError <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Records that RollBack is needed if anything below fails.
            blnBeginTrans = True

            '処理フラグ更新
            Dim dsWk As DataSet
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                Dim strTokskCd As String = CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD"))
                strSQL.Length = 0
                ' This read runs before each update; its result code, not its data, decides
                ' whether the update goes ahead.
                strSQL.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & Replace(strTokskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                dsWk = New DataSet
                udtError = gcnnMain.ExecuteAdapter(strSQL.ToString, dsWk)
                ' Ok goes on to the update; LockErr, Inv and any other code each end the run with
                ' the customer code in the message.
                Select Case udtError
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & strTokskCd & "）"
                        Exit Function
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & strTokskCd & "）"
                        Exit Function
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（得意先コード= " & strTokskCd & "）"
                        Exit Function
                End Select
                dsWk.Dispose()
                dsWk = Nothing

                strSQL.Length = 0
                strSQL.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & Replace(strTokskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                udtError = gcnnMain.RunSql(strSQL.ToString)
                If udtError <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    Exit Function
                End If
            Next

            'コミット
            gcnnMain.Commit()
            ' Cleared only after Commit returns. The result of Commit is not checked, and if
            ' Commit throws, the Catch runs with this flag still True, so the Finally rolls back.
            blnBeginTrans = False

            UpdateFl_SEIQ_FL = RTN_OK
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            'トランザクション開始判定
            If UpdateFl_SEIQ_FL <> RTN_OK And blnBeginTrans = True Then
                ' Reached when the function's own return value is not RTN_OK after BeginTrans
                ' succeeded. This includes early exits, since Exit Function inside Try still runs
                ' Finally.
                gcnnMain.RollBack()
                blnBeginTrans = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same steps and rollback rules as UpdateFl_SEIQ_FL, but the customer codes come from
    ''' PI_SeqskCd split on commas instead of from m_dtPrintOn.
    ''' </summary>
    Public Function UpdateFl_SEIQ_FL_WRUpload(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim udtError As Com01Def.Com01Err
        Dim blnBeginTrans As Boolean = False

        UpdateFl_SEIQ_FL_WRUpload = RTN_ERR
        Try
            PO_ErrMsg = ""

            'トランザクション開始
            udtError = gcnnMain.BeginTrans()
            If udtError <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnBeginTrans = True

            '処理フラグ更新
            Dim dsWk As DataSet
            ' Split keeps spaces and empty parts: "A, B" gives the codes "A" and " B", and an
            ' empty string gives one empty code. Each is passed to the read and the update as it
            ' stands.
            Dim arWk() As String = Split(PI_SeqskCd, ",")
            For i As Integer = 0 To arWk.Length - 1
                Dim strTokskCd As String = arWk(i)
                strSQL.Length = 0
                strSQL.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & Replace(strTokskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                dsWk = New DataSet
                udtError = gcnnMain.ExecuteAdapter(strSQL.ToString, dsWk)
                Select Case udtError
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & strTokskCd & "）"
                        Exit Function
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & strTokskCd & "）"
                        Exit Function
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（得意先コード= " & strTokskCd & "）"
                        Exit Function
                End Select
                dsWk.Dispose()
                dsWk = Nothing

                strSQL.Length = 0
                strSQL.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & Replace(strTokskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                udtError = gcnnMain.RunSql(strSQL.ToString)
                If udtError <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    Exit Function
                End If
            Next

            'コミット
            gcnnMain.Commit()
            blnBeginTrans = False

            UpdateFl_SEIQ_FL_WRUpload = RTN_OK
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            'トランザクション開始判定
            If UpdateFl_SEIQ_FL_WRUpload <> RTN_OK And blnBeginTrans = True Then
                gcnnMain.RollBack()
                blnBeginTrans = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the saved print options from the DL19 settings into m_Joken, one key at a time.
    ''' strErrMsg is filled by each call but never read, so a failed read only leaves the option at
    ''' the value the rules below give it.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim strErrMsg As String = ""
        Try
            Dim strTmp As String = ""

            ' The yes/no options become True only for "1"; anything else, including a missing
            ' value, gives False.
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_NYK_MEI", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.injiNykMei = True
            Else
                m_Joken.injiNykMei = False
            End If
            ' strTmp is cleared before each read, so a read that leaves it untouched does not
            ' reuse the previous key's value.
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_TEKIYO", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.injiTekiyo = True
            Else
                m_Joken.injiTekiyo = False
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_URI_GOKEI", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.injiUriGokei = True
            Else
                m_Joken.injiUriGokei = False
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_HAKKO_YMD", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.injiHakkoYmd = True
            Else
                m_Joken.injiHakkoYmd = False
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_SEQSK_ADR", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.injiSeqskAdr = True
            Else
                m_Joken.injiSeqskAdr = False
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_HIN_CD", strTmp, strErrMsg)
            ' These two options default the other way: only "0" turns them off, so a missing value
            ' keeps the item code and second name printed.
            If strTmp = "0" Then
                m_Joken.injiHinCd = False
            Else
                m_Joken.injiHinCd = True
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "INJI_HIN_NM2", strTmp, strErrMsg)
            If strTmp = "0" Then
                m_Joken.injiHinNm2 = False
            Else
                m_Joken.injiHinNm2 = True
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "TOKUISAKI_BETU", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.tokuisakiBetu = True
            Else
                m_Joken.tokuisakiBetu = False
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "KO_SORT", strTmp, strErrMsg)
            ' Blank gives TokskYmd; otherwise the number is cast without a range check, so "1"
            ' gives YmdToksk. A text that is not a number throws, and the outer Catch then skips
            ' every option read after this one.
            If strTmp = "" Then
                m_Joken.koSort = enmKoSort.TokskYmd
            Else
                m_Joken.koSort = CType(CInt(strTmp), enmKoSort)
            End If
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "GOKEI_URI_ONLY", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.gokeiUriOnly = True
            Else
                m_Joken.gokeiUriOnly = False
            End If
            'ver1.12
            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "FUYO_FUKUMU", strTmp, strErrMsg)
            If strTmp = "1" Then
                m_Joken.FuyoFukumu = True
            Else
                m_Joken.FuyoFukumu = False
            End If

            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "JOGAI", strTmp, strErrMsg)
            ' A value that does not parse, including blank, throws inside this inner Try and
            ' leaves Jogai as it was. A number outside the enum is kept, since CType does not
            ' check the range.
            Try
                Dim intWk As Integer = 0
                intWk = Integer.Parse(strTmp)
                m_Joken.Jogai = CType(intWk, enmFk26Jogai)
            Catch ex As Exception
            End Try

            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "SUR_INJI_DEC_ZERO", strTmp, strErrMsg)
            Try
                ' CInt("") throws, so a missing value leaves the option unchanged; "1" gives Zero.
                m_Joken.SurInjiDecZero = CType(CInt(strTmp), enmInjiDecimalZero)
            Catch ex As Exception
            End Try

            strTmp = ""
            Call FK01_GetUnyoInfoOne("DL19", "", "TANKA_INJI_DEC_ZERO", strTmp, strErrMsg)
            Try
                m_Joken.TankaInjiDecZero = CType(CInt(strTmp), enmInjiDecimalZero)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            '特に何もしない
        End Try
    End Sub
    ''' <summary>
    ''' Saves the options in m_Joken under the same DL19 keys that ReadUnyo_Kyoyu reads. Yes/no
    ''' options are stored as "1" or "0" and enums as their numbers, so a save followed by a read
    ''' gives back the same values.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim strErrMsg As String = ""
        Try
            ' Keys are written in turn. An exception stops the remaining writes and is ignored, so
            ' options written before it stay saved while the rest keep their old stored values.
            If m_Joken.injiNykMei Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_NYK_MEI", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_NYK_MEI", "0", strErrMsg)
            End If
            If m_Joken.injiTekiyo Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_TEKIYO", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_TEKIYO", "0", strErrMsg)
            End If
            If m_Joken.injiUriGokei Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_URI_GOKEI", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_URI_GOKEI", "0", strErrMsg)
            End If
            If m_Joken.injiHakkoYmd Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_HAKKO_YMD", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_HAKKO_YMD", "0", strErrMsg)
            End If
            If m_Joken.injiSeqskAdr Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_SEQSK_ADR", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_SEQSK_ADR", "0", strErrMsg)
            End If
            If m_Joken.injiHinCd Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_HIN_CD", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_HIN_CD", "0", strErrMsg)
            End If
            If m_Joken.injiHinNm2 Then
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_HIN_NM2", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "INJI_HIN_NM2", "0", strErrMsg)
            End If
            If m_Joken.tokuisakiBetu Then
                Call FK01_WriteUnyoInfo("DL19", "", "TOKUISAKI_BETU", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "TOKUISAKI_BETU", "0", strErrMsg)
            End If
            ' CStr of an enum gives its number, for example "1" for YmdToksk, which ReadUnyo_Kyoyu
            ' converts back with CInt.
            Call FK01_WriteUnyoInfo("DL19", "", "KO_SORT", CStr(m_Joken.koSort), strErrMsg)
            If m_Joken.gokeiUriOnly Then
                Call FK01_WriteUnyoInfo("DL19", "", "GOKEI_URI_ONLY", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "GOKEI_URI_ONLY", "0", strErrMsg)
            End If
            'ver1.12
            If m_Joken.FuyoFukumu Then
                Call FK01_WriteUnyoInfo("DL19", "", "FUYO_FUKUMU", "1", strErrMsg)
            Else
                Call FK01_WriteUnyoInfo("DL19", "", "FUYO_FUKUMU", "0", strErrMsg)
            End If

            ' Written as a number so that Integer.Parse in ReadUnyo_Kyoyu can read it back.
            Call FK01_WriteUnyoInfo("DL19", "", "JOGAI", CStr(m_Joken.Jogai), strErrMsg)

            Call FK01_WriteUnyoInfo("DL19", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrMsg)

            Call FK01_WriteUnyoInfo("DL19", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErrMsg)

        Catch ex As Exception
            '特に何もしない
        End Try
    End Sub

End Module
