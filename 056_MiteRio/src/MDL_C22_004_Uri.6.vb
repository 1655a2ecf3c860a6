Option Strict Off
Option Explicit On

Partial Module MDL_C22_004_Uri

    '   関数名    ：SetUriStructForAdd
    '   機能      ：売上伝票（売上ヘッダー）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriStructForAdd(ByVal PI_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_ErrMsg As String) As Integer

        ' 0 means the struct is complete. -50 means at least one error was logged to m_ImpErrLst.
        ' -255 means an exception was caught, and its message is only in PO_ErrMsg, not in the
        ' error list.
        Dim lngFncRtn As Integer = -255 'Function Return
        Dim intRtn As Integer
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            '変数初期化
            PO_HdStruct.Initialize()

            '直接設定する項目
            PO_HdStruct.KAISYA_CD = gstrKaiCd                   '会社CD

            ' The file's DEN_NO is read only when the sales numbering method is Nyuryoku. A blank
            ' or non-numeric value then throws, and the function returns -255.
            If g_Saiban.SaibanHou_Uri = genmSaibanHou.Nyuryoku Then
                PO_HdStruct.DEN_NO = CType(PI_ImpData("DEN_NO"), Integer)       '伝票No
            Else
                PO_HdStruct.DEN_NO = 0                          '伝票No
            End If
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString    '伝票日付

            ' -100 is the one failure with its own message: the slip date is older than the oldest
            ' registered fiscal period. On any failure the remaining header fields keep their
            ' Initialize values and the function returns -50.
            intRtn = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If intRtn <> 0 Then
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf &
                                "売上日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" & PO_HdStruct.DEN_YMD & ")"
                End If
                AddToImpErrLst(m_ImpErrLst, CType(PI_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            Else

                PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString   ' 使用日程
                PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString       ' 開始日
                PO_HdStruct.KIKAN_END_YMD = PI_ImpData("KIKAN_END_YMD").ToString    ' 返却終了案内日
                PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString     ' 配達希望年月日

                If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then                ' 配達希望時間（時）
                    ' Slices the untrimmed value, so it needs at least four characters, e.g.
                    ' "0930" becomes "09:30". A shorter value throws, and the function then
                    ' returns -255. Leading spaces are not removed before slicing.
                    PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
                Else                                                                ' 配達希望時間（分）
                    PO_HdStruct.HAIT_TIME = ""
                End If

                ' A blank delivery time class falls back to the fixed code "2000". The return time
                ' class below does the same.
                If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                    PO_HdStruct.HAIT_KBN = "2000"                              ' 配達希望時間帯区分
                Else
                    PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
                End If

                PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString     ' 配達時間指定
                PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString         ' 終了日

                If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                    PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
                Else
                    PO_HdStruct.HENK_TIME = ""
                End If

                If Trim(PI_ImpData("HENK_KBN").ToString) = "" Then
                    PO_HdStruct.HENK_KBN = "2000"                              ' 返却時間帯区分
                Else
                    PO_HdStruct.HENK_KBN = PI_ImpData("HENK_KBN").ToString
                End If

                PO_HdStruct.HENK_JOKEN = PI_ImpData("HENK_JOKEN").ToString

                PO_HdStruct.KIKAN = PI_ImpData("KIKAN").ToString               ' 期間
                FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)         ' 集計対象年月
                PO_HdStruct.SIME_YMD = Com06_DDto99(PI_ImpData("SIME_YMD").ToString)   ' 請求締年月日
                ' KEIJO_FL, GENKAKE_FL and TAX_PROC_FL are cast straight to their enums. A DBNull
                ' or non-numeric cell throws and returns -255.
                PO_HdStruct.KEIJO_FL = CType(PI_ImpData("KEIJO_FL"), genmKeijoFl)       ' 計上済フラグ
                ' A negative TokskLstIdx means the row has no match in g_TokskLst. In that case
                ' SEQSK_CD is not set from the master.
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.SEQSK_CD.Trim   ' 請求先CD１
                End If
                PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString     ' 得意先CD
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.SEQSK_CD.Trim   ' 請求先CD１
                End If
                PO_HdStruct.TOKSK_NM1 = PI_ImpData("TOKSK_NM1").ToString.Trim   ' 得意先名１
                PO_HdStruct.TOKSK_NM2 = PI_ImpData("TOKSK_NM2").ToString.Trim   ' 得意先名２
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString   ' 御担当
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString   ' 得意先TEL
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData("GENKAKE_FL"), genmGenKakeFl) ' 原掛区分
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData("TAX_PROC_FL"), genmTaxProcFl)    ' 消費税区分
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString        ' 担当者CD
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString        ' 部課CD
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString       ' 事業所CD

                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim

                PO_HdStruct.NOUNYU_CD = PI_ImpData("NOUNYU_CD").ToString.Trim        ' 納入先ＣＤ
                PO_HdStruct.NOUNYU_NM1 = PI_ImpData("NOUNYU_NM1").ToString.Trim        ' 納入先名１
                PO_HdStruct.NOUNYU_NM2 = PI_ImpData("NOUNYU_NM2").ToString.Trim        ' 納入先名２
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim        ' 郵便Ｎｏ
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim        ' 住所１
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim        ' 住所２
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim        ' 電話Ｎｏ
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim        ' 摘要CD
                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim        ' 摘要名1
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim        ' 摘要名2
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim        ' メモ
                PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim        ' 取引方法
                PO_HdStruct.SIHARAI_CD = PI_ImpData("SIHARAI_CD").ToString.Trim        ' 支払条件
                PO_HdStruct.MOKUTEKI_CD = PI_ImpData("MOKUTEKI_CD").ToString.Trim        ' 目的
                PO_HdStruct.CHECK_FL = 0                                                ' チェックフラグ
                PO_HdStruct.DEN_FL = 0                                                  ' 伝票フラグ
                ' Marks the header as created by import, as opposed to screen entry.
                PO_HdStruct.IMPORT_FL = 1                                               ' Importデータフラグ
                PO_HdStruct.INPMAN = gstrInpMan                                         ' 入力者CD

                ' KNG_HSU_FL and TAX_HSU_FL are later read by the detail builders for amount and
                ' tax rounding. So the header must be built before its details. With no customer
                ' match they stay as Initialize left them.
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.KNG_HSU_FL = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.KNG_HSU_FL
                End If
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.TAX_HSU_FL
                End If

                '2018/02/13 ADD START ---------------------------------------------------------------------
                PO_HdStruct.CNTER_Tok = -1
                '2018/02/13 ADD  END  ---------------------------------------------------------------------

                '更新指示
                PO_HdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            End If

            ' Only the date-check failure sets ErrFl in this function. Every other failure here is
            ' an exception.
            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            ' GetFrame(0) of a trace made inside the handler names this function, not the method
            ' that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)             'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function


    '   関数名    ：SetUriBdStructForAdd
    '   機能      ：売上伝票（売上明細）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriBdStructForAdd(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255     'Function Return
        Dim strKIKAN_SIM As String = ""     '対象期間終了年月日
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize() '変数初期化
            PO_BdStruct.DelChk = False 'DELチェックボックス
            ' MEI_SEQ and LINE_NO both come from the caller's sequence. Numbering and uniqueness
            ' are the caller's responsibility.
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区

            ' Imported lines carry no order link, so the order number and sequence fields are
            ' cleared.
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0

            '20240724 20240428_資料2.2.3-1 ADD↓
            If CType(PO_ImpData("HinLstIdx"), Integer) >= 0 Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim     ' 倉庫CD
            End If
            '20240724 20240428_資料2.2.3-1 ADD↑
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         ' 品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString           ' 品種区分CD

'20240724 20240428_資料2.2.3-1 MOD↓
            If CType(PO_ImpData("HinSyuLstIdx"), Integer) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CType(PO_ImpData("HinSyuLstIdx"), Integer)).HinSyuMst.HIN_SYU_BNR
            End If
'20240724 20240428_資料2.2.3-1 MOD↑

            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)           ' 数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim         ' 単位名称
            PO_BdStruct.TANKA = CType(PO_ImpData("TANKA"), Decimal)           ' 単価

            '自動計算
            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CType(PO_ImpData("KIN"), Decimal) ' 金額
            Else
                ' Calculation failures log the row and carry on. Later steps still run, so one row
                ' can add several entries to m_ImpErrLst.
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, CType(PO_HdStruct.KNG_HSU_FL, genmKngHsuFl), PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                    ErrFl = True
                End If
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim           '備考2

            ' CHECK_MK and KOUSEI_SUR are cast without checks. A blank or non-numeric value ends
            ' the row with -255.
            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' メーカーチェック
            PO_BdStruct.KOUSEI_SUR = CType(PO_ImpData("KOUSEI_SUR"), Decimal)     ' 構成数

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString             '課税CD

            ' The tax rate is looked up for the slip date, not for the rental start or end date.
            strKIKAN_SIM = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strKIKAN_SIM) '消費税率
            ' Must follow the final KIN, because ZEIOFF and ZEI are both derived from it.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.IKKATUZEI = 0                                    ' 一括前税額
            ' Only rental-lump items with an end date get their period from the period price
            ' table. The lookup covers START_YMD to END_YMD.
            If PO_BdStruct.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu Then ' レンタル・一括
                If PO_HdStruct.END_YMD.Trim <> "" Then
                    '期間指定にて期間単価テーブルから対象期間に該当する期間とその単価を取得（期間単位の時かつ、終了日が設定されている時）
                    Dim strKIKAN_OT As String = ""
                    Dim intFncRtn As Integer = GetMatchIdxFromKikanTnkLst(PO_BdStruct.HIN_CD,
                                                                          PO_HdStruct.START_YMD, PO_HdStruct.END_YMD,
                                                                          Nothing, Nothing, strKIKAN_OT, PO_ErrMsg, True)
                    If intFncRtn <> 0 Then
                        ' Exit Try leaves the return at -255 and skips cost, cost tax, INPMAN and
                        ' KousinSiji. PO_ErrMsg holds the period lookup's message, and this row is
                        ' not added to m_ImpErrLst here.
                        Exit Try
                    End If
                    PO_BdStruct.KIKAN = strKIKAN_OT                      ' 期間
                End If
            End If

            '画面入力対象外項目（ここからセット）
            If IsKoumokuSelected("GENTANKA") Then
                PO_BdStruct.GENTANKA = CType(PO_ImpData("GENTANKA"), Decimal) ' 原単価
            Else
                ' With no GENTANKA column, the cost price comes from the item master. If HinLstIdx
                ' is negative, GENTANKA stays at its Initialize value.
                If CType(PO_ImpData("HinLstIdx"), Integer) >= 0 Then
                    ' 原単価取得（原単価抜き、原価方法）
                    Dim curHGEN_TNK_NUKI As Decimal = g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.HGEN_TNK_NUKI
                    Dim enmHGENKA_HOU As genmGenkaHou = g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.GENKA_HOU

                    ' 仕入単価の抽出（原単価・最終仕入単価の場合）
                    If enmHGENKA_HOU = genmGenkaHou.LastSir Then     ' 最終仕入単価
                        ' The last purchase price is fetched using the header tax flag, the line
                        ' tax rate and the slip date. Any change to ZEIRIT must happen before this
                        ' call.
                        If GetLastSirTnk(PO_BdStruct.HIN_CD, CType(PO_HdStruct.TAX_PROC_FL, genmTaxProcFl), PO_BdStruct.ZEIRIT,
                                        PO_HdStruct.DEN_YMD, PO_BdStruct.GENTANKA, PO_ErrMsg) <> 0 Then
                            AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                            ErrFl = True
                        End If
                    End If
                    ' A zero cost price falls back to the item master's HGEN_TNK_NUKI. This
                    ' happens when the last-purchase lookup gives zero or fails, and also when the
                    ' costing method is not LastSir.
                    If PO_BdStruct.GENTANKA = 0 Then
                        PO_BdStruct.GENTANKA = curHGEN_TNK_NUKI
                    End If
                End If
            End If

            If IsKoumokuSelected("GENKA") Then
                PO_BdStruct.GENKA = CType(PO_ImpData("GENKA"), Decimal) ' 原価
            Else
                If AutoCalc_Genka(PO_BdStruct.SUR, PO_BdStruct.GENTANKA, CType(PO_BdStruct.Hin_GENKA_HOU, genmGenkaHou), CType(PO_HdStruct.KNG_HSU_FL, genmKngHsuFl), PO_BdStruct.GENKA, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                    ErrFl = True
                End If
            End If

            ' Cost tax reuses the sales line's rate and the header flags, so it must come after
            ' GENKA is settled.
            If AutoCalc_LineZei(PO_BdStruct.GENKA, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.GEN_ZEIOFF, PO_BdStruct.GEN_ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.INPMAN = gstrInpMan ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            ' Any logged error gives -50, even though the struct was fully filled, so the caller
            ' must not save it.
            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

    ''' <summary>
    ''' Builds a discount detail line. TANKA, KIN and cost are not read from the row, and there is
    ''' no period lookup. The tax is computed on whatever KIN holds after Initialize. Returns 0, -50
    ''' after logging, or -255 on exception.
    ''' </summary>
    Private Function SetUriBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255     'Function Return
        Dim strKIKAN_SIM As String = ""     '対象期間終了年月日
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize() '変数初期化
            PO_BdStruct.DelChk = False 'DELチェックボックス
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         ' 品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString           ' 品種区分CD

'20240724 20240428_資料2.2.3-1 MOD↓
            If CType(PO_ImpData("HinSyuLstIdx"), Integer) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CType(PO_ImpData("HinSyuLstIdx"), Integer)).HinSyuMst.HIN_SYU_BNR
            End If
'20240724 20240428_資料2.2.3-1 MOD↑

            PO_BdStruct.KOUSEI_SUR = CType(PO_ImpData("KOUSEI_SUR"), Decimal)
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)           ' 数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim         ' 単位名称

            '自動計算
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim           '備考2

            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' メーカーチェック

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString             '課税CD

            strKIKAN_SIM = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strKIKAN_SIM) '消費税率

            ' The tax rate is taken from the slip date, as for normal lines.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.IKKATUZEI = 0                                    ' 一括前税額

            PO_BdStruct.INPMAN = gstrInpMan ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function


    '   関数名    ：SetUriBdStructForAdd_Keihi
    '   機能      ：売上伝票（売上明細経費）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255     'Function Return
        Dim strKIKAN_SIM As String = ""     '対象期間終了年月日
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize() '変数初期化
            PO_BdStruct.DelChk = False 'DELチェックボックス
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         ' 品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString           ' 品種区分CD

'20240724 20240428_資料2.2.3-1 MOD↓
            If CType(PO_ImpData("HinSyuLstIdx"), Integer) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CType(PO_ImpData("HinSyuLstIdx"), Integer)).HinSyuMst.HIN_SYU_BNR
            End If
'20240724 20240428_資料2.2.3-1 MOD↑

            PO_BdStruct.KOUSEI_SUR = CType(PO_ImpData("KOUSEI_SUR"), Decimal)
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)           ' 数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim         ' 単位名称

            '自動計算
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考

            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' メーカーチェック

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString             '課税CD

            strKIKAN_SIM = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strKIKAN_SIM) '消費税率

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.IKKATUZEI = 0                                    ' 一括前税額

            PO_BdStruct.INPMAN = gstrInpMan ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

    '   関数名    ：SetUriBdStructForAdd_Tekiyou
    '   機能      ：売上伝票（売上明細摘要）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255 'Function Return

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()                    '変数初期化
            PO_BdStruct.DelChk = False                  'DELチェックボックス
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.SOUKO_CD = ""
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.SUR = 0
            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0
            PO_BdStruct.KOUSEI_SUR = 0
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考

            ' A non-numeric CHECK_MK throws and returns -255.
            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' チェックメーカー
            PO_BdStruct.KAZEI_CD = ""
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0
            PO_BdStruct.ZEI = 0
            PO_BdStruct.GENTANKA = 0
            PO_BdStruct.GENKA = 0
            PO_BdStruct.GEN_ZEIOFF = 0
            PO_BdStruct.GEN_ZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan           ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            lngFncRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)             'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return (lngFncRtn)

    End Function

End Module
