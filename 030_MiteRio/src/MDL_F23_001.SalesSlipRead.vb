' Reads the journal master and the sales and purchase journal work tables, and turns grouped sales
' work rows into journal records appended to the shared g_UriSiwake array.
' Read_C83_BUGYO_MiharaiKmk looks up two account codes from C83_BUGYO. The two Update functions
' rewrite the amount columns of WF23_SIWAKE_URI or WF23_SIWAKE_SIR for one TAX_PROC_FL/ZEIDEN_FL
' pair. ReadWkData_Uri_1_Denpyo sums WF23_SIWAKE_URI lines per slip, fills one record per group,
' marks slip heads and reversals, and reports progress through the caller's form. Failures come
' back as -255 with text in PO_ErrMsg, except the fixed codes 15 and -100 returned by the read.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module MDL_F23_001

    ''' <summary>
    ''' ReadWkData_Uri_1_Denpyo only grows this array with ReDim Preserve and fills the new tail, so
    ''' earlier records survive. The array must already be allocated before that call, because its
    ''' Length is read first; a Nothing array throws there and is reported through the Catch.
    ''' </summary>
    Public g_UriSiwake() As gtypSiwakeRec				'売上仕訳ワークテーブル用

    ''' <summary>
    ''' Used only when the C83 master row has a blank TEKIYOU; it chooses which slip data build the
    ''' fallback description.
    ''' </summary>
    Public g_nUriTekiyou As genmTekiyou				'摘要（売上集計表で指定された値をセット）

    ''' <summary>
    ''' Progress state for the read step. StepNo and PbrMax go unchanged to ShowProgress. PbrVal is
    ''' the base offset and grows by 100 at the end of each ReadWkData_Uri_1_Denpyo call, whatever
    ''' the outcome.
    ''' </summary>
    Private m_Step_ReadWk As typStepInfo


#Region "仕訳科目設定（奉行i用仕訳マスタ）from C83_BUGYO"
    '-------------------------------------------------------------------------------
    ' 機能      : 仕訳科目設定（奉行i用仕訳マスタ）を読み込む
    '
    '
    ' 返り値    : 0        ：正常
    '             -255     ：処理中断（コントロール侵入）
    '            Not 0,-255 ：異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function Read_C83_BUGYO_MiharaiKmk(ByVal PI_TenkiKbn As genmTenkiKbn, ByRef PO_MiharaiKariKmk As String, ByRef PO_MiharaiKasiKmk As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer
        Dim RcdCnt As Integer
        Dim Ix As Integer
        Dim Sql As New System.Text.StringBuilder(1000)
        Dim DS As DataSet = Nothing
        Dim DrD As DataRow
        Dim Com01ErrCode As Com01Def.Com01Err

        Try
            ' Starts as the failure code and changes only on reaching RtnCode = 0, so every jump
            ' to the error label returns -255.
            RtnCode = -255

            PO_MiharaiKariKmk = ""
            PO_MiharaiKasiKmk = ""
            PO_ErrMsg = ""

            Sql.Length = 0
            Sql.AppendLine("SELECT ")
            Sql.AppendLine(" C83.DENKU_CD, C83.KASI_KMK ")
            Sql.AppendLine("FROM ")
            Sql.AppendLine(" C83_BUGYO AS C83 ")
            Sql.AppendLine("WHERE ")
            ' The enum is concatenated as its numeric value, which Option Strict Off permits.
            Sql.AppendLine(" C83.TENKI_KBN = " & PI_TenkiKbn & " AND ")
            Sql.AppendLine(" C83.DENKU_CD IN ('110', '114') AND ")
            ' Single quotes in the company code are doubled so the literal stays intact; e.g. O'B
            ' becomes 'O''B'.
            Sql.AppendLine(" C83.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            DS = New DataSet
            Com01ErrCode = FK01.gcnnMain.ExecuteAdapter(Sql.ToString, DS, "")

            Select Case Com01ErrCode
                ' Inv is handled like Ok. If no usable 110 or 114 row is found, the blank check
                ' below turns the call into a failure.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    RcdCnt = DS.Tables(0).Rows.Count
                    For Ix = 0 To RcdCnt - 1
                        DrD = DS.Tables(0).Rows(Ix)
                        ' DENKU_CD is trimmed before matching, so a padded '110 ' still matches.
                        ' If several rows share a code, the last one read wins.
                        Select Case CStr(DrD.Item("DENKU_CD")).Trim
                            Case "110"			'伝区110
                                PO_MiharaiKasiKmk = CStr(DrD.Item("KASI_KMK"))
                            Case "114"	'伝区114
                                ' The credit account configured under code 114 becomes the
                                ' debit-side output, while code 110's credit account becomes the
                                ' credit-side output.
                                PO_MiharaiKariKmk = CStr(DrD.Item("KASI_KMK"))
                            Case Else
                                '何もしない
                        End Select
                    Next

                    ' Both codes must yield a non-blank account. For example, if only a 110 row
                    ' exists, PO_MiharaiKariKmk stays empty and the call fails with the setup
                    ' guidance. The 110 value has already been written to PO_MiharaiKasiKmk by
                    ' then.
                    If (PO_MiharaiKariKmk.Trim = "") OrElse (PO_MiharaiKasiKmk.Trim = "") Then
                        PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                    "奉行i仕訳マスタで伝区＝110,114の貸方科目が設定されていません。" & _
                                    vbNewLine & vbNewLine & _
                                    "[メニュー]→[仕訳科目設定]で、" & _
                                    "全ての転記種類で上記伝区の貸方科目が設定されているか確認して下さい。"
                        GoTo Read_C83_BUGYO_MiharaiKmk_Err
                    End If

                    ' Success is reached only after both accounts were found.
                    RtnCode = 0
                Case Else
                    PO_ErrMsg = "奉行i仕訳マスタの読み込みに失敗しました。"
                    GoTo Read_C83_BUGYO_MiharaiKmk_Err
            End Select


        Catch ex As Exception
            ' GetFrame(0) is this function's own frame, so the message ends with the declaring
            ' type and this function's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                             sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                             sf.GetMethod.Name
            GoTo Read_C83_BUGYO_MiharaiKmk_Err
        End Try

Read_C83_BUGYO_MiharaiKmk_Exit:
        Read_C83_BUGYO_MiharaiKmk = RtnCode
        Exit Function

' The error exit leaves RtnCode at -255 and joins the common exit; PO_ErrMsg is already set.
Read_C83_BUGYO_MiharaiKmk_Err:
        GoTo Read_C83_BUGYO_MiharaiKmk_Exit
    End Function

#End Region

#Region "仕訳科目設定ワーク（売上）の更新処理"
    '-------------------------------------------------------------------------------
    ' 機能      : 仕訳科目設定ワーク（売上）の更新処理
    '
    ' 返り値    : 0        ：正常
    '             -255     ：処理中断（コントロール侵入）
    '            Not 0,-255 ：異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function Update_WF23_SIWAKE_URI(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_KariGak_Sql As String, ByVal PI_KariZei_Sql As String, ByVal PI_KasiGak_Sql As String, ByVal PI_KasiZei_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer
        Dim Sql As String
        Dim EffectCnt As Integer
        Dim Com01ErrCode As Com01Def.Com01Err

        Try
            RtnCode = -255

            PO_ErrMsg = ""

            Sql = ""
            Sql = Sql & "UPDATE WF23_SIWAKE_URI "
            Sql = Sql & "SET "
            ' The four PI_*_Sql arguments are inserted verbatim as SQL expressions, so a caller
            ' may pass column expressions or literals such as KIN or 0. Each must be valid SQL on
            ' the right-hand side of SET.
            Sql = Sql & " KARI_GAK = " & PI_KariGak_Sql & ", "
            Sql = Sql & " KARI_ZEI = " & PI_KariZei_Sql & ", "
            Sql = Sql & " KASI_GAK = " & PI_KasiGak_Sql & ", "
            Sql = Sql & " KASI_ZEI = " & PI_KasiZei_Sql & " "

            Sql = Sql & "WHERE "
            ' Every row with this TAX_PROC_FL and ZEIDEN_FL pair is rewritten, with no other
            ' filter. Both enums are concatenated as numbers.
            Sql = Sql & " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            Sql = Sql & " ZEIDEN_FL = " & PI_ZeidenFl & " "

            ' EffectCnt is never examined, so an update that matches zero rows still counts as
            ' success.
            Com01ErrCode = FK01.gcnnMain.RunSql(Sql, EffectCnt)
            Select Case Com01ErrCode
                Case Com01Def.Com01Err.Ok
                    'Null
                Case Com01Def.Com01Err.LockErr
                    ' A lock conflict gets its own message, distinct from other failures; both
                    ' paths return -255.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、" & _
                                "更新処理ができませんでした。" & vbNewLine & _
                                "(" & "奉行仕訳ワーク(売上)"
                    GoTo Update_WF23_SIWAKE_URI_Err
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の更新に失敗しました。"
                    GoTo Update_WF23_SIWAKE_URI_Err
            End Select


            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                             sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                             sf.GetMethod.Name
            GoTo Update_WF23_SIWAKE_URI_Err
        End Try

Update_WF23_SIWAKE_URI_Exit:
        Update_WF23_SIWAKE_URI = RtnCode
        Exit Function

Update_WF23_SIWAKE_URI_Err:
        GoTo Update_WF23_SIWAKE_URI_Exit
    End Function

#End Region

#Region "仕訳科目設定ワーク（仕入）の更新処理"
    '-------------------------------------------------------------------------------
    ' 機能      : 仕訳科目設定ワーク（仕入）の更新処理
    '
    ' 返り値    : 0        ：正常
    '             -255     ：処理中断（コントロール侵入）
    '            Not 0,-255 ：異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function Update_WF23_SIWAKE_SIR(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_KariGak_Sql As String, ByVal PI_KariZei_Sql As String, ByVal PI_KasiGak_Sql As String, ByVal PI_KasiZei_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer
        Dim Sql As String
        Dim EffectCnt As Integer
        Dim Com01ErrCode As Com01Def.Com01Err

        Try
            RtnCode = -255

            PO_ErrMsg = ""

            Sql = ""
            ' Same statement shape as Update_WF23_SIWAKE_URI, applied to the purchase work table
            ' with the same verbatim SET expressions and pair filter.
            Sql = Sql & "UPDATE WF23_SIWAKE_SIR "
            Sql = Sql & "SET "
            Sql = Sql & " KARI_GAK = " & PI_KariGak_Sql & ", "
            Sql = Sql & " KARI_ZEI = " & PI_KariZei_Sql & ", "
            Sql = Sql & " KASI_GAK = " & PI_KasiGak_Sql & ", "
            Sql = Sql & " KASI_ZEI = " & PI_KasiZei_Sql & " "

            Sql = Sql & "WHERE "
            Sql = Sql & " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            Sql = Sql & " ZEIDEN_FL = " & PI_ZeidenFl & " "

            ' As in the sales update, the affected-row count is ignored and only the error code
            ' decides the outcome.
            Com01ErrCode = FK01.gcnnMain.RunSql(Sql, EffectCnt)
            Select Case Com01ErrCode
                Case Com01Def.Com01Err.Ok
                    'Null
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、" & _
                                "更新処理ができませんでした。" & vbNewLine & _
                                "(" & "奉行仕訳ワーク(仕入)"
                    GoTo Update_WF23_SIWAKE_SIR_Err
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の更新に失敗しました。"
                    GoTo Update_WF23_SIWAKE_SIR_Err
            End Select


            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                             sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                             sf.GetMethod.Name
            GoTo Update_WF23_SIWAKE_SIR_Err
        End Try

Update_WF23_SIWAKE_SIR_Exit:
        Update_WF23_SIWAKE_SIR = RtnCode
        Exit Function

Update_WF23_SIWAKE_SIR_Err:
        GoTo Update_WF23_SIWAKE_SIR_Exit
    End Function

#End Region

#Region "仕訳科目設定ワーク(売上)の読み込み処理"
    '-------------------------------------------------------------------------------
    ' 機能      : 仕訳科目設定ワーク(売上)の読み込み処理
    '
    ' 返り値    : 0        ：正常
    '             -255     ：処理中断（コントロール侵入）
    '            Not 0,-255 ：異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '
    '-------------------------------------------------------------------------------
    Private Function ReadWkData_Uri_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer
        Dim Ix As Integer
        Dim Sql As New System.Text.StringBuilder(1000)
        Dim DS As DataSet = Nothing
        Dim DrD As DataRow
        Dim Com01ErrCode As Com01Def.Com01Err
        Dim Idx As Integer
        Dim CurWkGrpKey As typGrpKey
        Dim IsFirstSiwake As Boolean    '値：True＝仕訳集計後の最初の行
        Dim DenpyoCnt As Integer
        Dim GyakuSiwakeFlg As Boolean


        Try
            RtnCode = -255

            ' A fresh key is made on each call; its DATA_NO is set to a sentinel just before the
            ' loop.
            CurWkGrpKey = New typGrpKey

            PO_ErrMsg = ""

            Sql.Length = 0
            Sql.AppendLine("SELECT ")
            Sql.AppendLine(" WK.* ")
            Sql.AppendLine("FROM ")
            Sql.AppendLine(" (")
            Sql.AppendLine("SELECT ")
            Sql.AppendLine(" SW.DATA_NO, ")
            Sql.AppendLine(" SW.DEN_YMD, ")
            Sql.AppendLine(" SW.TEKI_NM1, ")
            Sql.AppendLine(" SW.TEKI_NM2, ")
            Sql.AppendLine(" SW.DEN_NO, ")
            Sql.AppendLine(" SW.TOKSK_CD, ")
            Sql.AppendLine(" SW.TAX_PROC_FL, ")
            Sql.AppendLine(" SW.M32_TOKSK_RM, ")
            Sql.AppendLine(" SW.M32_BUGYO_TORISK, ")
            Sql.AppendLine(" SW.M28_BUGYO_BMN, ")
            Sql.AppendLine(" SW.DENKU_CD, ")
            Sql.AppendLine(" SW.DENKU_RM, ")
            Sql.AppendLine(" SW.ZEIDEN_FL, ")
            Sql.AppendLine(" SW.GENKAKE_FL, ")
            Sql.AppendLine(" SW.SUR_FUGO, ")
            Sql.AppendLine(" SW.TANKA_FUGO, ")
            Sql.AppendLine(" SW.KNG_FUGO, ")
            Sql.AppendLine(" SW.KAZEI_CD, ")
            Sql.AppendLine(" SW.ZEIRIT, ")
            Sql.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            Sql.AppendLine(" SW.KARI_KMK, ")
            Sql.AppendLine(" SW.KASI_KMK, ")
            Sql.AppendLine(" SW.KASI_HJO, ")
            ' Because of the LEFT JOIN and ISNULL, rows whose KAZEI_CD has no M01_KAZEI_HD entry
            ' are still returned, with ZEIRIT_KBN 0.
            Sql.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            Sql.AppendLine(" BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, ")
            Sql.AppendLine(" BSM.KARI_BMN AS C83_KARI_BMN, ")
            Sql.AppendLine(" BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, ")
            Sql.AppendLine(" BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, ")
            Sql.AppendLine(" BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, ")
            Sql.AppendLine(" BSM.KASI_BMN AS C83_KASI_BMN, ")
            Sql.AppendLine(" BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, ")
            Sql.AppendLine(" BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, ")
            Sql.AppendLine(" BSM.TEKIYOU AS C83_TEKIYOU, ")
            Sql.AppendLine(" BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, ")
            Sql.AppendLine(" BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, ")

            ' Lines merged by the GROUP BY keep their earliest line number, which later orders the
            ' grouped records within a slip.
            Sql.AppendLine(" MIN(SW.LINE_NO) AS MIN_LINE_NO, ")
            ' For red (reversal) posting every summed amount is negated; e.g. a group whose KIN
            ' lines total 5000 comes back as -5000.
            If (PI_IsAkaTenki) Then
                Sql.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                Sql.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                Sql.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                Sql.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                Sql.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                Sql.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                Sql.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                Sql.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                Sql.AppendLine(" SUM(SW.KIN) AS KIN, ")
                Sql.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                Sql.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                Sql.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                Sql.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                Sql.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                Sql.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                Sql.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If
            Sql.AppendLine("FROM ")
            Sql.AppendLine(" WF23_SIWAKE_URI AS SW ")
            ' Because this is an INNER JOIN, work rows whose DENKU_CD has no C83_BUGYO entry for
            ' this company with TENKI_KBN 1 are dropped without any message.
            Sql.AppendLine(" INNER JOIN C83_BUGYO AS BSM ON ")
            Sql.AppendLine("  (SW.DENKU_CD = BSM.DENKU_CD AND ")
            Sql.AppendLine("   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND ")
            Sql.AppendLine("   BSM.TENKI_KBN = 1) ")
            Sql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            Sql.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")

            Sql.AppendLine("WHERE ")
            Sql.AppendLine(" SW.KEIJO_FL = 1 AND ")
            ' Drops rows whose TAX_PROC_FL is 1 or 3 and whose ZEIDEN_FL is 1. Rows with other
            ' TAX_PROC_FL values and ZEIDEN_FL 1 are kept.
            Sql.AppendLine(" NOT (SW.TAX_PROC_FL IN ( 1, 3) AND SW.ZEIDEN_FL = 1) AND ")

            ' Picks reversal rows (DATA_KBN not 0) or normal rows (DATA_KBN 0), matching the sign
            ' choice above.
            If (PI_IsAkaTenki) Then
                Sql.AppendLine(" SW.DATA_KBN <> 0 ")
            Else
                Sql.AppendLine(" SW.DATA_KBN = 0 ")
            End If

            ' Lines are summed together only when every listed column matches. Lines that differ
            ' in any account, tax, sign or master column become separate records.
            Sql.AppendLine("GROUP BY ")
            Sql.AppendLine(" SW.DATA_NO, ")
            Sql.AppendLine(" SW.DEN_YMD, ")
            Sql.AppendLine(" SW.TEKI_NM1, ")
            Sql.AppendLine(" SW.TEKI_NM2, ")
            Sql.AppendLine(" SW.DEN_NO, ")
            Sql.AppendLine(" SW.TOKSK_CD, ")
            Sql.AppendLine(" SW.TAX_PROC_FL, ")
            Sql.AppendLine(" SW.M32_TOKSK_RM, ")
            Sql.AppendLine(" SW.M32_BUGYO_TORISK, ")
            Sql.AppendLine(" SW.M28_BUGYO_BMN, ")
            Sql.AppendLine(" SW.DENKU_CD, ")
            Sql.AppendLine(" SW.DENKU_RM, ")
            Sql.AppendLine(" SW.ZEIDEN_FL, ")
            Sql.AppendLine(" SW.GENKAKE_FL, ")
            Sql.AppendLine(" SW.SUR_FUGO, ")
            Sql.AppendLine(" SW.TANKA_FUGO, ")
            Sql.AppendLine(" SW.KNG_FUGO, ")
            Sql.AppendLine(" SW.KAZEI_CD, ")
            Sql.AppendLine(" SW.ZEIRIT, ")
            Sql.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            Sql.AppendLine(" SW.KARI_KMK, ")
            Sql.AppendLine(" SW.KASI_KMK, ")
            Sql.AppendLine(" SW.KASI_HJO, ")
            Sql.AppendLine(" M01H.ZEIRIT_KBN, ")
            Sql.AppendLine(" BSM.KARI_BMN_FL, ")
            Sql.AppendLine(" BSM.KARI_BMN, ")
            Sql.AppendLine(" BSM.KARI_HJO_FL, ")
            Sql.AppendLine(" BSM.KARI_TORISK_KBN, ")
            Sql.AppendLine(" BSM.KASI_BMN_FL, ")
            Sql.AppendLine(" BSM.KASI_BMN, ")
            Sql.AppendLine(" BSM.KASI_HJO_FL, ")
            Sql.AppendLine(" BSM.KASI_TORISK_KBN, ")
            Sql.AppendLine(" BSM.TEKIYOU, ")
            Sql.AppendLine(" BSM.FUSEN_COLOR, ")
            Sql.AppendLine(" BSM.FUSEN_MOJI ")
            Sql.AppendLine(") AS WK ")
            Sql.AppendLine("WHERE ")
            ' Groups whose four debit/credit sums are all zero are dropped after aggregation; e.g.
            ' lines of +1000 and -1000 that cancel produce no record.
            Sql.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")
            Sql.AppendLine("ORDER BY ")
            ' The loop treats each change of DATA_NO between consecutive rows as a new slip. This
            ' ordering keeps the rows of one date and DATA_NO adjacent and orders them by their
            ' first line.
            Sql.AppendLine(" WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KARI_KMK, WK.DENKU_CD ")


            DS = New DataSet
            ' ExecuteAdapter fills DS; the first table is read below only on Ok.
            Com01ErrCode = FK01.gcnnMain.ExecuteAdapter(Sql.ToString, DS, "")

            Select Case Com01ErrCode
                Case Com01Def.Com01Err.Ok
                    'Null

                Case Com01Def.Com01Err.Inv
                    ' On Inv the call returns 15 and appends nothing, leaving the array unchanged.
                    ' The Finally block still advances the progress base by 100.
                    RtnCode = 15		'<---規定値
                    GoTo ReadWkData_Uri_1_Denpyo_Exit

                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    GoTo ReadWkData_Uri_1_Denpyo_Err
            End Select


            ' Example: an array holding 3 records (indexes 0-2) and a result of 5 rows gives Idx 2
            ' and a ReDim to upper bound 7. The new records fill indexes 3-7, because Idx is
            ' incremented before each write.
            Idx = g_UriSiwake.Length() - 1
            ReDim Preserve g_UriSiwake(Idx + DS.Tables(0).Rows.Count)

            ' Short.MinValue acts as a sentinel, so the first row always starts a new slip as long
            ' as no DATA_NO equals it.
            CurWkGrpKey.DATA_NO = Short.MinValue
            DenpyoCnt = 0
            IsFirstSiwake = False

            For Ix = 0 To DS.Tables(0).Rows.Count - 1
                DrD = DS.Tables(0).Rows(Ix)

                If (CInt(DrD.Item("DATA_NO")) <> CurWkGrpKey.DATA_NO) Then
                    'データNo.が異なっていたらキー項目を更新
                    IsFirstSiwake = True
                    CurWkGrpKey.DATA_NO = CInt(DrD.Item("DATA_NO"))
                    ' The slip number is right-aligned to the configured width; with a width of 6,
                    ' "42" becomes "    42".
                    CurWkGrpKey.DEN_NO = CStr(DrD.Item("DEN_NO")).PadLeft(FK01.gunyBUGYO_I_KETA_DEN_NO)
                    CurWkGrpKey.DEN_YMD = CStr(DrD.Item("DEN_YMD")).Trim
                    CurWkGrpKey.TEKI_NM1 = CStr(DrD.Item("TEKI_NM1")).Trim
                    CurWkGrpKey.TEKI_NM2 = CStr(DrD.Item("TEKI_NM2")).Trim
                    CurWkGrpKey.TORISK_CD = CStr(DrD.Item("TOKSK_CD")).Trim
                    CurWkGrpKey.TORISK_RM = CStr(DrD.Item("M32_TOKSK_RM")).Trim
                    ' Assigned from the row object without explicit conversion, which Option
                    ' Strict Off allows.
                    CurWkGrpKey.TAX_PROC_FL = DrD.Item("TAX_PROC_FL")
                    CurWkGrpKey.TOKSK_BUGYO_TORISK = CStr(DrD.Item("M32_BUGYO_TORISK")).Trim
                    CurWkGrpKey.SIRSK_BUGYO_TORISK = ""
                    CurWkGrpKey.BUKA_BUGYO_BMN = CStr(DrD.Item("M28_BUGYO_BMN")).Trim

                    ' At a slip break Idx still points at the previous slip's last record. A
                    ' one-record slip gets "*" there and a longer slip gets " ".
                    If (DenpyoCnt > 0) Then
                        If (DenpyoCnt = 1) Then
                            'データが１件のみ
                            g_UriSiwake(Idx).DENPYO_FL = "*"
                        Else
                            'データが複数行である場合
                            g_UriSiwake(Idx).DENPYO_FL = " "
                        End If
                    End If
                    DenpyoCnt = 0

                End If

                'グループ化している明細の貸借符号をチェックして反対仕訳引数へセット
                If ((CInt(DrD.Item("SUR_FUGO")) * CInt(DrD.Item("TANKA_FUGO"))) = -1) Then
                    GyakuSiwakeFlg = True
                ElseIf (CInt(DrD.Item("SUR_FUGO")) = 0) AndAlso (CInt(DrD.Item("TANKA_FUGO")) = 0) AndAlso (CInt(DrD.Item("KNG_FUGO")) = -1) Then
                    GyakuSiwakeFlg = True
                Else
                    GyakuSiwakeFlg = False
                End If


                'データがある場合のみ以降の処理実行
                Idx = Idx + 1
                ' Counts the records of the current slip for the break handling above and after
                ' the loop.
                DenpyoCnt = DenpyoCnt + 1

                With g_UriSiwake(Idx)

                    If (IsFirstSiwake) Then
                        '伝票の先頭行
                        .DENPYO_FL = "*"
                    Else
                        '伝票の先頭行以外
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = CurWkGrpKey.DATA_NO
                    .DENPYO_YMD = CurWkGrpKey.DEN_YMD
                    .DENPYO_NO = CurWkGrpKey.DEN_NO

                    '借方パターン
                    .KARI_KMK = CStr(DrD.Item("KARI_KMK")).Trim
                    ' The debit sub-account is always blank. The debit tax fields below are fixed:
                    ' calculation "1", a tax class of four spaces, and blank type and rate.
                    .KARI_HJO = ""

                    '借方部門の抽出
                    If CInt(DrD.Item("C83_KARI_BMN_FL")) = 1 Then
                        ' A flag of 1 takes the department from the slip's M28 value; any other
                        ' flag takes the fixed department configured in C83.
                        .KARI_BMN = CurWkGrpKey.BUKA_BUGYO_BMN
                    Else
                        .KARI_BMN = CStr(DrD.Item("C83_KARI_BMN")).Trim
                    End If


                    .KARI_GAK = CDec(DrD.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(DrD.Item("KARI_ZEI"))


                    '借方の税計算区分・税区分・税率
                    .KARI_ZEIKEISAN = "1"

                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""

                    '借方の取引先コード
                    Select Case CType(DrD.Item("C83_KARI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
                        ' Only the customer kind fills a partner code, taken from the slip's
                        ' customer master; every other kind leaves it blank.
                        Case FKDef.genmBubyoIToriskKbn.Toksk
                            .KARI_TORISK = CurWkGrpKey.TOKSK_BUGYO_TORISK
                        Case Else
                            .KARI_TORISK = ""
                    End Select

                    '貸方パターン
                    .KASI_KMK = CStr(DrD.Item("KASI_KMK")).Trim
                    .KASI_HJO = CStr(DrD.Item("KASI_HJO")).Trim


                    '貸方部門の抽出
                    If CInt(DrD.Item("C83_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = CurWkGrpKey.BUKA_BUGYO_BMN
                    Else
                        .KASI_BMN = CStr(DrD.Item("C83_KASI_BMN")).Trim
                    End If


                    .KASI_GAK = CDec(DrD.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(DrD.Item("KASI_ZEI"))


                    '貸方の税計算区分・税区分・税率
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, CurWkGrpKey.TAX_PROC_FL, CType(DrD.Item("ZEIDEN_FL"), FKDef.genmZeidenFl), GyakuSiwakeFlg)


                    ' The tax class is copied untrimmed. Tax type and rate are filled only when
                    ' the class is non-blank; otherwise both stay empty.
                    .KASI_ZEIKBN = CStr(DrD.Item("BUGYO_I_ZEIKBN"))
                    If (Trim(CStr(DrD.Item("BUGYO_I_ZEIKBN"))) <> "") Then
                        .KASI_ZEISYUBETSU = CStr(DrD.Item("ZEIRIT_KBN"))
                        .KASI_ZEIRIT = CStr(DrD.Item("ZEIRIT"))
                    Else
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                    End If

                    '貸方の取引先コード
                    Select Case CType(DrD.Item("C83_KASI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
                        Case FKDef.genmBubyoIToriskKbn.Toksk
                            .KASI_TORISK = CurWkGrpKey.TOKSK_BUGYO_TORISK
                        Case Else
                            .KASI_TORISK = ""
                    End Select

                    '摘要
                    .TEKIYOU = CStr(DrD.Item("C83_TEKIYOU")).Trim
                    ' The master's fixed description takes precedence, and only a blank one falls
                    ' back to g_nUriTekiyou. Example for ToriskCd: TORISK_CD "A01", padded DEN_NO
                    ' "    42" and DATA_NO 7 give "A01     42(7)". TekiNm joins both name parts
                    ' with no separator.
                    If (.TEKIYOU = "") Then
                        Select Case g_nUriTekiyou
                            Case genmTekiyou.ToriskCd
                                .TEKIYOU = Trim(CurWkGrpKey.TORISK_CD) & " " & CurWkGrpKey.DEN_NO & "(" & CurWkGrpKey.DATA_NO & ")"
                            Case genmTekiyou.ToriskRm
                                .TEKIYOU = Trim(CurWkGrpKey.TORISK_RM) & " " & CurWkGrpKey.DEN_NO & "(" & CurWkGrpKey.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(CurWkGrpKey.TEKI_NM1) & Trim(CurWkGrpKey.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If

                    '付箋色
                    .FUSEN_COLOR = CInt(DrD.Item("C83_FUSEN_COLOR"))

                    '付箋文字
                    .FUSEN_MOJI = CStr(DrD.Item("C83_FUSEN_MOJI")).Trim


                    ' The reversal is applied after every field is set, so GyakuSiwake receives
                    ' the complete record.
                    .GyakuSiwakeFlg = GyakuSiwakeFlg
                    If (g_UriSiwake(Idx).GyakuSiwakeFlg = True) Then
                        Call GyakuSiwake(g_UriSiwake(Idx))
                    End If

                End With
                IsFirstSiwake = False
                ' Progress is the base PbrVal plus the percentage of rows done. With 200 rows,
                ' after row 50 it adds CInt(5000 / 200) = 25.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((Ix + 1) * 100) / DS.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' DoEvents lets a cancel click register between rows. On cancel the call returns
                ' -100; the records written so far stay, and the slots reserved by the ReDim for
                ' unread rows keep default values.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    RtnCode = -100		'<---規定値
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ReadWkData_Uri_1_Denpyo_Exit
                End If
            Next


            ' Closes the last slip the same way as a slip break, since no later row triggers one.
            If (DenpyoCnt > 0) Then
                If (DenpyoCnt = 1) Then
                    'データが１件のみ
                    g_UriSiwake(Idx).DENPYO_FL = "*"
                Else
                    'データが複数行である場合
                    g_UriSiwake(Idx).DENPYO_FL = " "
                End If
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                             sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                             sf.GetMethod.Name
            GoTo ReadWkData_Uri_1_Denpyo_Err
        Finally
            Try
                ' Disposal runs in its own Try, so any exception from it is ignored and the return
                ' code is kept.
                If (DS IsNot Nothing) Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Runs on every exit path, including Inv, cancel and errors. Each call therefore
            ' advances PbrVal by exactly 100 and redraws the bar at the new base.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

ReadWkData_Uri_1_Denpyo_Exit:
        ReadWkData_Uri_1_Denpyo = RtnCode
        Exit Function

ReadWkData_Uri_1_Denpyo_Err:
        GoTo ReadWkData_Uri_1_Denpyo_Exit
    End Function

#End Region

End Module
