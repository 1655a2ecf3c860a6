Imports System.Threading

''' <summary>
''' F23 奉行i連携設定：起動処理
''' </summary>
Module MDL_F23_Main

    ''' <summary>
    ''' Used as the caption of both message boxes that Main can show: the second-instance warning
    ''' and the error box in Finally.
    ''' </summary>
    Public Const C_MSGBOX_TITLE As String = "奉行i連携設定"
    ''' <summary>
    ''' Copied into gstrPgID before FK01_Initialize is called.
    ''' </summary>
    Public Const C_PG_ID As String = "F23"
    '１重起動制御用のMutex
    Private m_mutex As Mutex

    ''' <summary>
    ''' Windows Forms needs its UI thread to run in a single-threaded apartment, so the attribute
    ''' stays on this entry point.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        ' Collects the error text for the whole start-up. Whatever is left in it when Finally runs
        ' is shown once, so each failure path either fills it or leaves it empty on purpose.
        Dim wstrMsg As String = ""
        ' Becomes True only after WaitOne succeeds, so Finally releases the mutex only when this
        ' process owns it. Calling ReleaseMutex on a mutex that is not owned throws.
        Dim wbolMutex As Boolean = False
        Try
            '二重起動ならエラーメッセージを表示し、起動しない。
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' The mutex name is the folder path plus the assembly name plus ".exe", with
            ' backslashes removed. For example, "C:\Tools\App" and "F23" give "C:ToolsAppF23.exe".
            ' Copies started from different folders therefore get different names and do not block
            ' each other. A timeout of 0 tests ownership without waiting.
            If Not m_mutex.WaitOne(0, False) Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Exit Try goes straight to Finally. wstrMsg is still empty, so no second box
                ' appears, and wbolMutex is still False, so nothing is released.
                Exit Try
            End If
            wbolMutex = True

            ' Both settings must be applied before any form is created.
            ' SetCompatibleTextRenderingDefault throws once a window exists.
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            ' On a nonzero result the operation log, the main form and FK01_Finalize are all
            ' skipped, and Finally shows whatever is in wstrMsg.
            If FK01_Initialize(True, wstrMsg) <> 0 Then
                Exit Try
            End If

            '開始のログを書込む
            FK01_WriteOpeLog("起動", "")
            ' Run blocks until the main form closes, and only then is FK01_Finalize reached. An
            ' exception thrown from the form loop skips FK01_Finalize and goes to Catch.
            Application.Run(New FRM_F23_001)

            '終了処理
            FK01_Finalize()
        Catch ex As System.Exception
            ' Frame 0 of a trace built from the exception is the method that threw, so the message
            ' names the failing method rather than Main. The False argument skips file and line
            ' information.
            wstrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace(ex, False).GetFrame(0).GetMethod().ToString()
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If wbolMutex Then
                ' Released on the same thread that acquired it, which the Mutex class requires.
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module

Partial Module MDL_F23_001

    ''' <summary>
    ''' 奉行仕訳データを作成する：売上・入金・支払の仕訳ワーク（黒、赤黒転記ありなら赤も）、売上・仕入の金額設定、
    ''' 売上・入金・支払の仕訳の読込（g_UriSiwake、g_NykSiwake、g_ShaSiwake、転記方法ごと。未払オプションありなら
    ''' 支払は未払科目（C83_BUGYO）で）。
    ''' </summary>
    ''' <returns>0：正常、15：売上の出力対象なし、-100：中止、それ以外：エラー（PO_ErrMsg）</returns>
    Friend Function MakeSiwake(ByVal PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        ' Carries each step's result down the chain. Each later step runs only while nRet is still
        ' 0, so the first failure stops all work after it.
        Dim nRet As Integer
        ' Red postings are produced only when the output kind is Mi and red-black transfer is
        ' switched on. Otherwise only the black pass runs.
        Dim blnAkakuro As Boolean = g_nOutKbn = genmOutKbn.Mi AndAlso gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari
        ' These stay "" unless the unpaid option is on. Either way they are passed unchanged to
        ' ReadWkData_Sha.
        Dim strMiharaiKari As String = "", strMiharaiKasi As String = ""
        PO_ErrMsg = ""
        ' The arrays are reset to empty arrays rather than Nothing. ReadWkData_Uri_4_Gokei reads
        ' g_UriSiwake.Length and appends with ReDim Preserve. With an empty array, iFirst starts
        ' at -1, so 4 rows give an upper bound of 3.
        g_UriSiwake = New gtypSiwakeRec() {}
        g_NykSiwake = New gtypSiwakeRec() {}
        g_ShaSiwake = New gtypSiwakeRec() {}
        ' The three progress steps are recreated on every call, so PbrVal restarts at 0. Each
        ' reader adds to m_Step_ReadWk.PbrVal in its Finally block.
        m_Step_MakeWk = New typStepInfo With {.StepNo = 0, .PbrVal = 0, .PbrMax = 800}
        m_Step_SetKin = New typStepInfo With {.StepNo = 1, .PbrVal = 0, .PbrMax = 1100}
        m_Step_ReadWk = New typStepInfo With {.StepNo = 2, .PbrVal = 0, .PbrMax = 600}

        ' All four work tables are emptied before anything is inserted. If any delete fails, the
        ' method returns -255 before any work data is built.
        For Each strTbl As String In New String() {"WF23_SIWAKE_URI", "WF23_SIWAKE_NYK", "WF23_SIWAKE_SIR", "WF23_SIWAKE_SHA"}
            If gcnnMain.RunSql("DELETE FROM " & strTbl) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "奉行仕訳ワークの削除に失敗しました。"
                Return -255
            End If
        Next

        '売上
        nRet = Insert_WF23_SIWAKE_URI_Kuro(PO_ErrMsg)
        ' Red sales rows are added only after the black insert succeeds. MakeWkData_Aka receives
        ' the target table, the log table and the seek and insert routines to use.
        If nRet = 0 AndAlso blnAkakuro Then nRet = MakeWkData_Aka(PI_frmSyori, m_Step_MakeWk, "WF23_SIWAKE_URI", "DR11_URI_HD_LOG", AddressOf Seek_DR11_URI_HD_LOG, AddressOf Insert_WF23_SIWAKE_URI_Aka, PO_ErrMsg)
        '入金
        If nRet = 0 Then nRet = Insert_WF23_SIWAKE_NYK_Kuro(PO_ErrMsg)
        ' Same pattern as sales, using the payment-received tables and routines.
        If nRet = 0 AndAlso blnAkakuro Then nRet = MakeWkData_Aka(PI_frmSyori, m_Step_MakeWk, "WF23_SIWAKE_NYK", "DR71_NYUKN_HD_LOG", AddressOf Seek_DR71_NYUKN_HD_LOG, AddressOf Insert_WF23_SIWAKE_NYK_Aka, PO_ErrMsg)
        '支払
        If nRet = 0 Then nRet = MakeWkData_Sha(PI_frmSyori, PO_ErrMsg)
        '金額設定
        If nRet = 0 Then nRet = UpdateWkData_Uri(PI_frmSyori, PO_ErrMsg)
        If nRet = 0 Then nRet = UpdateWkData_Sir(PI_frmSyori, PO_ErrMsg)
        ' The unpaid accounts are read only when the option is on, and only if every build step
        ' before it returned 0.
        If nRet = 0 AndAlso gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then nRet = Read_C83_BUGYO_MiharaiKmk(g_nShaTenkiKbn, strMiharaiKari, strMiharaiKasi, PO_ErrMsg)
        ' Here every nonzero result, including 15, ends the method. This differs from the read
        ' loop below, which tolerates 15.
        If nRet <> 0 Then Return nRet

        '仕訳の読込（黒、赤黒転記ありなら赤も）
        Dim nUri As Integer = 15
        ' Black always runs first, then red when enabled. The readers append to the global arrays,
        ' so this order is also the order of entries within each array.
        For Each blnAka As Boolean In If(blnAkakuro, New Boolean() {False, True}, New Boolean() {False})
            nRet = ReadWkData_Uri(PI_frmSyori, blnAka, PO_ErrMsg)
            ' A sales result of 15 is tolerated, and any pass returning 0 sets nUri to 0. For
            ' example, black returning 15 and red returning 0 makes the method return 0.
            If nRet <> 0 AndAlso nRet <> 15 Then Return nRet
            If nRet = 0 Then nUri = 0
            nRet = ReadWkData_Nyk(PI_frmSyori, blnAka, PO_ErrMsg)
            ' A 15 from payments received or payments is ignored and has no effect on the value
            ' returned.
            If nRet <> 0 AndAlso nRet <> 15 Then Return nRet
            nRet = ReadWkData_Sha(PI_frmSyori, blnAka, PO_ErrMsg, strMiharaiKari, strMiharaiKasi)
            If nRet <> 0 AndAlso nRet <> 15 Then Return nRet
        Next
        ' Returns 15 only when every sales read returned 15, and 0 otherwise.
        Return nUri
    End Function

    Private Function ReadWkData_Uri(ByVal PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Case Else covers Denpyo and any unexpected value, so a sales reader is always called.
        Select Case g_nUriTenkiKbn
            Case genmTenkiKbn.DayGrp
                Return ReadWkData_Uri_2_DayGrp(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case genmTenkiKbn.ToriskGrp
                Return ReadWkData_Uri_3_ToriskGrp(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case genmTenkiKbn.Gokei
                Return ReadWkData_Uri_4_Gokei(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case Else
                Return ReadWkData_Uri_1_Denpyo(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
        End Select
    End Function

    ''' <summary>入金の読込：伝票単位と合計のみ（日単位・取引先単位の読込はない）</summary>
    Private Function ReadWkData_Nyk(ByVal PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Day and customer grouping have no reader for payments received. They return 15, which
        ' MakeSiwake treats as no data.
        Select Case g_nNykTenkiKbn
            Case genmTenkiKbn.Denpyo
                Return ReadWkData_Nyk_1_Denpyo(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case genmTenkiKbn.Gokei
                Return ReadWkData_Nyk_4_Gokei(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case Else
                Return 15
        End Select
    End Function

    ''' <summary>支払の読込：伝票単位、取引先単位、合計（日単位の読込はない）</summary>
    Private Function ReadWkData_Sha(ByVal PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String, ByVal PI_MiharaiKari As String, ByVal PI_MiharaiKasi As String) As Integer
        ' Only day grouping and unknown values fall through to 15.
        Select Case g_nShaTenkiKbn
            Case genmTenkiKbn.Denpyo
                Return ReadWkData_Sha_1_Denpyo(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg, PI_MiharaiKari, PI_MiharaiKasi)
            Case genmTenkiKbn.ToriskGrp
                Return ReadWkData_Sha_3_ToriskGrp(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg, PI_MiharaiKari, PI_MiharaiKasi)
            Case genmTenkiKbn.Gokei
                Return ReadWkData_Sha_4_Gokei(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg, PI_MiharaiKari, PI_MiharaiKasi)
            Case Else
                Return 15
        End Select
    End Function

    ''' <summary>
    ''' 奉行仕訳ワークに支払情報を追加する（黒）：今の支払伝票から、赤（Insert_WF23_SIWAKE_SHA_Aka）と同じ項目を、
    ''' 入金の黒と同じ条件（出力区分、出力基準の伝票日付か締日、転記方法）で。
    ''' </summary>
    ''' <returns>-255：エラー、0：正常</returns>
    Private Function Insert_WF23_SIWAKE_SHA_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only after the INSERT succeeds. Every failure path leaves -255 and puts the
        ' reason in PO_ErrMsg.
        Insert_WF23_SIWAKE_SHA_Kuro = -255

        Try

            PO_ErrMsg = ""

            Dim iRtn As Com01Def.Com01Err
            Dim strSQL As String = ""

            ' INSERT … SELECT matches columns by position, so this column list and the SELECT list
            ' below must keep the same order and count.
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
            ' The enum is written into the SQL as its number.
            strSQL = strSQL & " " & CInt(enmDataKbn.Tenki) & " AS DATA_KBN, "                                    'データ区分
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
            ' The header's transfer flag is copied as it is, while LOG_FL is always set to None.
            strSQL = strSQL & " SHL.TENSO_FL, "                                                  '転送フラグ
            strSQL = strSQL & " " & CInt(FKDef.genmLogKbn.None) & " AS LOG_FL, "                 'ログフラグ
            strSQL = strSQL & " SHL.MNT_YMD, "                                                   '異動日付
            strSQL = strSQL & " SBL.DENKU_CD, "                                                      '伝区コード
            strSQL = strSQL & " DK.DENKU_RM, "                                                       '伝区略名称
            strSQL = strSQL & " DK.KNG_FUGO, "                                                       '金額符号
            ' A missing account row yields '' instead of NULL.
            strSQL = strSQL & " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "                         '部行補助科目名称
            strSQL = strSQL & " SBL.TEG_NO, "                                                        '手形番号
            strSQL = strSQL & " SBL.TEG_YMD, "                                                       '手形期日
            strSQL = strSQL & " SBL.KIN, "                                                           '金額
            strSQL = strSQL & " SBL.ZEIOFF, "                                                        '税抜金額
            strSQL = strSQL & " SBL.ZEI, "                                                           '税額
            strSQL = strSQL & " SBL.MIHA_KIN, "                                                    '未払金額
            ' When KARI_BUN_FL is 1, the debit account depends on the account kind: KOZA_SYU 2
            ' gives KARI_BUN_KMK1 and 1 gives KARI_BUN_KMK2. Any other kind falls back to
            ' KARI_KMK. So does a line with no M24_KOZA match, because the LEFT JOIN leaves
            ' KOZA_SYU NULL.
            strSQL = strSQL & " CASE BSM.KARI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & FKDef.genmKozaSyu.Toza & " THEN BSM.KARI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & FKDef.genmKozaSyu.Futu & " THEN BSM.KARI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE BSM.KARI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE BSM.KARI_KMK "
            strSQL = strSQL & " END AS KARI_KMK, "                                                   '借方科目名称
            ' The same rule applies to the credit side, using the KASI_ columns.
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
            strSQL = strSQL & " D81_SHA_HD AS SHL "
            ' Each body line gives one row. A header with no body lines contributes nothing.
            strSQL = strSQL & " INNER JOIN D82_SHA_BD AS SBL ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.DATA_NO = SBL.DATA_NO) "
            ' These are inner joins, so a body line is left out with no error if its slip kind,
            ' supplier, department or C83_BUGYO row is missing.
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
            ' This is a LEFT JOIN, so lines without an account are kept. Their KOZA_SYU is NULL,
            ' which sends both CASE expressions above to their ELSE branches.
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.KOZA_CD = KZ.KOZA_CD) "
            ' Only slip kinds flagged with SIWAKE_FL = 1 are taken, together with C83_BUGYO rows
            ' for the vehicle-expense transfer mode. If nothing matches, nothing is inserted.
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DK.SIWAKE_FL = " & FKDef.genmSiwakeFl.Ari & " AND "
            ' Numbers are concatenated directly; string values are quoted, with any single quote
            ' doubled.
            If g_nOutKbn = genmOutKbn.Sumi Then
                strSQL = strSQL & " SHL.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            Else
                strSQL = strSQL & " SHL.TENSO_FL <> " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            End If
            ' A blank From or To date simply drops that bound, so two blank dates mean no date
            ' filter. In closing-date mode, the From date is converted with Com06_DDto99 and
            ' matched exactly, and a blank From date means no closing-date filter.
            If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                If g_sDenYmdFr.Trim <> "" Then strSQL = strSQL & " SHL.DEN_YMD >= '" & Replace(g_sDenYmdFr, "'", "''") & "' AND "
                If g_sDenYmdTo.Trim <> "" Then strSQL = strSQL & " SHL.DEN_YMD <= '" & Replace(g_sDenYmdTo, "'", "''") & "' AND "
            ElseIf g_sDenYmdFr.Trim <> "" Then
                strSQL = strSQL & " SHL.SIME_YMD = '" & Replace(Com06_DDto99(g_sDenYmdFr), "'", "''") & "' AND "
            End If
            ' Limits BSM to the C83_BUGYO rows whose transfer mode matches the current payment
            ' mode.
            strSQL = strSQL & " BSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
            ' The company condition comes last and has no trailing AND. Every condition before it
            ' must therefore end with "AND ", and a new condition has to be inserted above this
            ' line.
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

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

            ' Reached only when RunSql returns 0, including the case where no rows matched.
            Insert_WF23_SIWAKE_SHA_Kuro = 0

        Catch ex As Exception
            ' Frame 0 of a new trace is this method, so the message names this function, not the
            ' line that threw. The return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

    End Function

End Module
