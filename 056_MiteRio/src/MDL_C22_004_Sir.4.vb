Partial Module MDL_C22_004_Sir

    '=== 2020/12/3 ADD S
    '=== 2020/12/3 ADD E
    ''' <summary>
    ''' 入力データシートの作成
    ''' </summary>
    ''' <param name="PI_frmSyori"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' <para>2020/01/31 : 新規作成</para>
    ''' </history>
    Private Function MakeSirLst(ByRef PI_frmSyori As FRM_COM09_001 _
                                , ByRef PO_sLineArray As String() _
                                , ByVal PI_IsIncludeHeader As Boolean _
                                , ByRef PO_ErrMsg As String _
                                ) As Integer

        ' Returns 0 when every row was processed, 100 on cancel, and -255 on an aborting error or
        ' exception, with PO_ErrMsg set. Rejected slips do not change the result; they are
        ' reported through the error lists.
        MakeSirLst = -255

        Dim iRet As Integer
        Dim tmpHdStruct As CLS_D31_Sir.gtypSirHd = Nothing
        Dim tmpBdStruct As CLS_D31_Sir.gtypSirBd = Nothing
        Dim strBefKey As String = ""
        Dim intBodySeq As Integer = 1
        Dim dtDetail As New DataTable
        Dim IsExistErr As Boolean = False
        ' m_SirHdLst is rebuilt from scratch on each call.
        Try
            ' === 2020/12/3 ADD S
            Call m_SirHdLst.Clear()
            ' === 2020/12/3 ADD E

            PO_ErrMsg = ""

            ' Sorting by IMP_KEY keeps each slip's rows together. So counting key changes counts
            ' slips into ReadCnt, and the main loop can start a slip whenever the key changes.
            Dim drDetails() As DataRow = m_ds_ImpSir.Tables("SirImp").Select(Nothing, "IMP_KEY ASC ")
            Dim strBefLineKey As String = ""
            dtDetail = m_ds_ImpSir.Tables("SirImp").Clone
            For Each dr As DataRow In drDetails
                dtDetail.ImportRow(dr)
                If strBefLineKey <> dr("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    strBefLineKey = dr("IMP_KEY").ToString
                End If
            Next

            ' Progress runs over rows, not slips.
            PI_frmSyori.ShowProgress(1, 0, dtDetail.Rows.Count)
            For i = 0 To dtDetail.Rows.Count - 1
                '---------------------------------------
                'キーが前回と異なる場合
                '---------------------------------------
                If dtDetail.Rows(i)("IMP_KEY").ToString <> strBefKey Then
                    '一つでも取込エラーとなったレコードの場合
                    For iRow_den = 0 To m_ImpDataErrLst_Den.Count() - 1
                        ' strBefKey is not updated on this path. Every row of a slip rejected
                        ' earlier comes back here in turn, and each one is copied to the error
                        ' list.
                        If dtDetail.Rows(i)("IMP_KEY").ToString = m_ImpDataErrLst_Den(iRow_den).Imp_Key Then
                            'ヘッダがある場合
                            If PI_IsIncludeHeader = True Then
                                If m_ImpDataErrLst.Count = 0 Then
                                    Call AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                End If
                            End If
                            ' RowIdxInTxtFile is 1-based, so the raw text line sits one index
                            ' lower in PO_sLineArray.
                            Call AddToImpErrLst(m_ImpDataErrLst, CInt(dtDetail.Rows(i)("RowIdxInTxtFile")), PO_sLineArray(CInt(dtDetail.Rows(i)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo LoopEnd
                        End If
                    Next
                    '=== 2020/12/3 ADD S
                    If CInt(dtDetail.Rows(i)("SirskLstIdx")) >= 0 Then
                        Call SetSihaSimeYmd(g_SirskLst(CInt(dtDetail.Rows(i)("SirskLstIdx"))).SirskMst)
                    End If
                    '=== 2020/12/3 ADD E

                    'ヘッダ登録
                    iRet = SetSirStructForAdd(dtDetail.Rows(i), tmpHdStruct, PO_ErrMsg)
                    ' Any nonzero result ends the whole run and MakeSirLst returns -255. This
                    ' includes -50, returned when the settlement date cannot be worked out.
                    If iRet <> 0 Then
                        GoTo Err_Exit
                    End If
                    'ヘッダ登録時に支払先の整合性チェック
                    If tmpHdStruct.SIME_YMD.Trim <> "" Then
                        If CInt(dtDetail.Rows(i)("SirskLstIdx")) >= 0 Then
                            iRet = AddToSeiqSimChkLst(g_SirskLst(CInt(dtDetail.Rows(i)("SirskLstIdx"))).SirskMst _
                                                        , tmpHdStruct.SIME_YMD _
                                                        , CInt(dtDetail.Rows(i)("RowIdxInTxtFile")) _
                                                        , PO_ErrMsg)
                            If iRet <> 0 Then
                                IsExistErr = True
                            End If
                        End If
                    End If

                    '次のヘッダの場合は変数にセット
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        strBefKey = dtDetail.Rows(i)("IMP_KEY").ToString
                        intBodySeq = 1

                        ' DRを仮作成し、ループ
                        Dim drDetail() As DataRow = dtDetail.Select("IMP_KEY = '" & strBefKey.Replace("'", "''") & "'", "")

                        For cnt = 0 To drDetail.Length - 1
                            Select Case drDetail(cnt)("DENKU_CD").ToString.Trim
                                Case "190"
                                    iRet = SetSirBdStructForAdd_Tekiyou(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)
                                Case "112", "122", "132"
                                    iRet = SetSirBdStructForAdd_Nebiki(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)
                                Case "113", "133", "114"
                                    iRet = SetSirBdStructForAdd_Keihi(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)

                                Case Else
                                    iRet = SetSirBdStructForAdd(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)
                            End Select
                            ' -50 means the line's error is already in m_ImpErrLst. The line is
                            ' still added and the slip is marked. Any other nonzero code ends the
                            ' run.
                            If iRet = -50 Then
                                IsExistErr = True
                            Else
                                Select Case iRet
                                    Case 0
                                    Case Else
                                        GoTo Err_Exit
                                End Select
                            End If
                            '-------------------------------------------------
                            '　税抜き金額をセットする
                            '-------------------------------------------------
                            If tmpHdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                ' Strips tax from a tax-inclusive unit price, with ZEIRIT as a
                                ' percent: TANKA 1100 at ZEIRIT 10 gives 110000 / 110 = 1000. The
                                ' result is then rounded to gKetaTANKA_SYOSU_CALC digits using the
                                ' supplier's TAX_HSU_FL.
                                tmpBdStruct.TANKA_ZEIOFF = (tmpBdStruct.TANKA * 100) / (100 + tmpBdStruct.ZEIRIT)
                                tmpBdStruct.TANKA_ZEIOFF = COM07_RoundDecimal(tmpBdStruct.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, tmpHdStruct.TAX_HSU_FL, False)
                            Else
                                ' For every other TAX_PROC_FL the unit price is already pre-tax,
                                ' so it is copied unchanged.
                                tmpBdStruct.TANKA_ZEIOFF = tmpBdStruct.TANKA
                            End If

                            Call tmpHdStruct.Bd.Add(tmpBdStruct)
                            intBodySeq += 1
                        Next

                        'データエラーがなければ仕入構造体を更新
                        If IsExistErr = False Then
                            If CInt(dtDetail.Rows(i)("SirskLstIdx")) >= 0 Then
                                ' intBodySeq is now one past the last line number, e.g. 4 for a
                                ' slip of three lines.
                                iRet = UpdateSirStruct(tmpHdStruct _
                                                     , g_SirskLst(CInt(dtDetail.Rows(i)("SirskLstIdx"))).SirskMst _
                                                     , intBodySeq _
                                                     , PO_ErrMsg)
                                Select Case iRet
                                    Case 0
                                    ' 15 is a row-level failure from UpdateSirStruct. Its message
                                    ' is logged against the slip's first row and the slip is
                                    ' rejected below. Other codes end the run.
                                    Case 15
                                        Call AddToImpErrLst(m_ImpErrLst, CInt(dtDetail.Rows(i)("RowIdxInTxtFile")), PO_ErrMsg)
                                        IsExistErr = True
                                    Case Else
                                        GoTo Err_Exit
                                End Select
                            End If
                        End If

                        '-------------------------------------
                        ' データエラーがある場合は、エラーリストに追加。  
                        '-------------------------------------
                        If IsExistErr Then
                            '一つでも取込エラーとなったレコードの場合
                            For iRow_den = 0 To dtDetail.Rows.Count - 1
                                ' The current row carries strBefKey, so this loop always matches
                                ' the slip's first row. It records only that row and jumps to
                                ' LoopEnd, so the slip is never added to m_SirHdLst. Later rows of
                                ' the same key skip the header branch because strBefKey now equals
                                ' their key.
                                If dtDetail.Rows(iRow_den)("IMP_KEY").ToString = strBefKey Then
                                    'ヘッダがある場合
                                    If PI_IsIncludeHeader = True Then
                                        If m_ImpDataErrLst.Count = 0 Then
                                            Call AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                        End If
                                    End If
                                    Call AddToImpErrLst(m_ImpDataErrLst, CInt(dtDetail.Rows(iRow_den)("RowIdxInTxtFile")), PO_sLineArray(CInt(dtDetail.Rows(iRow_den)("RowIdxInTxtFile")) - 1).ToString)
                                    GoTo LoopEnd
                                End If
                            Next
                            If m_ImpDataErrLst.Count <> 0 AndAlso m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                GoTo LoopEnd
                            End If
                        End If

                        '入力データシートを作成
                        m_SirHdLst.Add(tmpHdStruct)
                    End If
                End If
LoopEnd:
                PI_frmSyori.ShowProgress(1, i + 1, dtDetail.Rows.Count)
                ' DoEvents lets the Cancel click be seen. Cancelling returns 100 and leaves the
                ' slips built so far in m_SirHdLst.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    MakeSirLst = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Err_Exit
                End If
            Next

            MakeSirLst = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method itself, so the message names this module and method.
            Dim sf As StackFrame = st.GetFrame(0) '現在のメソッドを呼び出したStackFrameオブジェクトの取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

Err_Exit:

    End Function

    ''' <summary>
    ''' Fills the slip header from the slip's first row. Returns 0; -50 when the settlement date
    ''' fails (logged to m_ImpErrLst, remaining fields left unset); or -255 on an exception such as
    ''' a non-numeric DEN_NO.
    ''' </summary>
    Private Function SetSirStructForAdd(ByVal PI_ImpData As DataRow _
                                       , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer

        SetSirStructForAdd = -255

        Dim iRet As Integer
        Dim IsExistErr As Boolean = False
        Try
            PO_ErrMsg = ""

            'ヘッダ構造体の初期化
            PO_HdStruct.Initialize()

            '---------------------------------------------------
            ' 会社ｺｰﾄﾞ
            ' 伝票番号
            ' 伝票日付
            ' 決算日付
            '---------------------------------------------------
            PO_HdStruct.KAISYA_CD = gstrKaiCd
            '採番方法:入力の場合、伝票番号をセットする
            If g_Saiban.SaibanHou_Sir = genmSaibanHou.Nyuryoku Then
                ' The file's slip number is used only when numbering is by input; otherwise 0 is
                ' stored.
                PO_HdStruct.DEN_NO = CInt(PI_ImpData("DEN_NO"))
            Else
                PO_HdStruct.DEN_NO = 0
            End If
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString
            iRet = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If iRet <> 0 Then
                ' -100 means the slip date is older than the oldest registered fiscal period.
                If iRet = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" + vbCrLf + "仕入日に指定することはできません。"
                End If
                Call AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                IsExistErr = True
                GoTo LoopEnd
            End If

            PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString  '仕入日程：任意入力
            PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString
            PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString
            '出荷時間
            If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then
                ' A four-digit time such as "0930" becomes "09:30". A shorter non-blank value
                ' throws, and the header fails with -255.
                PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" & _
                                    PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
            Else
                PO_HdStruct.HAIT_TIME = ""
            End If
            '出荷時間区分
            If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                ' A blank HAIT_KBN defaults to "2000".
                PO_HdStruct.HAIT_KBN = "2000"
            Else
                PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
            End If
            PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString
            PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString

            '返却時間
            If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" & _
                                    PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
            Else
                PO_HdStruct.HENK_TIME = ""
            End If

            '返却時間区分
            If Trim(PI_ImpData("HENK_KBN").ToString) = "" Then
                ' A blank HENK_KBN defaults to "2000".
                PO_HdStruct.HENK_KBN = "2000"
            Else
                PO_HdStruct.HENK_KBN = PI_ImpData("HENK_KBN").ToString
            End If
            PO_HdStruct.HENK_JOKEN = PI_ImpData("HENK_JOKEN").ToString

            PO_HdStruct.KIKAN = PI_ImpData("KIKAN").ToString
            PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim
            PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString
            Call FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)
            'クライアント要望　支払締め文字列のため０９／１ー１２／３１データは　９／１１／３１ではなく９２／３１にて作成しているためトレースと同じように修正
            PO_HdStruct.SIME_YMD = Com06_DDto99(PI_ImpData("SIME_YMD").ToString)
            PO_HdStruct.KEIJO_FL = PI_ImpData("KEIJO_FL")
            '支払先検索コードをセット
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.SIHSK_CD = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.SIHSK_CD.Trim
            End If
            PO_HdStruct.SIRSK_CD = PI_ImpData("SIRSK_CD").ToString

            '支払先
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.SIHSK_CD = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.SIHSK_CD.Trim
            End If
            PO_HdStruct.SIRSK_NM1 = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.NM1.Trim
            PO_HdStruct.SIRSK_NM2 = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.NM2.Trim
            PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString
            '原価掛け区分
            PO_HdStruct.GENKAKE_FL = PI_ImpData("GENKAKE_FL")
            '消費税処理方法
            PO_HdStruct.TAX_PROC_FL = PI_ImpData("TAX_PROC_FL")
            PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
            PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString     '=== 20200625 ADD ===
            PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString
            PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim

            PO_HdStruct.CHOKUSO_CD = PI_ImpData("CHOKUSO_CD").ToString.Trim
            PO_HdStruct.CHOKUSO_NM1 = PI_ImpData("CHOKUSO_NM1").ToString.Trim
            PO_HdStruct.CHOKUSO_NM2 = PI_ImpData("CHOKUSO_NM2").ToString.Trim
            PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
            PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
            PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
            PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim

            PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
            PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
            PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
            PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim

            PO_HdStruct.CHECK_FL = 0    '未チェック
            PO_HdStruct.DEN_FL = 0      '未伝票発行
            PO_HdStruct.IMPORT_FL = 1
            PO_HdStruct.INPMAN = gstrInpMan

            '印書用の計算に関わる情報を仕入先マスタから取得
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.KNG_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.KNG_HSU_FL
            End If
            '消費税計算法を仕入先マスタから保持
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                ' TAX_HSU_FL comes from the supplier master, not the file. It drives rounding of
                ' line tax and of pre-tax unit prices.
                PO_HdStruct.TAX_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.TAX_HSU_FL
            End If

            PO_HdStruct.CNTER_Sir = -1
            PO_HdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

LoopEnd:
            If IsExistErr = True Then
                SetSirStructForAdd = -50
            Else
                SetSirStructForAdd = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '現在のメソッドを呼び出したStackFrameオブジェクトの取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 仕入明細レコード作成
    ''' ヘッダと明細テーブルのデータ
    ''' </summary>
    ''' <param name="PO_ImpData">格納テーブル</param>
    ''' <returns>0:正常　それ以外：エラー</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' <para>2021/02/08 : 新規作成</para>
    ''' </history>
    Private Function SetSirBdStructForAdd(ByRef PO_ImpData As DataRow _
                                          , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                          , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                          , ByVal PI_BodySeq As Integer _
                                          , ByRef PO_ErrMsg As String _
                                          ) As Integer

        ' Returns 0; -50 when a line error was logged to m_ImpErrLst; or -255 on an exception.
        ' MEI_SEQ and LINE_NO both take the 1-based position of the line within its slip.
        SetSirBdStructForAdd = -255
        Dim strDEN_YMD As String = ""
        Dim IsExistErr As Boolean = False
        Try
            PO_ErrMsg = ""

            '入力データ格納用構造体初期化
            PO_BdStruct.Initialize()

            '削除チェック
            PO_BdStruct.DelChk = False
            '明細連番
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            '行NO
            PO_BdStruct.LINE_NO = PI_BodySeq
            '伝区
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            '------------------------------------------------------------
            '製品在庫データに受注データから作成されたものがある場合
            '※不要
            '------------------------------------------------------------
            '受注伝票No.
            PO_BdStruct.JDATA_NO = 0
            '受注NO
            PO_BdStruct.JYU_NO = ""
            '受注明細連番
            PO_BdStruct.JMEI_SEQ = 0

            '------------------------------------------------------------
            '製品在庫データに発注データから作成されたものがある場合
            '※不要
            '------------------------------------------------------------
            '発注伝票No.
            PO_BdStruct.HDATA_NO = 0
            '発注NO
            PO_BdStruct.HTU_NO = ""
            '発注明細連番
            PO_BdStruct.HMEI_SEQ = 0

            '------------------------------------------------------------
            '製品在庫データに通常の在庫データがある場合
            '------------------------------------------------------------

            '倉庫
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' SOUKO_CD is taken only when the item was matched; otherwise it stays as
                ' Initialize left it.
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
            End If
            '品名CD
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            '品名
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            '規格
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            '品種CD
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            '品種分類
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If
            '個数
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            '単位名
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            '単価
            If IsKoumokuSelected("TANKA") = True Then
                '単価がCSVに存在する場合 設定
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                '単価がCSVに存在しない場合 計算
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    ' With no TANKA in the import, the unit price is KIN / SUR rounded to
                    ' gKetaTANKA_SYOSU_DISP digits, e.g. KIN 1000 and SUR 4 give 250. A KIN of 0
                    ' gives 0 without dividing. SUR 0 with a nonzero KIN throws, and the method
                    ' returns -255.
                    PO_BdStruct.TANKA = COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR _
                                                                    , gKetaTANKA_SYOSU_DISP _
                                                                    , Com07_RoundKbn.UpDown _
                                                                    , False _
                                                                    )

                Else
                    PO_BdStruct.TANKA = 0
                End If
            End If

            ' KIN is taken from the file as is and is not recomputed from TANKA times SUR.
            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))

            '課税CD
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            '------------------------------ 20200914 追加分岐
            strDEN_YMD = PO_HdStruct.DEN_YMD
            ' The rate for KAZEI_CD is looked up at the slip date, so the same code can give a
            ' different rate on another date.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll _
                       , PO_BdStruct.KAZEI_CD _
                       , strDEN_YMD _
                       )
            '------------------------------
            '消費税額
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) _
                               <> 0 Then
                ' A tax calculation failure is logged against the row's file line. The line is
                ' still filled in and -50 is returned.
                Call AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                IsExistErr = True
            End If
            '備考
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            'チェックマーク区分
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            '返戻値
            If IsExistErr = True Then
                SetSirBdStructForAdd = -50
            Else
                SetSirBdStructForAdd = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '現在のメソッドを呼び出したStackFrameオブジェクトの取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
    End Function

End Module
