' Builds accounting work data for the journal step. Insert_WF23_SIWAKE_SHA_Aka copies one payment
' log entry into WF23_SIWAKE_SHA with a single INSERT … SELECT, joining header and body log rows
' to several lookup tables and picking debit and credit account names. UpdateWkData_Uri and
' UpdateWkData_Sir run a fixed sequence of amount passes through Update_WF23_SIWAKE_URI and
' Update_WF23_SIWAKE_SIR, and pick the sequence from a transfer-kind global. Each pass moves the
' shared m_Step_SetKin progress value forward. Every function returns -255 until it fully
' succeeds, then returns 0, and puts failure text in PO_ErrMsg for the caller to show.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Printing


Partial Module MDL_F23_001

    ''' <summary>
    ''' Progress state shared by both UpdateWkData functions. Each completed pass adds 100 or 50 to
    ''' PbrVal and redraws the bar with StepNo and PbrMax. A full run of either function adds 3×100
    ''' + 2×50 + 100 = 500, so running both from PbrVal 0 ends at 1000. Nothing here resets PbrVal
    ''' or sets PbrMax, so whoever starts the step must set them first.
    ''' </summary>
    Dim m_Step_SetKin As typStepInfo

    '汎用テーブル
    Public g_nSirTenkiKbn As genmTenkiKbn                              ' DMCG_仕入転記区分
    ''' <summary>
    ''' Used only as a filter on C83_BUGYO.TENKI_KBN in the payment insert, so only mapping rows for
    ''' the current transfer kind supply account names.
    ''' </summary>
    Public g_nShaTenkiKbn As genmTenkiKbn                              ' DMCG_車両費転記区分

    '**********************************************************************************
    '   機能        : WF23_SIWAKE_SHAワークデータ追加(支払) (赤)
    '   返り値      :
    '   機能説明    :
    '   備考        : 
    '**********************************************************************************
    Private Function Insert_WF23_SIWAKE_SHA_Aka(
                ByVal PI_DataNo As Integer,
                ByVal PI_MntYmd As String,
                ByVal PI_DataKbn As enmDataKbn,
                ByRef PO_ErrMsg As String,
    Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' Stays -255 on every early exit and on any exception, so callers must treat any non-zero
        ' result as failure and read PO_ErrMsg.
        Insert_WF23_SIWAKE_SHA_Aka = -255

        Try

            ' Cleared up front so a successful call never hands back text left over from an
            ' earlier call through the same ByRef variable.
            PO_ErrMsg = ""

            Dim iRtn As Com01Def.Com01Err
            Dim strSQL As String = ""

            ' The column list and the SELECT list below are matched by position, not by name. Any
            ' column added, removed or reordered here must be changed in the same place in the
            ' SELECT, or values land in the wrong columns.
            strSQL = strSQL & "INSERT INTO WF23_SIWAKE_SHA ("
            strSQL = strSQL & " DATA_KBN, "           'データ区分
            strSQL = strSQL & " DATA_NO, "            'データ番号
            strSQL = strSQL & " MEI_SEQ,"             '明細SEQ
            strSQL = strSQL & " LINE_NO, "            'LINE_NO
            strSQL = strSQL & " DEN_YMD, "            '伝票日付
            strSQL = strSQL & " DEN_NO, "             '伝票番号
            strSQL = strSQL & " SIRSK_CD, "           '仕入先コード
            strSQL = strSQL & " M42_SIRSK_RM, "       '仕入先略名称
            strSQL = strSQL & " M42_BUGYO_TORISK, "   '部行取引先名称
            strSQL = strSQL & " M28_BUGYO_BMN, "      '部行部門名称
            strSQL = strSQL & " TEKI_NM1, "           '摘要1
            strSQL = strSQL & " TEKI_NM2, "           '摘要2
            strSQL = strSQL & " TENSO_FL, "           '転送フラグ
            strSQL = strSQL & " LOG_FL, "             'ログフラグ
            strSQL = strSQL & " MNT_YMD, "            '異動日付
            strSQL = strSQL & " DENKU_CD, "           '伝区コード
            strSQL = strSQL & " DENKU_RM, "           '伝区略名称
            strSQL = strSQL & " KNG_FUGO, "           '金額符号
            strSQL = strSQL & " M24_BUGYO_HJO, "      '部行補助科目名称
            strSQL = strSQL & " TEG_NO, "             '手形番号
            strSQL = strSQL & " TEG_YMD, "            '手形期日
            strSQL = strSQL & " KIN, "                '金額
            strSQL = strSQL & " ZEIOFF, "             '税抜金額
            strSQL = strSQL & " ZEI, "                '税額
            strSQL = strSQL & " MIHA_KIN, "           '未払金額
            strSQL = strSQL & " KARI_KMK, "           '借方科目名称
            strSQL = strSQL & " KASI_KMK "            '貸方科目名称
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            ' The enum is concatenated as its numeric value, so every row inserted by one call
            ' carries the same constant data kind.
            strSQL = strSQL & " " & PI_DataKbn & " AS DATA_KBN, "                                    'データ区分
            strSQL = strSQL & " SHL.DATA_NO, "                                                       'データ番号
            strSQL = strSQL & " SBL.MEI_SEQ,"                                                        '明細SEQ
            strSQL = strSQL & " SBL.LINE_NO, "                                                       'LINE_NO
            strSQL = strSQL & " SHL.DEN_YMD, "                                                       '伝票日付
            strSQL = strSQL & " SHL.DEN_NO, "                                                        '伝票番号
            strSQL = strSQL & " SHL.SIRSK_CD, "                                                      '仕入先コード
            strSQL = strSQL & " SR.SIRSK_RM AS M42_SIRSK_RM, "                                       '仕入先略名称
            strSQL = strSQL & " SR.BUGYO_TORISK AS M42_BUGYO_TORISK, "                               '部行取引先名称
            strSQL = strSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "                                     '部行部門名称
            strSQL = strSQL & " SHL.TEKI_NM1, "                                                      '摘要1
            strSQL = strSQL & " SHL.TEKI_NM2, "                                                      '摘要2
            ' For Rireki_Del rows, the transfer flag, log flag and change date are replaced with
            ' the Henko and Delete constants and PI_MntYmd_Del. For every other data kind they are
            ' copied from the header log row. Callers passing Rireki_Del therefore need to supply
            ' PI_MntYmd_Del; other kinds ignore it.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                strSQL = strSQL & " " & FKDef.genmTensoFl.Henko & " AS TENSO_FL, "                                         '転送フラグ
                strSQL = strSQL & " " & FKDef.genmLogKbn.Delete & " AS LOG_FL, "                                           'ログフラグ
                ' Single quotes are doubled so the value cannot end the SQL string literal early.
                ' The same is done for PI_MntYmd and gstrKaiCd further down.
                strSQL = strSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "        '異動日付
            Else
                strSQL = strSQL & " SHL.TENSO_FL, "                                                  '転送フラグ
                strSQL = strSQL & " SHL.LOG_FL, "                                                    'ログフラグ
                strSQL = strSQL & " SHL.MNT_YMD, "                                                   '異動日付
            End If
            strSQL = strSQL & " SBL.DENKU_CD, "                                                      '伝区コード
            strSQL = strSQL & " DK.DENKU_RM, "                                                       '伝区略名称
            strSQL = strSQL & " DK.KNG_FUGO, "                                                       '金額符号
            ' KZ comes from a LEFT JOIN, so a body row with no matching account would give NULL
            ' here. ISNULL turns that into an empty string instead.
            strSQL = strSQL & " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "                         '部行補助科目名称
            strSQL = strSQL & " SBL.TEG_NO, "                                                        '手形番号
            strSQL = strSQL & " SBL.TEG_YMD, "                                                       '手形期日
            strSQL = strSQL & " SBL.KIN, "                                                           '金額
            strSQL = strSQL & " SBL.ZEIOFF, "                                                        '税抜金額
            strSQL = strSQL & " SBL.ZEI, "                                                           '税額
            strSQL = strSQL & " SBL.MIHA_KIN, "                                                    '未払金額
            ' Debit name: when KARI_BUN_FL is 1, the account type of the body's KOZA_CD picks the
            ' column. Toza gives KARI_BUN_KMK1 and Futu gives KARI_BUN_KMK2. Any other type, or no
            ' KZ row (KOZA_SYU is NULL and matches no WHEN), falls back to KARI_KMK. For example,
            ' flag 1 with a Futu account yields KARI_BUN_KMK2, while flag 0 always yields
            ' KARI_KMK.
            strSQL = strSQL & " CASE BSM.KARI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & FKDef.genmKozaSyu.Toza & " THEN BSM.KARI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & FKDef.genmKozaSyu.Futu & " THEN BSM.KARI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE BSM.KARI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE BSM.KARI_KMK "
            strSQL = strSQL & " END AS KARI_KMK, "                                                   '借方科目名称
            ' Credit name follows the same rule as the debit name, using the KASI_* columns and
            ' KASI_BUN_FL.
            strSQL = strSQL & " CASE BSM.KASI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & FKDef.genmKozaSyu.Toza & " THEN BSM.KASI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & FKDef.genmKozaSyu.Futu & " THEN BSM.KASI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE BSM.KASI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE BSM.KASI_KMK "
            strSQL = strSQL & " END AS KASI_KMK "                                                    '貸方科目名称
            strSQL = strSQL & "FROM "
            ' Header and body are joined on company, data number and change date, so only body
            ' rows from the same log snapshot as the selected header are copied.
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "
            strSQL = strSQL & " INNER JOIN DR82_SHA_BD_LOG AS SBL ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.DATA_NO = SBL.DATA_NO AND "
            strSQL = strSQL & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            ' The joins to C06_DENKU, C83_BUGYO, M42_SIRSK and M28_BUKA are INNER joins. A body or
            ' header lacking a matching master row is silently left out of the work table rather
            ' than causing an error.
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS SR ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.BUKA_CD = BK.BUKA_CD) "
            ' LEFT JOIN keeps body rows whose KOZA_CD has no M24_KOZA entry. Those rows take the
            ' fallback account names and an empty auxiliary name.
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.KOZA_CD = KZ.KOZA_CD) "
            strSQL = strSQL & "WHERE "
            ' Only slip categories whose SIWAKE_FL equals Ari produce journal rows. Rows with
            ' other categories in the same entry are skipped.
            strSQL = strSQL & " DK.SIWAKE_FL = " & FKDef.genmSiwakeFl.Ari & " AND "
            ' PI_DataNo and PI_MntYmd together select one log entry of the current company
            ' (gstrKaiCd) to copy.
            strSQL = strSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            strSQL = strSQL & " BSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' A return of 0 means success. Each non-zero code is mapped below to a message naming
            ' the payment work table, so the user can tell which insert failed.
            iRtn = FK01.gcnnMain.RunSql(strSQL, 0)

            '失敗
            If iRtn <> 0 Then

                '主キー重複
                If iRtn = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(支払))"
                    Exit Function

                    'ロックエラー
                ElseIf iRtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(支払))"
                    Exit Function

                Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の追加に失敗しました。"
                    Exit Function
                End If
            End If

            ' Reached only when RunSql returned 0, so 0 here means the INSERT itself succeeded.
            Insert_WF23_SIWAKE_SHA_Aka = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method. The message gets the exception
            ' text plus this method's declaring type and name, while the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

    End Function

    '************************************************************************************
    '   機能        : 仕訳作成（売上）
    '   返り値      :
    '   機能説明    :
    '   備考        :
    '************************************************************************************
    Private Function UpdateWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Starts at failure. If any pass below fails, the function exits at once, keeping -255 and
        ' the failing pass's PO_ErrMsg. Earlier passes that already ran are not undone here.
        UpdateWkData_Uri = -255

        Try

            PO_ErrMsg = ""

            ' The sales transfer kind picks one of two pass sequences. Both run three voucher
            ' passes (DenSoto, DenMeisaiSoto, DenUti), then two billing passes (SeiqSoto normal
            ' line and tax line), then the no-tax pass. Any other value skips every pass, returns
            ' 0 and leaves progress unchanged.
            Select Case g_nUriTenkiKbn
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                    ' In this branch, the third amount expression is "ZEIOFF" for the external-tax
                    ' voucher passes and "(ZEIOFF + ZEI)" only for DenUti. The first expression is
                    ' always "(ZEIOFF + ZEI)" and the fourth is "ZEI".
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "ZEIOFF", "ZEI", PO_ErrMsg) <> 0 Then Exit Function   '伝票（通常行）
                    ' Each voucher pass is worth 100 progress units. The bar is redrawn after each
                    ' one so the display follows the passes that have finished.
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "ZEIOFF", "ZEI", PO_ErrMsg) <> 0 Then Exit Function   '伝票（明細行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Function   '伝票（内計）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' The tax calculation setting chooses the billing pair. With Gyou, the normal
                    ' line uses the ZEIOFF/ZEI columns and the tax line uses ZEI. Otherwise the
                    ' normal line carries only ZEIOFF with "0" for tax, and the tax line uses the
                    ' IKKATUZEI column in the first, third and fourth expressions.
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then                                                      '伝票（通常）
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "ZEIOFF", "ZEI", PO_ErrMsg) <> 0 Then Exit Function    '請求（通常）
                        ' The two billing passes are worth 50 each, so together they equal one
                        ' voucher pass.
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "0", "ZEI", "ZEI", PO_ErrMsg) <> 0 Then Exit Function             '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function           '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "0", "IKKATUZEI", "IKKATUZEI", PO_ErrMsg) <> 0 Then Exit Function '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    ' The no-tax pass always runs last and passes only ZEIOFF, with "0" for both
                    ' tax-related expressions.
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function                           '税無し
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' This branch matches the first one except that the DenSoto, DenMeisaiSoto and
                ' Gyou normal-line billing passes use "(ZEIOFF + ZEI)" instead of "ZEIOFF" as the
                ' third expression. The DenUti, tax-line, non-Gyou and no-tax passes are
                ' unchanged.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Gokei
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Function '伝票（通常行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Function '伝票（明細行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Function '伝票（内計）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then                                                      '伝票（通常）
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Function     '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "0", "ZEI", "ZEI", PO_ErrMsg) <> 0 Then Exit Function             '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function           '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "0", "IKKATUZEI", "IKKATUZEI", PO_ErrMsg) <> 0 Then Exit Function '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function                           '税無し
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            End Select

            ' Set only after every pass in the selected branch has returned 0, or when the
            ' transfer kind matched no branch.
            UpdateWkData_Uri = 0

        Catch ex As Exception
            ' Reports the exception with this method's type and name. The partially advanced
            ' progress value is left as it was.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

    End Function

    '************************************************************************************
    '   機能        : 仕訳作成（仕入）
    '   返り値      :
    '   機能説明    :
    '   備考        :
    '************************************************************************************
    Private Function UpdateWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Same contract as the sales version: -255 until every pass succeeds, with the failing
        ' pass's message left in PO_ErrMsg.
        UpdateWkData_Sir = -255

        Try

            PO_ErrMsg = ""

            ' The purchase sequence has the same order and the same progress steps as the sales
            ' one. The amount expressions sit in other positions, though. Here the first
            ' expression is the net or gross amount, the second is "ZEI", the third is "(ZEIOFF +
            ' ZEI)" and the fourth is "0". The sales calls put "0" second and the tax amount
            ' fourth.
            Select Case g_nSirTenkiKbn
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                    ' For Denpyo and ToriskGrp, the external-tax voucher passes pass "ZEIOFF" as
                    ' the first expression. Only DenUti passes "(ZEIOFF + ZEI)" there.
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '伝票（通常行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '伝票（明細行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '伝票（内計）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    ' With Gyou, the billing normal line passes ZEIOFF/ZEI and the tax line passes
                    ' ZEI in the first three positions. Otherwise the normal line passes ZEIOFF
                    ' with "0" for tax, and the tax line passes IKKATUZEI in the first three
                    ' positions.
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then                                                             '伝票（通常）
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then Exit Function                '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function    '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", PO_ErrMsg) <> 0 Then Exit Function        '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If
                    ' The no-tax pass is the same in both purchase branches and matches the sales
                    ' no-tax pass: ZEIOFF with "0" elsewhere.
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function '税無し
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' This branch differs from the first only in the first expression of the DenSoto,
                ' DenMeisaiSoto and Gyou normal-line billing passes. Those change from "ZEIOFF" to
                ' "(ZEIOFF + ZEI)". Every other call is identical.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Gokei
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '伝票（通常行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '伝票（明細行）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '伝票（内計）
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then                                                           '伝票（通常）
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Function '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then Exit Function            '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function    '請求（通常）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", PO_ErrMsg) <> 0 Then Exit Function    '請求（税）
                        m_Step_SetKin.PbrVal += 50 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Function '税無し
                    m_Step_SetKin.PbrVal += 100 : PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            End Select

            ' Like the sales version, this is reached with 0 also when g_nSirTenkiKbn matches
            ' neither branch. In that case no pass has run and no progress has been added.
            UpdateWkData_Sir = 0

        Catch ex As Exception
            ' Builds the same kind of exception message as the other functions. The return value
            ' stays -255, so the caller stops the journal step.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

    End Function

End Module
