' Reads the sales journal work table for Yayoi output, one aggregated row per slip line, and
' appends the rows to the shared array g_UriSiwake. A single SQL statement sums the work rows that
' share all descriptive columns and joins the Yayoi settings for the company and the tax-rate
' header. The loop then marks each row's position within its slip, fills the record fields from
' the settings, applies reverse-entry handling and reports progress through the parent form.
' Repeated calls append to the same array, so red and black reads end up in one array. The step
' state m_Step_ReadWk supplies the progress base and is advanced after every call.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Text
Imports GrapeCity.Win.Editors

Partial Module MDL_F21_001

    ''' <summary>
    ''' Position codes stored in SIKIBETU_FL, one per record, telling where the record sits among
    ''' the records of one DATA_NO group.
    ''' </summary>
    Private Const C_SIKIBETU_FL_FIRST As String = "2110"   ' 先頭行
    Private Const C_SIKIBETU_FL_MIDDLE As String = "2100"   ' 中間行
    Private Const C_SIKIBETU_FL_LAST As String = "2101"   ' 最終行
    Private Const C_SIKIBETU_FL_ALONE As String = "2111"   ' 先頭かつ最終行(１行のみ)
    ''' <summary>
    ''' 仕訳ワーク(弥生・売上)
    ''' </summary>
    Public g_UriSiwake() As gtypSiwakeRec

    ''' <summary>
    ''' ステップ情報(弥生・売上)
    ''' </summary>
    Private m_Step_ReadWk As typStepInfo

    ''' <summary>
    ''' 弥生・売上摘要区分
    ''' </summary>
    Public g_nUriTekiyou As genmTekiyou


    ''' <summary>
    ''' 弥生仕訳ワーク読込(売上・1伝票毎明細行集約)
    ''' </summary>
    ''' <param name="PI_frmSyori">親フォーム</param>
    ''' <param name="PI_IsAkaTenki">True=赤伝表示, False=黒伝表示</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外エラー</returns>
    ''' <remarks>黒伝表示分を読む場合は、ここに赤黒両方入れること
    ''' </remarks>
    Private Function ReadWkData_Uri_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const FCT_NAME As String = "ReadWkData_Uri_1_Denpyo"

        ' Stays -255 unless a later step assigns it, so a failed read or an exception returns
        ' -255. A cancel returns -100 and success returns 0.
        Dim rtn As Integer = -255
        Dim clsErrInfo As Com01Def.Com01Err  'エラー情報格納構造体
        Dim SQL As New StringBuilder
        Dim dsWk As DataSet = Nothing
        Dim MaxGyo As Integer
        Dim nLineCnt As Integer
        Dim i As Integer
        Dim bTopFlg As Boolean
        ' Holds the slip-level values of the group now being written, so every record of that
        ' group takes them from one place.
        Dim typPrevKey As New typGrpKey

        Try
            PO_ErrMsg = ""

            '--------------------------------------------------
            ' 読込SQL
            '--------------------------------------------------
            ' 仕訳ワーク読込
            SQL.Length = 0
            ' The inner query sums the amounts of the work lines that agree on every listed
            ' column. The outer query drops groups whose totals are all zero.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" WK.* ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" (")
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" SW.DATA_NO, ")
            SQL.AppendLine(" SW.DEN_YMD, ")
            SQL.AppendLine(" SW.TEKI_NM1, ")
            SQL.AppendLine(" SW.TEKI_NM2, ")
            SQL.AppendLine(" SW.DEN_NO, ")
            SQL.AppendLine(" SW.TOKSK_CD, ")
            SQL.AppendLine(" SW.TAX_PROC_FL, ")
            SQL.AppendLine(" SW.M32_YAYOI_HJO, ")
            SQL.AppendLine(" SW.M28_YAYOI_BMN, ")
            SQL.AppendLine(" SW.DENKU_CD, ")
            SQL.AppendLine(" SW.DENKU_RM, ")
            SQL.AppendLine(" SW.ZEIDEN_FL, ")
            SQL.AppendLine(" SW.GENKAKE_FL, ")
            SQL.AppendLine(" SW.SUR_FUGO, ")
            SQL.AppendLine(" SW.TANKA_FUGO, ")
            SQL.AppendLine(" SW.KNG_FUGO, ")
            SQL.AppendLine(" SW.KAZEI_CD, ")
            SQL.AppendLine(" SW.ZEIRIT, ")
            SQL.AppendLine(" SW.KARI_KMK, ")
            SQL.AppendLine(" SW.KASI_KMK, ")
            SQL.AppendLine(" SW.KASI_HJO, ")
            ' The tax header is left-joined, so a tax code with no header row yields NULL, which
            ' is turned into rate category 0 here.
            SQL.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ") '税率区分(旧M21_ZEIRIT.ZEIRIT_KBN)
            SQL.AppendLine(" YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, ")
            SQL.AppendLine(" YSM.KARI_HJO AS C81_KARI_HJO, ")
            SQL.AppendLine(" YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, ")
            SQL.AppendLine(" YSM.KARI_BMN AS C81_KARI_BMN, ")
            SQL.AppendLine(" YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, ")
            SQL.AppendLine(" YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, ")
            SQL.AppendLine(" YSM.KASI_BMN AS C81_KASI_BMN, ")
            SQL.AppendLine(" YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, ")
            SQL.AppendLine(" YSM.TEKIYOU AS C81_TEKIYOU, ")
            SQL.AppendLine(" YSM.TORI_TYPE AS C81_TORI_TYPE, ")
            SQL.AppendLine(" YSM.SEISEIMOTO AS C81_SEISEIMOTO, ")
            SQL.AppendLine(" YSM.MEMO AS C81_MEMO, ")
            SQL.AppendLine(" YSM.FUSEN1 AS C81_FUSEN1, ")
            SQL.AppendLine(" YSM.FUSEN2 AS C81_FUSEN2, ")
            SQL.AppendLine(" YSM.TYOUSEI AS C81_TYOUSEI, ")
            SQL.AppendLine(" YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, ")
            SQL.AppendLine(" YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, ")
            ' The lowest line number of each group is kept only so the result can be sorted in the
            ' slip's original line order.
            SQL.AppendLine(" MIN(SW.LINE_NO) AS MIN_LINE_NO, ")
            ' For the red pass every summed amount is negated, so the reversing entries carry the
            ' opposite sign of the rows they cancel.
            If PI_IsAkaTenki Then
                SQL.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                SQL.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                SQL.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                SQL.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                SQL.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                SQL.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                SQL.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                SQL.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                SQL.AppendLine(" SUM(SW.KIN) AS KIN, ")
                SQL.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                SQL.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                SQL.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                SQL.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                SQL.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                SQL.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                SQL.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" WF21_SIWAKE_URI AS SW ")
            SQL.AppendLine(" INNER JOIN C81_YAYOI AS YSM ON ")
            SQL.AppendLine("  (SW.DENKU_CD = YSM.DENKU_CD AND ")
            ' Single quotes in the company code are doubled before concatenation, so the literal
            ' stays well formed.
            SQL.AppendLine("   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND ")
            SQL.AppendLine("   YSM.TENKI_KBN = " & FKDef.genmTenkiKbn.Denpyo & ") ")
            SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            SQL.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
            ' Tax lines are left out when the tax processing flag is either of the two listed
            ' outer-tax modes. Other tax-processing modes keep their tax lines.
            SQL.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND ")
            ' The red pass takes every row whose DATA_KBN is not Tenki. The black pass takes only
            ' the Tenki rows.
            If PI_IsAkaTenki Then
                SQL.AppendLine(" SW.DATA_KBN <> " & enmDataKbn.Tenki & " ")
            Else
                SQL.AppendLine(" SW.DATA_KBN = " & enmDataKbn.Tenki & " ")
            End If
            ' This list must match the non-aggregate columns of the SELECT above one for one, or
            ' SQL Server rejects the query.
            SQL.AppendLine("GROUP BY ")
            SQL.AppendLine(" SW.DATA_NO, ")
            SQL.AppendLine(" SW.DEN_YMD, ")
            SQL.AppendLine(" SW.TEKI_NM1, ")
            SQL.AppendLine(" SW.TEKI_NM2, ")
            SQL.AppendLine(" SW.DEN_NO, ")
            SQL.AppendLine(" SW.TOKSK_CD, ")
            SQL.AppendLine(" SW.TAX_PROC_FL, ")
            SQL.AppendLine(" SW.M32_YAYOI_HJO, ")
            SQL.AppendLine(" SW.M28_YAYOI_BMN, ")
            SQL.AppendLine(" SW.DENKU_CD, ")
            SQL.AppendLine(" SW.DENKU_RM, ")
            SQL.AppendLine(" SW.ZEIDEN_FL, ")
            SQL.AppendLine(" SW.GENKAKE_FL, ")
            SQL.AppendLine(" SW.SUR_FUGO, ")
            SQL.AppendLine(" SW.TANKA_FUGO, ")
            SQL.AppendLine(" SW.KNG_FUGO, ")
            SQL.AppendLine(" SW.KAZEI_CD, ")
            SQL.AppendLine(" SW.ZEIRIT, ")
            SQL.AppendLine(" SW.KARI_KMK, ")
            SQL.AppendLine(" SW.KASI_KMK, ")
            SQL.AppendLine(" SW.KASI_HJO, ")
            SQL.AppendLine(" M01H.ZEIRIT_KBN, ")
            SQL.AppendLine(" YSM.KARI_ZEI_ZERO_FL, ")
            SQL.AppendLine(" YSM.KASI_ZEI_ZERO_FL, ")
            SQL.AppendLine(" YSM.KARI_HJO_FL, ")
            SQL.AppendLine(" YSM.KARI_HJO, ")
            SQL.AppendLine(" YSM.KARI_BMN_FL, ")
            SQL.AppendLine(" YSM.KARI_BMN, ")
            SQL.AppendLine(" YSM.KARI_ZEIKBN, ")
            SQL.AppendLine(" YSM.KASI_BMN_FL, ")
            SQL.AppendLine(" YSM.KASI_BMN, ")
            SQL.AppendLine(" YSM.KASI_ZEIKBN, ")
            SQL.AppendLine(" YSM.TEKIYOU, ")
            SQL.AppendLine(" YSM.TORI_TYPE, ")
            SQL.AppendLine(" YSM.SEISEIMOTO, ")
            SQL.AppendLine(" YSM.MEMO, ")
            SQL.AppendLine(" YSM.FUSEN1, ")
            SQL.AppendLine(" YSM.FUSEN2, ")
            SQL.AppendLine(" YSM.TYOUSEI ")
            SQL.AppendLine(") AS WK ")
            SQL.AppendLine("WHERE ")
            ' A group survives when any one of its four debit or credit totals is nonzero. For
            ' example, debit 0, debit tax 0, credit 500 and credit tax 0 is kept.
            SQL.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ") 'ゼロ行削除
            SQL.AppendLine("ORDER BY ")
            ' Rows of one DATA_NO must arrive next to each other, because the loop below starts a
            ' new slip whenever DATA_NO changes.
            SQL.AppendLine(" WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KARI_KMK, WK.DENKU_CD ")

            dsWk = New DataSet
            clsErrInfo = FK01.gcnnMain.ExecuteAdapter(SQL.ToString, dsWk, "")
            If clsErrInfo <> 0 Then
                ' The Inv result returns 15 with no message. Any other failure keeps -255 and sets
                ' a message.
                If clsErrInfo = Com01Def.Com01Err.Inv Then
                    rtn = 15
                    GoTo Exit_Function
                End If
                PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                GoTo Exit_Function
            End If

            ' New records are appended after the existing entries. With 3 existing entries and 5
            ' rows, MaxGyo starts at 2 and the upper bound becomes 7.
            MaxGyo = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(MaxGyo + dsWk.Tables(0).Rows.Count)
            ' Any row whose DATA_NO differs from this start value begins a new group, so the first
            ' row normally does.
            typPrevKey.DATA_NO = -32768
            nLineCnt = 0
            bTopFlg = False
            For i = 0 To dsWk.Tables(0).Rows.Count - 1
                Dim dr As DataRow = dsWk.Tables(0).Rows(i)

                ' Before the key is replaced, the record at MaxGyo is still the previous group's
                ' last record. Its code is rewritten here: 2111 if the group had one record,
                ' otherwise 2101.
                If CInt(dr("DATA_NO")) <> typPrevKey.DATA_NO Then
                    bTopFlg = True
                    typPrevKey.DATA_NO = CInt(dr("DATA_NO"))
                    typPrevKey.DEN_NO = CInt(dr("DEN_NO"))
                    typPrevKey.DEN_YMD = CStr(dr("DEN_YMD")).Trim
                    typPrevKey.TEKI_NM1 = CStr(dr("TEKI_NM1")).Trim
                    typPrevKey.TEKI_NM2 = CStr(dr("TEKI_NM2")).Trim
                    typPrevKey.TORISK_CD = CStr(dr("TOKSK_CD")).Trim
                    typPrevKey.TAX_PROC_FL = CType(CInt(dr("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                    typPrevKey.TORISK_YAYOI_HJO = CStr(dr("M32_YAYOI_HJO")).Trim
                    typPrevKey.BUKA_YAYOI_BMN = CStr(dr("M28_YAYOI_BMN")).Trim

                    '-- 先頭行情報設定 --
                    If nLineCnt > 0 Then
                        If nLineCnt = 1 Then
                            '１行のみ（先頭行かつ最終行）
                            g_UriSiwake(MaxGyo).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_UriSiwake(MaxGyo).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If
                    nLineCnt = 0
                End If

                Dim blnGyakuSiwake As Boolean
                ' With quantity sign -1 and unit price sign 1 the product is -1, so the line is
                ' treated as a reverse entry. Both signs 0 together with an amount sign of -1 also
                ' count.
                If CInt(dr("SUR_FUGO")) * CInt(dr("TANKA_FUGO")) = -1 Then
                    ' 数量の符号×単価の符号がマイナスの場合、逆仕訳
                    blnGyakuSiwake = True
                ElseIf CInt(dr("SUR_FUGO")) = 0 AndAlso CInt(dr("TANKA_FUGO")) = 0 AndAlso CInt(dr("KNG_FUGO")) = -1 Then
                    ' 数量の符号=0,かつ,単価の符号=0で金額の符号がマイナスの場合、逆仕訳
                    blnGyakuSiwake = True
                Else
                    blnGyakuSiwake = False
                End If

                ' MaxGyo is advanced before writing, so it always points at the record just
                ' filled, which the group-change and final steps rely on.
                MaxGyo += 1
                nLineCnt += 1
                With g_UriSiwake(MaxGyo)
                    If bTopFlg Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If
                    .DATA_NO = typPrevKey.DATA_NO
                    .DENPYO_NO = CStr(typPrevKey.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = typPrevKey.DEN_YMD
                    .KARI_KMK = CStr(dr("KARI_KMK")).Trim
                    ' A setting flag of 1 takes the customer's Yayoi auxiliary code from the work
                    ' row. Any other value takes the fixed code from the settings. The department
                    ' fields below follow the same rule.
                    If CInt(dr("C81_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = Trim(typPrevKey.TORISK_YAYOI_HJO)    ' 弥生補助コード(ワークの取引先の弥生補助コードをセット)
                    Else
                        .KARI_HJO = CStr(dr("C81_KARI_HJO")).Trim
                    End If
                    If CInt(dr("C81_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = Trim(typPrevKey.BUKA_YAYOI_BMN)
                    Else
                        .KARI_BMN = CStr(dr("C81_KARI_BMN")).Trim
                    End If
                    .KARI_ZEIKBN = "対象外"     '科目設定時に必ずNON扱いなので
                    .KARI_GAK = CDec(dr("KARI_GAK"))
                    ' A nonzero zero-tax flag in the settings forces the debit tax to 0, whatever
                    ' the summed amount is.
                    If CInt(dr("C81_KARI_ZEI_ZERO_FL")) <> 0 Then
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CDec(dr("KARI_ZEI"))
                    End If
                    .KASI_KMK = CStr(dr("KASI_KMK")).Trim
                    .KASI_HJO = CStr(dr("KASI_HJO")).Trim
                    If CInt(dr("C81_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = Trim(typPrevKey.BUKA_YAYOI_BMN)
                    Else
                        .KASI_BMN = CStr(dr("C81_KASI_BMN")).Trim
                    End If
                    ' The credit tax category is worked out before any swap, from the transfer
                    ' category, tax processing, rate category, rate, tax-line flag and
                    ' reverse-entry flag.
                    .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn, typPrevKey.TAX_PROC_FL, CType(dr("ZEIRIT_KBN"), FKDef.genmZeiRitKbn), CInt(dr("ZEIRIT")), CType(dr("ZEIDEN_FL"), FKDef.genmZeidenFl), blnGyakuSiwake)
                    .KASI_GAK = CDec(dr("KASI_GAK"))
                    ' A nonzero zero-tax flag forces the credit tax to 0, as the debit flag does
                    ' for the debit tax above.
                    If CInt(dr("C81_KASI_ZEI_ZERO_FL")) <> 0 Then
                        .KASI_ZEI = 0
                    Else
                        .KASI_ZEI = CDec(dr("KASI_ZEI"))
                    End If
                    .TEKIYOU = CStr(dr("C81_TEKIYOU")).Trim
                    ' The generated summary is used only when the settings give a blank summary.
                    ' An unrecognised summary mode leaves it blank.
                    If .TEKIYOU = "" Then
                        Select Case g_nUriTekiyou
                            Case genmTekiyou.DataNo
                                ' For example, customer A01, auxiliary code X, slip 15 and data
                                ' number 302 give "A01 X 15(302)".
                                .TEKIYOU = Trim(typPrevKey.TORISK_CD) & " " & Trim(typPrevKey.TORISK_YAYOI_HJO) & " " & CStr(typPrevKey.DEN_NO) & "(" & CStr(typPrevKey.DATA_NO) & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(typPrevKey.TEKI_NM1) & Trim(typPrevKey.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If
                    ' These output fields are filled with blanks of fixed width: 4 for KESSAN
                    ' above and 10 for each of these two.
                    .BANGOU = Space(10)
                    .KIJITU = Space(10)
                    .TORI_TYPE = CInt(dr("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(dr("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(dr("C81_MEMO")).Trim
                    .FUSEN1 = CInt(dr("C81_FUSEN1"))
                    .FUSEN2 = CInt(dr("C81_FUSEN2"))
                    .TYOUSEI = CStr(dr("C81_TYOUSEI")).Trim

                    ' The flag is stored on the record and then read back to decide whether the
                    ' record is handed to GyakuSiwake after every other field is set.
                    .GyakuSiwakeFlg = blnGyakuSiwake
                    '------------------------------------------------------------------------------------------------------
                    ' 逆仕訳手続き
                    '------------------------------------------------------------------------------------------------------
                    ' ▽逆仕訳の項目が売上(伝票区分2)の場合、又は、売上調整伝票(伝票区分8)の場合、
                    '   ・借方と貸方の勘定科目を入れ変える
                    '   ・貸方と借方の金額を入れ変える
                    '   ・貸方の金額と相手科目の金額を入れ変える
                    '   ・貸方の税額と相手科目の税額を入れ変える
                    ' ※仮払金、仮受金(伝票区分3,4)は金額欄マイナス表示なので変換不要
                    '------------------------------------------------------------------------------------------------------
                    If g_UriSiwake(MaxGyo).GyakuSiwakeFlg = True Then
                        Call GyakuSiwake(g_UriSiwake(MaxGyo))          '逆仕訳処理
                    End If
                End With

                ' Only the first row after a DATA_NO change receives 2110. Every later row of the
                ' group receives 2100 until the group closes.
                bTopFlg = False

                ' The bar moves from PbrVal up to PbrVal + 100 across the rows. For example, with
                ' 4 rows, the second row (i = 1) shows PbrVal + 50.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / dsWk.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                Application.DoEvents()
                ' DoEvents lets the cancel button be handled. A cancel leaves the records already
                ' written in the array and returns -100.
                If PI_frmSyori.CancelClicked = True Then
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If

            Next

            '１行のみ（先頭行かつ最終行）
            If nLineCnt > 0 Then
                ' The last group has no following DATA_NO change to close it, so its final record
                ' gets its code here.
                If nLineCnt = 1 Then
                    g_UriSiwake(MaxGyo).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(MaxGyo).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ' Success is set only after every row and the last group's code are written. The GoTo
            ' jumps skip this line, keeping the earlier code.
            rtn = 0

' The label sits inside the Try, so the GoTo jumps still pass through the Finally block below.
Exit_Function:
        Catch exp As Exception
            ' Frame 0 of a new stack trace is this function, so the message carries this module's
            ' type and function name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Try
                ' Errors during disposal are swallowed so they cannot replace the result or the
                ' message already set.
                If dsWk Is Nothing = False Then
                    dsWk.Dispose()
                    dsWk = Nothing
                End If
            Catch ex As Exception
            End Try
            ' The base advances by 100 even after an error or a cancel, so the next step's
            ' progress starts from the same value either way.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        ' The caller checks for 0. A non-zero result comes with PO_ErrMsg set, except for the 15
        ' case.
        Return rtn
    End Function

End Module
