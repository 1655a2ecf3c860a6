' Builds billing detail lines from order detail rows and finds the cost unit prices those lines
' need. MakeUriBd_from_JyuBd takes one order row and maps its order denku to a sales denku. It
' copies the item and set fields, works out the remaining quantity, amount, tax and cost, adds the
' result to the running totals, and appends the line to the header's Bd list. For items whose cost
' method is last purchase, it calls GetLastSirTnk, which queries the newest qualifying purchase
' line. CalcWarehouseAvgPrice derives a weighted average price for one warehouse from its opening
' balance plus cumulative transactions. Rows must be passed in order, because sequence numbers
' come from Bd.Count and a set parent leaves its sequence in the shared m_SetMeiSeq for the child
' rows that follow it.
Option Strict Off
Option Explicit On

Partial Module PurchaseConversionModule

    '消費税率マスタ
    '伝区マスタ(売上対象のもの)

    '消費税区分(売上用)

#Region "受注明細から請求明細データを作成"

    '=======================================================================================
    '　処理名　：売上明細に登録する受注明細を編集する関数
    '
    '　引数　　：PI_dr          I：抽出した受注明細のデータレコード
    '　　　　　：P_UriHd        I：請求ヘッダ情報
    '　　　　　：PO_BdTotal     O：売上明細トータル
    '　　　　　：PO_TotalByZeirit O：売上明細トータル
    '
    '　戻り値　：0  = 正常
    '　　　　　：0以外 = エラー
    '
    '　備考　　：
    '=======================================================================================
    Private Function MakeUriBd_from_JyuBd(PI_dr As DataRow,
                                          ByRef P_UriHd As CLS_D11_Uri.gtypUriHd,
                                          ByRef PO_BdTotal As typBdTotal,
                                          ByRef PO_TotalByZeirit As List(Of typTotalByZeirit),
                                          ByRef P_ExistRelayLineNotTekiyou As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer
        Dim L_sinDat As CLS_D11_Uri.gtypUriBd
        Dim L_intDenkuIdx As Integer

        ' -255 stays the return value whenever the Try is left through Exit Try or an exception,
        ' and only reaching the end of the Try sets 0, so callers can treat any nonzero value as
        ' failure with the reason in PO_ErrMsg.
        L_intRtn = -255
        L_sinDat = New CLS_D11_Uri.gtypUriBd

        Dim L_intMaxBdRowCount As Integer
        ' The new line is appended to P_UriHd.Bd only at the end, so Count+1 is its 1-based
        ' position: with three lines already in Bd, this row becomes MEI_SEQ 4 and LINE_NO 4, and
        ' renumbering replaces the order's own line numbers.
        L_intMaxBdRowCount = P_UriHd.Bd.Count + 1       'カウンタ初期値は請求明細の行数+1としておく

        Try

            PO_ErrMsg = ""

            L_sinDat.Initialize()

            'sinMEI_SEQは明細数と一致していなければならない
            L_sinDat.MEI_SEQ = L_intMaxBdRowCount

            ' A set parent stores its sequence in m_SetMeiSeq, and parent and child rows both copy
            ' it into SET_MEI_SEQ further down, so the parent has to be processed before its
            ' children; a child without a preceding parent picks up whatever value an earlier call
            ' left there.
            If CInt(PI_dr.Item("SET_OYAKO_FL")) = FKDef.genmSetOyakoFl.Oya Then
                m_SetMeiSeq = L_intMaxBdRowCount
            End If

            'Ｑ．行Noは元の値を引き継ぐ？（抜け番はそのまま）Ａ．行Noは一連の値で採番
            L_sinDat.LINE_NO = L_intMaxBdRowCount

            '伝区コード取得
            Dim L_strDenkuCd As String
            L_strDenkuCd = CStr(PI_dr.Item("DENKU_CD")).Trim

            ' The order denku decides the sales denku. The leading 4 becomes 5 and the last digit
            ' is kept. For the advance-receipt groups the middle digit comes only from the
            ' header's GENKAKE_FL: Cash gives 2, Mae gives 3, and any other value gives 1,
            ' whichever of the three advance kinds the order used. Example: 420 on a Mae header
            ' becomes 530, and 432 on a Cash header becomes 522.
            Select Case L_strDenkuCd

                Case "410", "420", "430"  '前受、見積前受、契約前受のとき

                    Select Case P_UriHd.GENKAKE_FL

                        Case FKDef.genmGenKakeFl.Cash

                            L_sinDat.DENKU_CD = "520"

                        Case FKDef.genmGenKakeFl.Mae

                            L_sinDat.DENKU_CD = "530"

                        Case Else

                            L_sinDat.DENKU_CD = "510"

                    End Select


                Case "412", "422", "432"  '前受、見積前受、契約前受のキャンセルのとき

                    Select Case P_UriHd.GENKAKE_FL

                        Case FKDef.genmGenKakeFl.Cash

                            L_sinDat.DENKU_CD = "522"

                        Case FKDef.genmGenKakeFl.Mae

                            L_sinDat.DENKU_CD = "532"

                        Case Else

                            L_sinDat.DENKU_CD = "512"

                    End Select

                Case "413", "423", "433"  '前受、見積前受、契約前受の精算のとき

                    Select Case P_UriHd.GENKAKE_FL

                        Case FKDef.genmGenKakeFl.Cash

                            L_sinDat.DENKU_CD = "523"

                        Case FKDef.genmGenKakeFl.Mae

                            L_sinDat.DENKU_CD = "533"

                        Case Else

                            L_sinDat.DENKU_CD = "513"

                    End Select

                ' 490 maps to 590 and 491 to 591, but only 590 takes the short relay path below; a
                ' 591 line goes through the full item, price and tax path like an ordinary line.
                Case "490"

                    'リレー行
                    L_sinDat.DENKU_CD = "590"

                Case "491"

                    'リレー行に検収数がある場合
                    L_sinDat.DENKU_CD = "591"

                ' Any other order denku rejects the row with -255 and a message identifying the
                ' order and line; nothing is added to Bd or to the totals.
                Case Else

                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                        & "出荷対象の受注明細に予期しない伝区が入力されています。" & vbCrLf _
                        & "（受注No＝" & P_UriHd.JYU_NO & vbCrLf _
                        & "  受注データNo＝" & P_UriHd.JDATA_NO & vbCrLf _
                        & "　受注明細SEQ＝" & CInt(PI_dr.Item("JMEI_SEQ")) & vbCrLf _
                        & "　受注行No＝" & CInt(PI_dr.Item("LINE_NO")) & vbCrLf _
                        & "　伝区コード＝" & CStr(PI_dr("DENKU_CD")).Trim & "）"

                    Exit Try


            End Select

            '＜伝区コード＞
            '　　伝区マスタの名称取得
            L_intDenkuIdx = FK07.FK07_GetDenkuIdx(g_DenkuUriAll, L_sinDat.DENKU_CD)
            ' -1 means the mapped sales code is absent from g_DenkuUriAll, so the row is rejected
            ' before any field depends on the master record.
            If L_intDenkuIdx = -1 Then
                PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                    "伝区マスタに伝区コード＝" & L_sinDat.DENKU_CD & "のレコードがありません。"
                Exit Try
            End If

            ' The denku name and the unit-price-update flag come from the sales denku master, not
            ' from the order row.
            L_sinDat.DENKU_RM = g_DenkuUriAll(L_intDenkuIdx).DENKU_RM
            L_sinDat.TANKA_UPD_FL = g_DenkuUriAll(L_intDenkuIdx).TANKA_UPD_FL

            ' Code 590 copies only text, remarks and CHECK_MK; quantity, amount, tax and cost are
            ' not assigned on this path, yet the line still goes through the common steps and the
            ' totals below.
            If L_sinDat.DENKU_CD = "590" Then

                '売上伝票明細行のリレー行である場合

                L_sinDat.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim
                L_sinDat.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
                L_sinDat.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim

                L_sinDat.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))

            Else
                ' This is set for every line that is not 590, including 591, and is reported to
                ' the caller through the ByRef flag; it is never reset to False here.
                P_ExistRelayLineNotTekiyou = True


                L_sinDat.JDATA_NO = P_UriHd.JDATA_NO
                L_sinDat.JYU_NO = P_UriHd.JYU_NO
                L_sinDat.CNTER_Jyu = P_UriHd.CNTER_Jyu
                L_sinDat.JMEI_SEQ = PI_dr.Item("JMEI_SEQ")
                L_sinDat.JLINE_NO = PI_dr.Item("LINE_NO")   '新規の明細行Noを設定するため、受注時点の行No退避用フィールドである

                '＜倉庫コード＞
                L_sinDat.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim

                '＜品名＞
                L_sinDat.HIN_CD = CStr(PI_dr("HIN_CD")).Trim

                '-------------------------------------------------------------------------------------
                '受注明細の品名、規格を請求明細に引き継ぐ
                L_sinDat.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim
                L_sinDat.KIKAKU = CStr(PI_dr("KIKAKU")).Trim
                '-------------------------------------------------------------------------------------

                '＜消費税コード＞
                L_sinDat.Hin_KAZEI_URICD = CStr(PI_dr("M52_KAZEI_URICD")).Trim

                '＜見積原単価（税抜）＞
                L_sinDat.Hin_HGEN_TNK_NUKI = PI_dr("M52_HGEN_TNK_NUKI")

                '＜見積原単価（税抜）レンタル＞
                L_sinDat.Hin_HGEN_TNK_NUKI_RENT = PI_dr("M52_HGEN_TNK_NUKI_RENT")

                '商品マスタで仕入方法がメッソンだった場合
                L_sinDat.Hin_MESSON_TNK_NUKI = PI_dr("M52_MESSON_TNK_NUKI")         'メッソン単価
                L_sinDat.Hin_MESSON_TNK_KOMI = PI_dr("M52_MESSON_TNK_KOMI")         'メッソン単価

                '在庫要否 0=先仕入、1=在庫仕入
                L_sinDat.Hin_ZAIKO_YOUHI = PI_dr("M52_ZAIKO_YOUHI")
                '原価方法 0=見積原単価、1=最終仕入済、2=総平均
                L_sinDat.Hin_GENKA_HOU = PI_dr("M52_GENKA_HOU")

                '＜商品種別コード＞
                L_sinDat.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim

                '＜商品種別フラグ？＞
                L_sinDat.HIN_SYU_BNR = PI_dr("HIN_SYU_BNR")

                '＜構成品フラグ？＞
                L_sinDat.KOUSEIHIN_FL = PI_dr("KOUSEIHIN_FL")

                '＜セットフラグ？＞
                L_sinDat.SET_OYAKO_FL = PI_dr("SET_OYAKO_FL")

                '＜構成数量？＞
                L_sinDat.KOUSEI_SUR = PI_dr("KOUSEI_SUR")

                '＜セット内のSEQ＞
                If CInt(PI_dr.Item("SET_OYAKO_FL")) = FKDef.genmSetOyakoFl.Oya Or
                    CInt(PI_dr.Item("SET_OYAKO_FL")) = FKDef.genmSetOyakoFl.Ko Then
                    ' For a parent this is the value it just stored for itself, so a parent at
                    ' sequence 5 followed by two children gives SET_MEI_SEQ 5 on all three lines;
                    ' rows outside a set keep whatever Initialize left.
                    L_sinDat.SET_MEI_SEQ = m_SetMeiSeq
                End If

                '＜単位名＞
                L_sinDat.TANI_NM = CStr(PI_dr("TANI_NM")).Trim

                '＜明細開始日＞
                L_sinDat.MEI_START_YMD = CStr(PI_dr.Item("MEI_START_YMD")).Trim

                '＜明細終了日＞
                L_sinDat.MEI_END_YMD = CStr(PI_dr.Item("MEI_END_YMD")).Trim

                '＜期間＞
                L_sinDat.KIKAN = CStr(PI_dr.Item("Bd_KIKAN")).Trim

                '＜備考＞
                L_sinDat.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
                L_sinDat.BIKOU2 = CStr(PI_dr.Item("BIKOU2")).Trim


                '＜仕入先コード＞
                L_sinDat.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim

                '＜検収数量＞
                L_sinDat.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))

                '＜消費税コード＞
                L_sinDat.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD"))

                '＜消費税率＞
                L_sinDat.ZEIRIT = MDL_FK14.FK14_GetZeirit(TaxRates, L_sinDat.KAZEI_CD, P_UriHd.DEN_YMD)

                '＜消費税率複数適用＞
                '税区分の最も古い施行日を取得
                Dim L_strTekiYmd As String = ""
                ' m_KazeiUri is searched linearly for the first entry whose KAZEI equals the
                ' trimmed tax code, and MinSEKOU is that entry's earliest effective date.
                For iCnt As Integer = 0 To m_KazeiUri.Length - 1
                    If Trim(L_sinDat.KAZEI_CD) = m_KazeiUri(iCnt).KAZEI Then
                        L_strTekiYmd = m_KazeiUri(iCnt).MinSEKOU
                        Exit For
                    End If
                Next

                '税区分の施行日より売上日が古い日付の場合は登録しない
                If P_UriHd.DEN_YMD < L_strTekiYmd Then
                    ' DEN_YMD and the effective date are compared as strings, which follows date
                    ' order for equal-width, year-first digit strings; a sales date before the tax
                    ' code's first effective date rejects the row.
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                        & "指定した税区分の施工日(" & Com06.Com06_DayFmt(L_strTekiYmd) & ")より売上日が古い日付になっているため、登録できません。" & vbCrLf _
                        & "（受注No＝" & P_UriHd.JYU_NO & vbCrLf _
                        & "  受注データNo＝" & P_UriHd.JDATA_NO & vbCrLf _
                        & "　受注明細SEQ＝" & CInt(PI_dr.Item("JMEI_SEQ")) & vbCrLf _
                        & "　受注行No＝" & CInt(PI_dr.Item("LINE_NO")) & "）"

                    Exit Try
                End If

                '＜単価＞
                L_sinDat.TANKA = PI_dr("TANKA")
                ' GenTnk_Standard keeps the master's estimated cost, so the standard-cost branch
                ' below can fall back to it.
                L_sinDat.GenTnk_Standard = L_sinDat.Hin_HGEN_TNK_NUKI

                '-----------------------------------------------------------------------------------------------
                '＜原単価（税抜）＞
                Select Case L_sinDat.DENKU_CD

                    ' A cost unit price is looked up only for the listed sales codes. Cancellation
                    ' (5x2), settlement (5x3) and 591 lines get GENTANKA 0, which also makes a
                    ' recalculated GENKA 0 unless the order's GENKA is copied below.
                    Case "510", "520", "530", "511", "521", "531"


                        ' When the system setting allows order cost, the order row's GENTANKA is
                        ' taken as is; otherwise the price comes from the item type and the item's
                        ' cost method.
                        If FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari Then

                            L_sinDat.GENTANKA = PI_dr("GENTANKA")

                        Else

                            Select Case L_sinDat.HIN_SYU_BNR

                                ' Messon items use the tax-excluded Messon price and lump-sum
                                ' rental items use the rental estimate; other item types fall
                                ' through to the cost-method choice.
                                Case FKDef.genmHinSyuBnr.Messon

                                    L_sinDat.GENTANKA = L_sinDat.Hin_MESSON_TNK_NUKI        'メッソン単価（税抜）

                                Case FKDef.genmHinSyuBnr.Rent_Ikkatu

                                    L_sinDat.GENTANKA = L_sinDat.Hin_HGEN_TNK_NUKI_RENT

                                Case Else

                                    '商品マスタから原価方法を取得
                                    Select Case L_sinDat.Hin_GENKA_HOU


                                        ' Only LastSir queries purchase history. If it fails,
                                        ' PO_ErrMsg is already filled by GetLastSirTnk and the
                                        ' line is rejected. Every other method, including total
                                        ' average, uses the standard estimated cost.
                                        Case FKDef.genmGenkaHou.LastSir

                                            '------------------------------------
                                            ' 最終仕入単価を取得
                                            '------------------------------------
                                            If GetLastSirTnk(L_sinDat.HIN_CD, P_UriHd.TAX_PROC_FL, _
                                                    L_sinDat.ZEIRIT, P_UriHd.DEN_YMD, _
                                                    L_sinDat.GENTANKA, PO_ErrMsg) <> 0 Then
                                                '取得に失敗した場合
                                                Exit Try
                                            End If

                                        Case Else

                                            '原単価方法が「標準原単価」の場合は、見積原単価
                                            L_sinDat.GENTANKA = L_sinDat.GenTnk_Standard

                                    End Select

                            End Select

                        End If

                    Case Else

                        L_sinDat.GENTANKA = 0

                End Select
                '-----------------------------------------------------------------------------------------------

                '＜数量＞
                L_sinDat.JyuSur = PI_dr.Item("SUR")

                '＜金額＞
                L_sinDat.JyuKin = PI_dr.Item("KIN")

                '＜出荷済数量･金額＞は検収対象の受注行に設定されている出荷済合計を設定
                L_sinDat.SyukkaCnt_Other = CInt(PI_dr.Item("SyukkaCnt"))
                ' The counts and totals already shipped come from the order row, so this line
                ' bills only what remains: SUR is the order quantity minus the shipped quantity.
                L_sinDat.SyukkaSur_Other = PI_dr.Item("SyukkaSur")
                L_sinDat.SyukkaKin_Other = PI_dr.Item("SyukkaKin")

                ' Every generated line is flagged with SYUKKA_FL All, whether or not earlier
                ' shipments exist.
                L_sinDat.SYUKKA_FL = FKDef.genmSyukkaFl.All

                '＜残数量金額＞
                L_sinDat.SUR = L_sinDat.JyuSur - L_sinDat.SyukkaSur_Other
                ' With no earlier shipment, the order amount is taken whole so no rounding
                ' difference appears. If the price or remaining quantity is zero, the shipped
                ' amount is subtracted from the order amount. Otherwise remaining quantity times
                ' price is rounded to whole units by the header's KNG_HSU_FL. Example: order 10 at
                ' 150 is 1500; with 4 shipped, the remaining 6 gives 900.
                If L_sinDat.SyukkaCnt_Other = 0 Then
                    '出荷済が一件もない場合
                    L_sinDat.KIN = L_sinDat.JyuKin

                ElseIf L_sinDat.TANKA = 0 OrElse L_sinDat.SUR = 0 Then
                    '単価か数量のどちらか一方でも"0"の場合
                    L_sinDat.KIN = L_sinDat.JyuKin - L_sinDat.SyukkaKin_Other

                Else
                    L_sinDat.KIN = Com07.COM07_RoundDecimal(L_sinDat.SUR * L_sinDat.TANKA, 0, CType(P_UriHd.KNG_HSU_FL, Com07.Com07_RoundKbn), True)
                End If

                '消費税計算
                Select Case P_UriHd.TAX_PROC_FL
                    ' Inclusive-tax headers split KIN into ZEIOFF and ZEI with Uti, and the three
                    ' exclusive modes use Soto; both round with the header's TAX_HSU_FL. Any other
                    ' mode treats the line as untaxed, with ZEIOFF equal to KIN and ZEI 0.
                    Case FKDef.genmTaxProcFl.DenUti
                        Com07.COM07_CalcZeiOff(L_sinDat.KIN, CDec(L_sinDat.ZEIRIT), Com07.Com07_Zeikbn.Uti, CType(P_UriHd.TAX_HSU_FL, Com07.Com07_RoundKbn), L_sinDat.ZEIOFF, L_sinDat.ZEI)
                    Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        Com07.COM07_CalcZeiOff(L_sinDat.KIN, CDec(L_sinDat.ZEIRIT), Com07.Com07_Zeikbn.Soto, CType(P_UriHd.TAX_HSU_FL, Com07.Com07_RoundKbn), L_sinDat.ZEIOFF, L_sinDat.ZEI)
                    Case Else
                        L_sinDat.ZEIOFF = L_sinDat.KIN
                        L_sinDat.ZEI = 0
                End Select

                ' Lump-sum tax is never set per line here.
                L_sinDat.IKKATUZEI = 0

                ' The order's cost is kept only when nothing has shipped and order cost is
                ' allowed. Otherwise cost is remaining quantity times GENTANKA, rounded to whole
                ' units with UpDown; for example 6 at 82.5 gives 495.
                If L_sinDat.SyukkaCnt_Other = 0 _
                        AndAlso FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari Then

                    L_sinDat.GENKA = PI_dr("GENKA")     '受注明細の原価を引き継ぐ

                Else

                    '出荷済がある場合、または受注原価を使用しない場合は再計算
                    L_sinDat.GENKA = Com07.COM07_RoundDecimal(L_sinDat.SUR * L_sinDat.GENTANKA, 0, Com07.Com07_RoundKbn.UpDown, False)

                End If

                ' Cost is treated as tax-excluded, so GEN_ZEIOFF mirrors GENKA and GEN_ZEI is
                ' always 0.
                L_sinDat.GEN_ZEIOFF = L_sinDat.GENKA



                L_sinDat.GEN_ZEI = 0

            End If

            ' This and the steps below run for relay and ordinary lines alike, marking each line
            ' as an addition with empty change history.
            L_sinDat.INPMAN = FK01.gstrInpMan    '子画面の処理で勝手に更新されるが、ヘッダの担当者は親画面の担当者だという認識があり、設定

            '＜履歴年月日(MIN)＞
            L_sinDat.HENK_YMD_Min = ""


            '＜変更年月日(MAX)＞
            L_sinDat.HENK_YMD_Max = ""

            '＜履歴数量合計＞
            L_sinDat.HENK_SUR_Total = 0

            '画面処理指示＝追加
            L_sinDat.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            '請求明細トータル数加算
            PO_BdTotal.LineCnt += 1
            ' The ByRef totals and Bd change only after every validation above has passed, so a
            ' row rejected by a check leaves both untouched; m_SetMeiSeq and the relay flag may
            ' already have changed.
            PO_BdTotal.KIN += L_sinDat.KIN
            PO_BdTotal.ZEIOFF += L_sinDat.ZEIOFF
            PO_BdTotal.ZEI += L_sinDat.ZEI

            '消費税別トータルへの加算処理
            AddToTotalByZeirit(L_sinDat.KAZEI_CD, L_sinDat.KAZEI_RM, PO_TotalByZeirit,
                L_sinDat.ZEIRIT, L_sinDat.KIN, L_sinDat.ZEIOFF, L_sinDat.ZEI)


            '請求明細 行追加
            P_UriHd.Bd.Add(L_sinDat)

            L_intRtn = 0

        Catch ex As Exception
            ' Any exception adds the declaring type and name of the current method, taken from
            ' stack frame 0, to its message, and -255 is returned.
            Dim L_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & L_Frame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & L_Frame.GetMethod.Name

        End Try

        Return L_intRtn

    End Function

    '=======================================================================================
    '　処理名　：最終仕入単価を取得する関数
    '
    '　引数　　：PI_HinCd       I：商品コード
    '　　　　　：PI_TaxProcFl   I：外税/内税
    '　　　　　：PI_Zeirit      I：消費税率
    '　　　　　：PI_GenkaKjnYmd I：原価基準年月（無指定可）
    '　　　　　：PO_LastSirTnk  O：最終仕入単価
    '　　　　　：PO_ErrMsg      O：エラーメッセージ
    '
    '　戻り値　：0  = 正常
    '　　　　　：0以外 = エラー
    '
    '　備考　　：
    '　　　（1）最終仕入情報を読み込む
    '　　　（2）該当＝'商品の仕入形態が「メッソン」以外の場合
    '　　　　　　　　 →最終仕入の仕入単価を設定
    '　　　　　　　　 仕入単価(NUKI)が'0の場合→仕入単価(税込)を設定
    '　　　　　　　　 仕入単価(NUKI)の算出と同様に税込→税抜きに変換
    '　　　　　　　　 'ここからは、仕入・売上の単価は税抜きで統一
    '　　　（1）該当なし→'最終仕入なし(正常)
    '　　　（2）エラー発生→エラー
    '＝＝＝最終単価の変更が想定される＞
    '　　　　　：通常は仕入伝票、棚卸伝票、手動起票伝票が単価を持つ。
    '　　　　　：しかし、下代変更伝票から単価を変更し、
    '　　　　　：伝票№順に見ると手動起票（D31_SIR_HDに登録がある）伝票より
    '　　　　　：過去の下代変更伝票（D31_SIR_HDに存在しない）が最終であることがある。
    '　　　　　：この場合、日付を見れば、矛盾はないはず。
    '　　　　　：そのため、日付優先で並びを変更する。
    '　　　　　：++++++++++++++++++++++++++++++++++++++++++
    '　　　　　：また、通常の伝票は発生年月日が基準となるが、
    '　　　　　：仕入計上時は原価計上基準（D30_SIR_SEK.SIR_SEK_MIN（最小閉め年月））
    '　　　　　：で登録されている。（発生年月日より後の原価計上基準で登録される）
    '　　         （例：4/1 和暦年4月度棚卸高を登録する場合、現時点で5月の棚卸は上げる時期ではない為。）

    Private Function GetLastSirTnk(
                ByVal PI_HinCd As String,
                ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                ByVal PI_Zeirit As Integer,
                ByVal PI_GenkaKjnYmd As String,
                ByRef PO_LastSirTnk As Decimal,
                ByRef PO_ErrMsg As String
            ) As Integer

        Dim L_intRtn As Integer

        Dim L_errCOM As Com01Def.Com01Err

        Dim L_SQL As String
        Dim L_Ds As DataSet = Nothing

        L_intRtn = -255

        Try

            ' The outputs are reset first, so every failure path leaves a price of 0 and, where
            ' set, a message.
            PO_LastSirTnk = 0
            PO_ErrMsg = ""

            '==================================================================================================
            'SQLの組み立て
            '==================================================================================================
            L_SQL = ""
            ' The query starts from the item master row for this company and item and left-joins a
            ' subquery holding the single newest qualifying purchase line; an item with no
            ' purchase history still yields a row, with TANKA_ZEIOFF 0 through ISNULL.
            L_SQL = L_SQL & "SELECT "
            L_SQL = L_SQL & "M52.HIN_CD, "
            L_SQL = L_SQL & "ISNULL(LST_T.TANKA_ZEIOFF,0) AS TANKA_ZEIOFF , "
            L_SQL = L_SQL & "M52.HSIR_TNK_NUKI "
            L_SQL = L_SQL & "FROM M52_HIN AS M52 "
            L_SQL = L_SQL & "LEFT JOIN "
            L_SQL = L_SQL & "( "
            L_SQL = L_SQL & "SELECT TOP 1 "
            L_SQL = L_SQL & " '" & FK01.gstrKaiCd & "' AS KAISYA_CD, "
            L_SQL = L_SQL & " '" & Replace(Trim(PI_HinCd), "'", "''") & "' AS HIN_CD, "
            L_SQL = L_SQL & " SB.TANKA_ZEIOFF "

            L_SQL = L_SQL & "FROM "
            L_SQL = L_SQL & " D31_SIR_HD AS SH "

            L_SQL = L_SQL & " INNER JOIN D32_SIR_BD AS SB ON "
            L_SQL = L_SQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            L_SQL = L_SQL & "   SH.DATA_NO = SB.DATA_NO) "

            L_SQL = L_SQL & " INNER JOIN C06_DENKU AS DN ON "
            L_SQL = L_SQL & "  (SB.KAISYA_CD = DN.KAISYA_CD AND "
            L_SQL = L_SQL & "   SB.DENKU_CD = DN.DENKU_CD) "

            L_SQL = L_SQL & " INNER JOIN M42_SIRSK AS SR ON "
            L_SQL = L_SQL & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            L_SQL = L_SQL & "   SH.SIRSK_CD = SR.SIRSK_CD) "

            L_SQL = L_SQL & " LEFT JOIN M62_HIN_SYU AS HNS ON "
            L_SQL = L_SQL & " SB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            L_SQL = L_SQL & "WHERE "
            L_SQL = L_SQL & " SB.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND "
            ' A purchase line counts only when its item type class is outside the two listed
            ' values (a missing type becomes 0 and passes) and its denku has a nonzero
            ' TANKA_UPD_FL.
            L_SQL = L_SQL & " ISNULL(HNS.HIN_SYU_BNR,0) NOT IN (101, 51) AND "
            L_SQL = L_SQL & " DN.TANKA_UPD_FL <> 0 AND "

            ' A non-blank base date keeps only slips dated on or before it, after it has passed
            ' through Com06_99toDD; a blank date applies no date limit.
            If Trim(PI_GenkaKjnYmd) <> "" Then
                L_SQL = L_SQL & " SH.DEN_YMD <= '" & Replace(Com06.Com06_99toDD(PI_GenkaKjnYmd), "'", "''") & "' AND "
            End If
            L_SQL = L_SQL & " SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            L_SQL = L_SQL & "ORDER BY "
            ' Sorting by slip date before data number puts the latest-dated line first, as the
            ' header note requires, and TOP 1 keeps only that line.
            L_SQL = L_SQL & " SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC "
            L_SQL = L_SQL & ") AS LST_T ON "
            ' The subquery emits the company and item as literals, which is what lets it join back
            ' to the single master row.
            L_SQL = L_SQL & "LST_T.HIN_CD =M52.HIN_CD AND "
            L_SQL = L_SQL & "LST_T.KAISYA_CD=M52.KAISYA_CD "
            L_SQL = L_SQL & "WHERE "
            L_SQL = L_SQL & "M52.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND "
            L_SQL = L_SQL & "M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            L_Ds = New DataSet

            '==================================================================================================
            'SQLの発行・実行
            '==================================================================================================
            L_errCOM = FK01.gcnnMain.ExecuteAdapter(L_SQL, L_Ds, "")
            ' The Inv result counts as no match and returns 0 with a price of 0; any other nonzero
            ' result is reported as a read error with -255.
            If L_errCOM <> 0 Then
                If L_errCOM = Com01Def.Com01Err.Inv Then
                    '合致データ無し
                    L_intRtn = 0
                    Exit Try
                End If
                PO_ErrMsg = "最終仕入単価の取得に失敗しました。" & vbCrLf & _
                            "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"
                Exit Try
            End If

            '==================================================================================================
            '単価計算・設定
            '==================================================================================================

            '単価の初期化
            Dim L_decTanka As Decimal

            Dim L_Row As DataRow
            ' Only the first returned row is used.
            L_Row = L_Ds.Tables(0).Rows(0)

            '単価の取得
            L_decTanka = L_Row.Item("TANKA_ZEIOFF")

            ' A zero last purchase price, including the case of no purchase at all, falls back to
            ' the master's purchase price HSIR_TNK_NUKI. Example: with no history ISNULL gives 0,
            ' so a master price of 120 is used, then rounded to gKetaTANKA_SYOSU_CALC decimals.
            If L_decTanka = 0 Then
                L_decTanka = L_Row.Item("HSIR_TNK_NUKI")
            End If

            L_Row = Nothing

            '算出された単価の丸め処理（小数点以下桁数はパラメータ）
            L_decTanka = Com07.COM07_RoundDecimal(L_decTanka, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)

            '戻り値に単価を設定
            PO_LastSirTnk = L_decTanka
            L_intRtn = 0

        Catch ex As Exception
            Dim L_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & L_Frame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & L_Frame.GetMethod.Name

        Finally
            ' Disposal has its own Try, so a cleanup error cannot replace the return code or
            ' message already set.
            Try
                If L_Ds IsNot Nothing Then
                    L_Ds.Dispose()
                    L_Ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        Return L_intRtn

    End Function

    ''' <summary>
    ''' Computes a weighted average unit cost for one warehouse and item: the opening tax-excluded
    ''' amount plus the cumulative tax-excluded transaction amount from the opening date to the base
    ''' date, divided by the matching total quantity. Returns -150 for a blank warehouse or item
    ''' code, 0 on success, the negative result of GetRuikeiSum when that fails, and -255 otherwise.
    ''' </summary>
    Private Function CalcWarehouseAvgPrice(
                ByVal PI_SoukoCd As String,
                ByVal PI_HinCd As String,
                ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                ByVal PI_Zeirit As Integer,
                ByVal PI_GenkaKjnYmd As String,
                ByRef PO_SoukoAvgTnk As Decimal,
                ByRef PO_ErrMsg As String
            ) As Integer

        Dim L_intRtn As Integer
        Dim L_intZaiRtn As Integer
        Dim L_tyZaikoM As FK11.gtypFK11ZaikoM
        Dim L_tyRuikei As FK11.gtypFK11RuikeiSum
        Dim L_genmZaikoYouhi As FKDef.genmZaikoYouhi

        Dim L_decTanka As Decimal


        Try

            L_intRtn = -255

            '変数初期化
            L_tyZaikoM = New FK11.gtypFK11ZaikoM
            L_tyRuikei = New FK11.gtypFK11RuikeiSum
            PO_SoukoAvgTnk = 0
            PO_ErrMsg = ""


            '==================================================================================================
            'パラメータ倉庫コード、商品コードの未入力チェック
            '==================================================================================================
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            ' Both codes are trimmed before the blank check, so whitespace-only input also returns
            ' -150 without reading anything.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                L_intRtn = -150
                Exit Try
            End If

            '==================================================================================================
            '期首の総平均（仮単価）を取得
            '==================================================================================================
            L_intZaiRtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, L_tyZaikoM, L_genmZaikoYouhi, PO_ErrMsg)
            ' Inv, meaning no warehouse-item record, is handled the same as success; any other
            ' result leaves -255 with the message from Read_M53_SOUKO_HIN.
            Select Case L_intZaiRtn
                Case 0, Com01Def.Com01Err.Inv

                    '対象期間の取引を読み込み

                    '起算日から指定日までの入力取引の実績がある受払履歴があれば加重平均結果に売上取引も反映
                    L_intRtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, L_tyZaikoM.ST_KAZN_YMD, PI_GenkaKjnYmd, L_tyRuikei, PO_ErrMsg, "", 0, True)
                    '-----------------------------------------------------------------------------------'
                    If L_intRtn < 0 Then
                        '取引数が取得できない場合
                        Exit Try
                    End If

                    ' A zero total quantity gives a price of 0 instead of a division by zero.
                    ' Example: an opening 10 units worth 1000 plus 30 units worth 3200 gives 4200
                    ' divided by 40, which is 105.
                    If L_tyZaikoM.ST_KAZN_SUR + L_tyRuikei.SUR = 0 Then
                        '分母が0の時
                        L_decTanka = 0
                    Else
                        L_decTanka = (L_tyZaikoM.ST_KAZN_KIN_NUKI + L_tyRuikei.ZEIOFF) / (L_tyZaikoM.ST_KAZN_SUR + L_tyRuikei.SUR)
                    End If
                    '消費税設定が「伝票内税」の場合、消費税を掛けた単価に

                    If PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti Then L_decTanka = L_decTanka * (1 + (PI_Zeirit / 100))

                    '小数点第三位で四捨五入
                    L_decTanka = Com07.COM07_RoundDecimal(L_decTanka, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)

                    ' Under DenUti the average was multiplied by 1 + rate/100 before rounding, so
                    ' 105 at a rate of 10 becomes 115.5; other tax modes keep the tax-excluded
                    ' average.
                    PO_SoukoAvgTnk = L_decTanka
                    L_intRtn = 0

            End Select

        Catch ex As Exception
            ' The message names the method from frame 0 of a fresh stack trace, and L_intRtn keeps
            ' whatever value it had when the exception occurred.
            Dim stkTrace As New System.Diagnostics.StackTrace(True)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & stkTrace.GetFrame(0).GetMethod.Name

        End Try

        Return L_intRtn

    End Function


#End Region


End Module
