' Builds SQL against the journal work tables and runs it through gcnnMain.
' Insert_WF21_SIWAKE_SHA_Aka copies payment header and detail log rows into WF21_SIWAKE_SHA in a
' single INSERT ... SELECT. UpdateWkData_Uri and UpdateWkData_Sir run a fixed sequence of bulk
' UPDATEs, through Update_WF21_SIWAKE_URI and Update_WF21_SIWAKE_SIR, that fill the amount and tax
' columns of the sales and purchase work tables. Each of those two also advances the shared
' m_Step_SetKin progress counter on the progress form. Read_C81_YAYOI_MiharaiKmk reads payable
' account codes from C81_YAYOI. Every function returns 0 on success and -255 otherwise, with the
' reason in PO_ErrMsg.
Option Strict Off
Option Explicit On
Imports System.Text
Partial Module MDL_F21_001

    '　転記区分（配賦方法で利用する）

    ' 現金のみの処理の時のステータス
    Private m_Step_SetKin As typStepInfo

    ''' <summary>
    ''' 弥生仕訳ワーク(支払)追加
    ''' </summary>
    ''' <param name="PI_DataNo">(INP)データ№</param>
    ''' <param name="PI_MntYmd">(INP)処理対象の年月日</param>
    ''' <param name="PI_DataKbn">(INP)データ区分</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PI_MntYmd_Del">(INP)(取消仕訳作成)処理対象年月日</param>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks>なし</remarks>
    Private Function Insert_WF21_SIWAKE_SHA_Aka( _
         ByVal PI_DataNo As Integer _
        , ByVal PI_MntYmd As String _
        , ByVal PI_DataKbn As enmDataKbn _
        , ByRef PO_ErrMsg As String _
        , Optional ByVal PI_MntYmd_Del As String = "" _
        ) As Integer

        ' Starts at -255 and becomes 0 only after the INSERT reports Ok, so every Exit Try and
        ' every caught exception make the function return -255.
        Dim lngFunctionValue As Integer = -255
        Dim strSQL As String
        Dim nRow As Integer
        Dim udtErr As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            ' INSERT ... SELECT copies all matching detail lines in one server-side statement; the
            ' 26 target columns are matched to the SELECT list by position, so both lists must
            ' keep the same order when a column is added or moved.
            strSQL = ""
            strSQL = strSQL & "INSERT INTO WF21_SIWAKE_SHA ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " LINE_NO, "
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " SIRSK_CD, "
            strSQL = strSQL & " M42_YAYOI_HJO, "
            strSQL = strSQL & " M28_YAYOI_BMN, "
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " M24_YAYOI_HJO, "
            strSQL = strSQL & " TEG_NO, "
            strSQL = strSQL & " TEG_YMD, "
            strSQL = strSQL & " KIN, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " MIHA_KIN, "
            strSQL = strSQL & " KARI_KMK, "
            strSQL = strSQL & " KASI_KMK "
            strSQL = strSQL & ") "

            strSQL = strSQL & "SELECT "
            ' The caller's data kind is written into the SELECT as a constant, so every inserted
            ' row carries PI_DataKbn rather than a value read from the log tables.
            strSQL = strSQL & " " & PI_DataKbn & " AS DATA_KBN, "
            strSQL = strSQL & " SHL.DATA_NO, "
            strSQL = strSQL & " SBL.MEI_SEQ,"
            strSQL = strSQL & " SBL.LINE_NO, "
            strSQL = strSQL & " SHL.DEN_YMD, "
            strSQL = strSQL & " SHL.DEN_NO, "
            strSQL = strSQL & " SHL.SIRSK_CD, "
            strSQL = strSQL & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            strSQL = strSQL & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            strSQL = strSQL & " SHL.TEKI_NM1, "
            strSQL = strSQL & " SHL.TEKI_NM2, "
            ' For Rireki_Del the rows get fixed TENSO_FL 2, LOG_FL 4 and PI_MntYmd_Del as MNT_YMD;
            ' every other kind copies these three from the header log. The source rows are still
            ' chosen by PI_MntYmd below, so a deletion entry is built from the log at PI_MntYmd
            ' but stamped with PI_MntYmd_Del.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                ' 履歴情報（削除）
                strSQL = strSQL & " " & 2 & " AS TENSO_FL, "
                strSQL = strSQL & " " & 4 & " AS LOG_FL, "
                ' Single quotes are doubled so the date text stays inside one SQL string literal.
                strSQL = strSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                strSQL = strSQL & " SHL.TENSO_FL, "
                strSQL = strSQL & " SHL.LOG_FL, "
                strSQL = strSQL & " SHL.MNT_YMD, "
            End If
            strSQL = strSQL & " SBL.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            ' M24_KOZA is the only outer join, so a detail line with no matching account row still
            ' gets inserted, with this column falling back to '' instead of NULL.
            strSQL = strSQL & " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            strSQL = strSQL & " SBL.TEG_NO, "
            strSQL = strSQL & " SBL.TEG_YMD, "
            strSQL = strSQL & " SBL.KIN, "
            strSQL = strSQL & " SBL.ZEIOFF, "
            strSQL = strSQL & " SBL.ZEI, "
            strSQL = strSQL & " SBL.MIHA_KIN, "
            ' Debit account choice: when KARI_BUN_FL is 1, KOZA_SYU 2 picks KARI_BUN_KMK1 and
            ' KOZA_SYU 1 picks KARI_BUN_KMK2; any other type, including NULL from a missing
            ' account row, falls to KARI_KMK. Any flag other than 1 also uses KARI_KMK. Example:
            ' flag 1 with KOZA_SYU 1 gives KARI_BUN_KMK2.
            strSQL = strSQL & " CASE YSM.KARI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & 2 & " THEN YSM.KARI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & 1 & " THEN YSM.KARI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE YSM.KARI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE YSM.KARI_KMK "
            strSQL = strSQL & " END AS KARI_KMK, "
            ' Credit account uses the same rule on the KASI_ columns, so debit and credit can
            ' split independently by account type.
            strSQL = strSQL & " CASE YSM.KASI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & 2 & " THEN YSM.KASI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & 1 & " THEN YSM.KASI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE YSM.KASI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE YSM.KASI_KMK "
            strSQL = strSQL & " END AS KASI_KMK "
            ' Header and body logs are paired on company, data number and maintenance date.
            ' Because the slip-kind, journal-master, supplier and department joins are inner
            ' joins, a line whose master row is missing is silently left out rather than causing
            ' an error.
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "
            strSQL = strSQL & " INNER JOIN DR82_SHA_BD_LOG AS SBL ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.DATA_NO = SBL.DATA_NO AND "
            strSQL = strSQL & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = YSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS SR ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.BUKA_CD = BK.BUKA_CD) "
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.KOZA_CD = KZ.KOZA_CD) "
            strSQL = strSQL & "WHERE "
            ' Rows are limited to slip kinds flagged SIWAKE_FL = 1, to one data number at one
            ' maintenance date, to master rows for the module's payment posting kind
            ' g_nShaTenkiKbn, and to the current company gstrKaiCd.
            strSQL = strSQL & " DK.SIWAKE_FL = " & 1 & " AND "
            strSQL = strSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            strSQL = strSQL & " YSM.TENKI_KBN = " & CInt(g_nShaTenkiKbn) & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' RunSql reports a status plus the affected row count in nRow; nRow is not checked, so
            ' a SELECT matching no lines still counts as success.
            udtErr = gcnnMain.RunSql(strSQL, nRow)
            Select Case udtErr
                ' A primary-key clash means the same lines are already in the work table, whether
                ' from this terminal or another; the message says so and the function returns
                ' -255.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                     & vbCrLf & "(弥生仕訳ワーク(支払))"
                    Exit Try 'キーエラー
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                              & vbCrLf & "(弥生仕訳ワーク(支払))"
                    Exit Try 'ロックエラー
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(支払)の追加に失敗しました。"
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok.
            lngFunctionValue = 0

        Catch exp As Exception
            ' GetFrame(0) of a StackTrace created here is this method itself, so the message ends
            ' with this module's type and the function name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod().Name
        End Try

        Insert_WF21_SIWAKE_SHA_Aka = lngFunctionValue
    End Function

    ''' <summary>
    ''' 金額設定済みの弥生仕訳ワーク(売上)、(仕入)を更新します
    ''' </summary>
    ''' <param name="PI_frmSyori">(OUT)処理中画面</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function UpdateWkData_Uri( _
         ByRef PI_frmSyori As FRM_COM09_001 _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        ' Runs six UPDATEs on WF21_SIWAKE_URI in a fixed order, stopping at the first failure.
        ' Each update selects rows by tax-processing flag and line kind. On the sales side the tax
        ' figure goes on the credit side (KASI_ZEI) and KARI_ZEI stays 0. Example: ZEIOFF 1000,
        ' ZEI 100 gives KARI_GAK 1100, KARI_ZEI 0, KASI_GAK 1100, KASI_ZEI 100.
        Dim lngFunctionValue As Integer = -255

        Try

            PO_ErrMsg = ""

            '------------------------------------------------------------------------------
            ' 消費税トータル扱、行単位消費税扱の弥生仕訳ワーク(売上)に、税抜→税込した金額、
            ' 消費税額に「0」を設定する。
            ' （売上には１行しか生成されない為。）
            '------------------------------------------------------------------------------
            ' 金額に（ZEIOFF + ZEI）を設定。
            If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.DenSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                      "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then
                ' A failing update ends the run with -255; updates already run in earlier steps
                ' are not undone here.
                Exit Try
            End If
            ' The bar moves only after a step succeeds; the three tax-flag steps and the last step
            ' add 100 each, and the two branch steps add 50 each, so a full run adds 500 to
            ' PbrVal. PbrVal is never reset here, so its starting value and PbrMax come from the
            ' caller.
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '------------------------------------------------------------------------------
            ' 消費税明細別扱の弥生仕訳ワーク(売上)で、行区分=本体行以外のレコードに、税抜→税込した金額、
            ' 消費税額に「0」を設定する。
            ' （行区分=本体行のレコードは、弥生仕訳出力口座で生成されたレコード。）
            '------------------------------------------------------------------------------
            ' 金額に（ZEIOFF + ZEI)を設定。
            If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.DenMeisaiSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                      "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '------------------------------------------------------------------------------
            ' 手入力消費税の弥生仕訳ワーク(売上)で、行区分=本体行以外のレコードに、税抜→税込した金額、
            ' 消費税額に「0」を設定する。
            ' （行区分=本体行のレコードは、弥生仕訳出力口座で生成されたレコード。）
            '------------------------------------------------------------------------------
            ' 金額に（ZEIOFF + ZEI)を設定。
            If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.DenUti, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                      "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '------------------------------------------------------------------------------
            ' 仕訳用消費税計算方法＝行単位消費税扱の弥生仕訳ワーク(売上)のうち、行区分=本体行、
            ' 行区分=消費税行のレコードを更新する。
            '------------------------------------------------------------------------------
            If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then

                ' 行区分=本体行のレコードの金額に「(ZEIOFF + ZEI)」を設定
                If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                          "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                ' The two updates in either branch add 50 each, so the branch as a whole moves the
                ' bar by 100, the same as the single-update steps.
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' 行区分=消費税行のレコードの金額に「ZEI」、消費税額に「ZEI」を設定
                If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.ZeiLine, "ZEI", _
                                          "0", "ZEI", "ZEI", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            Else
                ' 行区分=本体行のレコードの消費税額に「0」を設定
                If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.NrmLine, "ZEIOFF", _
                                          "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' 行区分=消費税行のレコードの金額に「IKKATUZEI」、消費税額に「IKKATUZEI」を設定
                If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.ZeiLine, "IKKATUZEI", _
                                          "0", "IKKATUZEI", "IKKATUZEI", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End If

            '------------------------------------------------------------------------------
            ' 仕訳科目消費税区分が「非課税」の弥生仕訳ワーク(売上)は、常にその科目の税抜金額を
            ' 売上金額として利用します。
            '------------------------------------------------------------------------------
            ' 金額に「ZEIOFF」、消費税額に0を設定。
            If Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.Nasi, FKDef.genmZeidenFl.NrmLine, "ZEIOFF", _
                                      "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            ' Reached only when all six updates returned 0.
            lngFunctionValue = 0

        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod().Name
        End Try

        UpdateWkData_Uri = lngFunctionValue
    End Function

    ''' <summary>
    ''' 金額設定済みの弥生仕訳ワーク(売上)、(仕入)を更新します
    ''' </summary>
    ''' <param name="PI_frmSyori">(OUT)処理中画面</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function UpdateWkData_Sir( _
         ByRef PI_frmSyori As FRM_COM09_001 _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        ' Mirrors UpdateWkData_Uri against WF21_SIWAKE_SIR, with the same six steps, branch and
        ' progress increments. On the purchase side the tax figure moves to the debit side:
        ' KARI_ZEI gets ZEI or IKKATUZEI and KASI_ZEI is always 0. Example: ZEIOFF 1000, ZEI 100
        ' gives KARI_GAK 1100, KARI_ZEI 100, KASI_GAK 1100, KASI_ZEI 0.
        Dim lngFunctionValue As Integer = -255

        Try

            PO_ErrMsg = ""

            '------------------------------------------------------------------------------
            ' 消費税トータル扱、行単位消費税扱の弥生仕訳ワーク(仕入)に、税抜→税込した金額、
            ' 消費税額に「0」を設定する。
            ' （仕入には１行しか生成されない為。）
            '------------------------------------------------------------------------------
            ' 金額に（ZEIOFF + ZEI）を設定。
            If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                      "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '------------------------------------------------------------------------------
            ' 消費税明細別扱の弥生仕訳ワーク(仕入)で、行区分=本体行以外のレコードに、税抜→税込した金額、
            ' 消費税額に「0」を設定する。
            ' （行区分=本体行のレコードは、弥生仕訳出力口座で生成されたレコード。）
            '------------------------------------------------------------------------------
            ' 金額に（ZEIOFF + ZEI)を設定。
            If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenMeisaiSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                      "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '------------------------------------------------------------------------------
            ' 手入力消費税の弥生仕訳ワーク(仕入)で、行区分=本体行以外のレコードに、税抜→税込した金額、
            ' 消費税額に「0」を設定する。
            ' （行区分=本体行のレコードは、弥生仕訳出力口座で生成されたレコード。）
            '------------------------------------------------------------------------------
            ' 金額に（ZEIOFF + ZEI)を設定。
            If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenUti, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                      "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '------------------------------------------------------------------------------
            ' 仕訳用消費税計算方法＝行単位消費税扱の弥生仕訳ワーク(仕入)のうち、行区分=本体行、
            ' 行区分=消費税行のレコードを更新する。
            '------------------------------------------------------------------------------
            If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                ' 行区分=本体行のレコードの金額に「(ZEIOFF + ZEI)」を設定
                If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", _
                                          "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' 行区分=消費税行のレコードの金額に「ZEI」、消費税額に「ZEI」を設定
                If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.ZeiLine, "ZEI", _
                                          "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            Else
                ' 行区分=本体行のレコードの消費税額に「0」を設定
                If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.NrmLine, "ZEIOFF", _
                                          "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' 行区分=消費税行のレコードの金額に「IKKATUZEI」、消費税額に「IKKATUZEI」を設定
                If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.ZeiLine, "IKKATUZEI", _
                                          "IKKATUZEI", "IKKATUZEI", "0", PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
                m_Step_SetKin.PbrVal += 50
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End If

            '------------------------------------------------------------------------------
            ' 仕訳科目消費税区分が「非課税」の弥生仕訳ワーク(仕入)は、常にその科目の税抜金額を
            ' 仕入金額として利用します。
            '------------------------------------------------------------------------------
            ' 金額に「ZEIOFF」、消費税額に0を設定。
            If Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.Nasi, FKDef.genmZeidenFl.NrmLine, "ZEIOFF", _
                                      "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_Step_SetKin.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            lngFunctionValue = 0

        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod().Name
        End Try

        UpdateWkData_Sir = lngFunctionValue
    End Function

    ''' <summary>
    ''' C81_YAYOI(弥生仕訳マスタ)より未払金科目を取得します
    ''' </summary>
    ''' <param name="PI_TenkiKbn">(INP)転記区分</param>
    ''' <param name="PO_MiharaiKariKmk">(OUT)未払金借方科目コード</param>
    ''' <param name="PO_MiharaiKasiKmk">(OUT)未払金貸方科目コード</param>
    ''' <param name="PO_Fusen1">(OUT)金額設定用付箋1</param>
    ''' <param name="PO_Fusen2">(OUT)金額設定用付箋2</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function Read_C81_YAYOI_MiharaiKmk( _
         ByVal PI_TenkiKbn As genmTenkiKbn _
        , ByRef PO_MiharaiKariKmk As String _
        , ByRef PO_MiharaiKasiKmk As String _
        , ByRef PO_Fusen1 As Integer _
        , ByRef PO_Fusen2 As Integer _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        ' Reads the credit accounts of slip kinds 110 and 114 for one posting kind and the current
        ' company. The 110 credit account goes to PO_MiharaiKasiKmk. The 114 credit account goes
        ' to PO_MiharaiKariKmk, together with its FUSEN1 and FUSEN2.
        Dim lngFunctionValue As Integer = -255
        Dim strSQL As New StringBuilder
        Dim rsDb As DataSet = Nothing
        Dim udtErr As Com01Def.Com01Err

        Try

            ' Outputs are cleared first, so a failed call leaves blanks and zeros instead of
            ' values from an earlier call.
            PO_MiharaiKariKmk = ""
            PO_MiharaiKasiKmk = ""
            PO_Fusen1 = 0
            PO_Fusen2 = 0
            PO_ErrMsg = ""

            '支払処理区分に該当するレコードを取得するsql作成（共通）
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" C81.DENKU_CD, C81.KASI_KMK, C81.FUSEN1, C81.FUSEN2 ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" C81_YAYOI AS C81 ")
            strSQL.AppendLine("WHERE ")
            ' The posting kind is written as its integer value with CInt.
            strSQL.AppendLine(" C81.TENKI_KBN = " & CInt(PI_TenkiKbn) & " AND ")
            strSQL.AppendLine(" C81.DENKU_CD IN ('110', '114') AND ")
            strSQL.AppendLine(" C81.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' 共通sql検索
            rsDb = New DataSet
            ' ExecuteAdapter fills rsDb and returns a status code; the SQL is built with a
            ' StringBuilder here, unlike the string concatenation in the other functions.
            udtErr = gcnnMain.ExecuteAdapter(strSQL.ToString(), rsDb, "")

            Select Case udtErr
                ' Inv is accepted like Ok. If no rows come back the loop does nothing, and the
                ' blank check below reports the missing setting.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    For r As Integer = 0 To rsDb.Tables(0).Rows.Count - 1
                        With rsDb.Tables(0).Rows(r)
                            ' DENKU_CD is trimmed so padded code values still match. If several
                            ' rows share a code, the last one read wins.
                            Select Case CStr(.Item("DENKU_CD")).Trim
                                Case "110"
                                    PO_MiharaiKasiKmk = .Item("KASI_KMK")

                                Case "114"
                                    ' The credit account of slip kind 114 is returned through the
                                    ' debit-named output, and only this row supplies the two FUSEN
                                    ' values.
                                    PO_MiharaiKariKmk = .Item("KASI_KMK")
                                    ' Option Strict Off lets the Object items convert implicitly.
                                    ' A NULL value in these columns or in DENKU_CD makes the
                                    ' conversion throw, and the Catch turns that into the message.
                                    PO_Fusen1 = .Item("FUSEN1")
                                    PO_Fusen2 = .Item("FUSEN2")

                            End Select
                        End With
                    Next r

                    ' Both account codes must be non-blank for success; the FUSEN values are not
                    ' checked, so 0 is accepted for them.
                    If PO_MiharaiKariKmk.Trim = "" OrElse PO_MiharaiKasiKmk.Trim = "" Then
                        PO_ErrMsg = "システムエラーです。" _
                                  & vbCrLf & "弥生仕訳マスタで伝区＝110,114の貸方科目が設定されていません。" _
                                  & vbCrLf & vbCrLf & "[メニュー]→[仕訳科目設定]で、全ての転記種類で上記伝区の貸方科目が設定されているか確認して下さい。"
                        Exit Try
                    End If

                    ' Success needs both a readable master and both codes present; in every other
                    ' path the function returns -255.
                    lngFunctionValue = 0
                    Exit Try

                Case Else
                    PO_ErrMsg = "弥生仕訳マスタの読み込みに失敗しました。"
                    Exit Try

            End Select

        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod().Name
        End Try

        Read_C81_YAYOI_MiharaiKmk = lngFunctionValue
    End Function

    ''' <summary>
    ''' 弥生仕訳ワーク(売上)に金額(税抜含む)を更新します
    ''' </summary>
    ''' <param name="PI_TaxProcFl">(INP)消費税処理フラグ</param>
    ''' <param name="PI_ZeidenFl">(INP)全体税伝区分フラグ</param>
    ''' <param name="PI_KariGak_Sql">(INP)借方金額更新用SQL文</param>
    ''' <param name="PI_KariZei_Sql">(INP)借方消費税額更新用SQL文</param>
    ''' <param name="PI_KasiGak_Sql">(INP)貸方金額更新用SQL文</param>
    ''' <param name="PI_KasiZei_Sql">(INP)貸方消費税額更新用SQL文</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function Update_WF21_SIWAKE_URI( _
         ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
        , ByVal PI_ZeidenFl As FKDef.genmZeidenFl _
        , ByVal PI_KariGak_Sql As String _
        , ByVal PI_KariZei_Sql As String _
        , ByVal PI_KasiGak_Sql As String _
        , ByVal PI_KasiZei_Sql As String _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        ' Runs one UPDATE on WF21_SIWAKE_URI. The four expression parameters are pasted into the
        ' SET clause unquoted, so callers must pass valid SQL over the table's own columns, such
        ' as "(ZEIOFF + ZEI)" or "0".
        Dim lngFunctionValue As Integer = -255
        Dim strSQL As String
        Dim nRow As Integer
        Dim udtErr As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE WF21_SIWAKE_URI "
            strSQL = strSQL & "SET "
            ' Each SET expression reads only ZEIOFF, ZEI or IKKATUZEI, never the columns being
            ' assigned, so the order of the four assignments does not change the result.
            strSQL = strSQL & " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSQL = strSQL & " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSQL = strSQL & " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSQL = strSQL & " KASI_ZEI = " & PI_KasiZei_Sql & " "
            strSQL = strSQL & "WHERE "
            ' Rows are chosen only by tax-processing flag and line kind, written as integers, with
            ' no company or data-number filter. Every matching row in the work table is updated.
            strSQL = strSQL & " TAX_PROC_FL = " & CInt(PI_TaxProcFl) & " AND "
            strSQL = strSQL & " ZEIDEN_FL = " & CInt(PI_ZeidenFl) & " "

            ' Unlike the insert, there is no primary-key case: only a lock gets its own message.
            ' The row count is ignored, so updating zero rows still returns 0.
            udtErr = gcnnMain.RunSql(strSQL, nRow)
            Select Case udtErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                                & vbCrLf & "(弥生仕訳ワーク(売上)"
                    Exit Try 'ロックエラー
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の更新に失敗しました。"
                    Exit Try
            End Select

            lngFunctionValue = 0

        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod().Name
        End Try

        Update_WF21_SIWAKE_URI = lngFunctionValue
    End Function

    ''' <summary>
    ''' 弥生仕訳ワーク(仕入))に金額(税抜含む)を更新します
    ''' </summary>
    ''' <param name="PI_TaxProcFl">(INP)消費税処理フラグ</param>
    ''' <param name="PI_ZeidenFl">(INP)全体税伝区分フラグ</param>
    ''' <param name="PI_KariGak_Sql">(INP)借方金額更新用SQL文</param>
    ''' <param name="PI_KariZei_Sql">(INP)借方消費税額更新用SQL文</param>
    ''' <param name="PI_KasiGak_Sql">(INP)貸方金額更新用SQL文</param>
    ''' <param name="PI_KasiZei_Sql">(INP)貸方消費税額更新用SQL文</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function Update_WF21_SIWAKE_SIR( _
         ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
        , ByVal PI_ZeidenFl As FKDef.genmZeidenFl _
        , ByVal PI_KariGak_Sql As String _
        , ByVal PI_KariZei_Sql As String _
        , ByVal PI_KasiGak_Sql As String _
        , ByVal PI_KasiZei_Sql As String _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        ' Same as Update_WF21_SIWAKE_URI but against WF21_SIWAKE_SIR; the caller's expressions
        ' decide which side carries the tax, and rows are again chosen only by the two flags.
        Dim lngFunctionValue As Integer = -255
        Dim strSQL As String
        Dim nRow As Integer
        Dim udtErr As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE WF21_SIWAKE_SIR "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSQL = strSQL & " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSQL = strSQL & " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSQL = strSQL & " KASI_ZEI = " & PI_KasiZei_Sql & " "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TAX_PROC_FL = " & CInt(PI_TaxProcFl) & " AND "
            strSQL = strSQL & " ZEIDEN_FL = " & CInt(PI_ZeidenFl) & " "

            ' A lock error gets its own message, any other non-Ok status a generic one; either way
            ' the function returns -255. nRow is not checked.
            udtErr = gcnnMain.RunSql(strSQL, nRow)
            Select Case udtErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                                & vbCrLf & "(弥生仕訳ワーク(仕入)"
                    Exit Try 'ロックエラー
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の更新に失敗しました。"
                    Exit Try
            End Select

            lngFunctionValue = 0

        Catch exp As Exception
            ' As in the other functions, frame 0 names this function in the message after the
            ' exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod().Name
        End Try

        Update_WF21_SIWAKE_SIR = lngFunctionValue
    End Function

End Module
