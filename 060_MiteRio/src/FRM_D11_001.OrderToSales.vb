' Builds and adjusts the sales slip data that this form edits. MakeUriData_From_JyuData turns an
' order header and its still-open detail lines into a sales header and lines. It maps each order
' slip-class code to a sales code chosen by the cash flag, prices the remaining quantity, and adds
' each line to the per-rate totals before CalcDenpyoZei runs. PullOutTaxInfoFromBdList recomputes
' cost bases and line tax for the ordinary lines of m_UriNew and moves the lines past the tax-line
' threshold into m_TaxLineOldData. ReplaceHdFields_ForTokskChanging refreshes header fields from
' m_Toksk and reloads staff and area through FK02 searches, and each method returns 0 on success
' and -255 otherwise.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "メンバー変数"

#End Region

#Region "売上：受注伝票データからの変換"

    ''' <summary>
    ''' 受注伝票データ→売上伝票データを変換する
    ''' </summary>
    ''' <param name="PI_JyuData">受注ヘッダーデータ</param>
    ''' <param name="PO_UriData">売上ヘッダーデータ</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0=正常終了 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function MakeUriData_From_JyuData(ByRef PI_JyuData As CLS_D06_Jyu.gtypJyuHd, _
                                     ByRef PO_UriData As CLS_D11_Uri.gtypUriHd, _
                                     ByRef PO_ErrMsg As String _
                                     ) As Integer

        ' Starts at -255 so that every early exit (GoTo EndPath, Exit Function, or a caught
        ' exception) reports failure; only reaching the end of the Try sets 0.
        MakeUriData_From_JyuData = -255

        ' One working detail record, reset by Initialize for each converted order line and then
        ' added to PO_UriData.Bd.
        Dim WK_UriBd As New CLS_D11_Uri.gtypUriBd
        Dim j As Integer = 0
        Dim DenkuIdx As Integer
        Dim KazeiIdx As Integer
        ' Becomes True only when a non-590 line is converted; after the loop it tells an order
        ' with nothing left to sell from one that still has open lines.
        Dim ZeiKomi As Boolean = False

        Try
            PO_ErrMsg = ""

            'ヘッダー部のコピー
            PO_UriData.Initialize()
            ' Most header fields are copied straight from the order, but the slip date comes from
            ' m_KjnDate and the cash and tax-processing flags come from m_Target.
            PO_UriData.KAISYA_CD = PI_JyuData.KAISYA_CD
            PO_UriData.DEN_YMD = Me.m_KjnDate.DefaultDenYmd
            PO_UriData.SIYO_NITTEI = PI_JyuData.SIYO_NITTEI
            PO_UriData.START_YMD = PI_JyuData.START_YMD
            PO_UriData.KIKAN_END_YMD = PI_JyuData.KIKAN_END_YMD
            PO_UriData.HAIT_YMD = PI_JyuData.HAIT_YMD
            PO_UriData.HAIT_TIME = PI_JyuData.HAIT_TIME
            PO_UriData.HAIT_KBN = PI_JyuData.HAIT_KBN
            PO_UriData.HAIT_JOKEN = PI_JyuData.HAIT_JOKEN
            PO_UriData.END_YMD = PI_JyuData.END_YMD
            PO_UriData.HENK_TIME = PI_JyuData.HENK_TIME
            PO_UriData.HENK_KBN = PI_JyuData.HENK_KBN
            PO_UriData.HENK_JOKEN = PI_JyuData.HENK_JOKEN
            PO_UriData.KIKAN = PI_JyuData.KIKAN
            PO_UriData.TIKU_CD = PI_JyuData.TIKU_CD
            PO_UriData.TOKSK_CD = PI_JyuData.TOKSK_CD
            PO_UriData.TOKSK_NM1 = PI_JyuData.TOKSK_NM1
            PO_UriData.TOKSK_NM2 = PI_JyuData.TOKSK_NM2
            PO_UriData.GOTANTOU = PI_JyuData.GOTANTOU
            PO_UriData.SIME_TYPE = PI_JyuData.SIME_TYPE
            ' GENKAKE_FL must be set before the detail loop, because the slip-class mapping below
            ' reads it from PO_UriData.
            PO_UriData.GENKAKE_FL = m_Target.GENKAKE_FL
            PO_UriData.TAX_PROC_FL = m_Target.TAX_PROC_FL
            PO_UriData.JDATA_NO = PI_JyuData.JDATA_NO
            PO_UriData.JYU_NO = PI_JyuData.JYU_NO
            PO_UriData.TOKSK_TNO = PI_JyuData.TOKSK_TNO
            PO_UriData.TAN_CD = PI_JyuData.TAN_CD
            PO_UriData.BUKA_CD = PI_JyuData.BUKA_CD
            PO_UriData.JIGYOU_CD = PI_JyuData.JIGYOU_CD
            PO_UriData.KENMEI = PI_JyuData.KENMEI
            PO_UriData.NOUNYU_CD = PI_JyuData.NOUNYU_CD
            PO_UriData.NOUNYU_NM1 = PI_JyuData.NOUNYU_NM1
            PO_UriData.NOUNYU_NM2 = PI_JyuData.NOUNYU_NM2
            PO_UriData.POST_NO = PI_JyuData.POST_NO
            PO_UriData.ADR1 = PI_JyuData.ADR1
            PO_UriData.ADR2 = PI_JyuData.ADR2
            PO_UriData.TELNO = PI_JyuData.TELNO
            ' Every new sales slip starts with KEIJO_FL set to Mi, whatever the order held.
            PO_UriData.KEIJO_FL = FKDef.genmKeijoFl.Mi         '基本的に未計上
            PO_UriData.TEKI_CD = PI_JyuData.TEKI_CD
            PO_UriData.TEKI_NM1 = PI_JyuData.TEKI_NM1
            PO_UriData.TEKI_NM2 = PI_JyuData.TEKI_NM2
            PO_UriData.MEMO = PI_JyuData.MEMO
            PO_UriData.TORIHIKI_HOU = PI_JyuData.TORIHIKI_HOU
            PO_UriData.SIHARAI_CD = PI_JyuData.SIHARAI_CD
            PO_UriData.MOKUTEKI_CD = PI_JyuData.MOKUTEKI_CD
            PO_UriData.CNTER_Jyu = PI_JyuData.CNTER
            PO_UriData.M27_TAN_CD = PI_JyuData.M27_TAN_CD
            PO_UriData.M32_TAN_CD = PI_JyuData.M32_TAN_CD
            PO_UriData.KNG_HSU_FL = PI_JyuData.KNG_HSU_FL
            PO_UriData.TAX_HSU_FL = PI_JyuData.TAX_HSU_FL
            PO_UriData.CNTER_Tok = PI_JyuData.CNTER_Tok
            PO_UriData.TIKU_NM = PI_JyuData.TIKU_NM
            PO_UriData.TOKSK_RM = PI_JyuData.TOKSK_RM
            PO_UriData.M32_POST_NO = PI_JyuData.M32_POST_NO
            PO_UriData.M32_ADR1 = PI_JyuData.M32_ADR1
            PO_UriData.M32_ADR2 = PI_JyuData.M32_ADR2
            PO_UriData.M32_TELNO = PI_JyuData.M32_TELNO
            PO_UriData.TAN_RM = PI_JyuData.TAN_RM
            PO_UriData.JIGYOU_RM = PI_JyuData.JIGYOU_RM

            '明細部【明細】
            For ii As Integer = 0 To PI_JyuData.Bd.Count - 1

                ' Converts only lines numbered below FK01.gunyTAX_LAST_LINE_NO whose SYUKKA_FL is
                ' not All; the rest are skipped without a gap in j.
                If PI_JyuData.Bd(ii).LINE_NO < FK01.gunyTAX_LAST_LINE_NO _
                AndAlso PI_JyuData.Bd(ii).SYUKKA_FL <> FKDef.genmSyukkaFl.All Then

                    j = j + 1

                    WK_UriBd.Initialize()
                    WK_UriBd.LINE_NO = j

                    '伝区による売上レコード事前準備（伝区コード、諸口発生、仕訳コード振り替え）
                    Select Case PI_JyuData.Bd(ii).DENKU_CD
                        ' The middle digit of the sales code follows GENKAKE_FL (Mae gives 3, Cash
                        ' gives 2, anything else gives 1), and the order's own middle digit is
                        ' ignored. For example, order code 420 on a Cash slip becomes 520.
                        Case "420", "430", "410"  '売上
                            Select Case PO_UriData.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Mae
                                    WK_UriBd.DENKU_CD = "530"
                                Case FKDef.genmGenKakeFl.Cash
                                    WK_UriBd.DENKU_CD = "520"
                                Case Else
                                    WK_UriBd.DENKU_CD = "510"
                            End Select

                        ' Same mapping for the 41x/42x/43x codes ending in 2: order 432 on a Mae
                        ' slip becomes 532, and with any other flag it becomes 512.
                        Case "412", "422", "432"    '相殺
                            Select Case PO_UriData.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Mae
                                    WK_UriBd.DENKU_CD = "532"
                                Case FKDef.genmGenKakeFl.Cash
                                    WK_UriBd.DENKU_CD = "522"
                                Case Else
                                    WK_UriBd.DENKU_CD = "512"
                            End Select

                        ' Codes ending in 3 follow the same pattern, so order 413 on a Cash slip
                        ' becomes 523.
                        Case "413", "423", "433"
                            Select Case PO_UriData.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Mae
                                    WK_UriBd.DENKU_CD = "533"
                                Case FKDef.genmGenKakeFl.Cash
                                    WK_UriBd.DENKU_CD = "523"
                                Case Else
                                    WK_UriBd.DENKU_CD = "513"
                            End Select

                        ' 491 and 490 map to 591 and 590 whatever the cash flag is.
                        Case "491"
                            WK_UriBd.DENKU_CD = "591"

                        Case "490"
                            WK_UriBd.DENKU_CD = "590"

                        ' Any other order code stops the whole conversion with a message naming
                        ' the order, line and code. PO_UriData keeps the lines added so far and
                        ' the result stays -255.
                        Case Else
                            PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                        "売上対象の受注明細に予期しない伝区が入力されています。" & vbCrLf &
                                        "（受注No＝" & PI_JyuData.JYU_NO & vbCrLf &
                                        "  受注データNo＝" & PI_JyuData.JDATA_NO & vbCrLf &
                                        "　受注明細SEQ＝" & PI_JyuData.Bd(ii).JMEI_SEQ & vbCrLf &
                                        "　受注行No＝" & PI_JyuData.Bd(ii).LINE_NO & vbCrLf &
                                        "　伝区コード＝" & PI_JyuData.Bd(ii).DENKU_CD & vbCrLf &
                                        "　伝区略称＝" & PI_JyuData.Bd(ii).DENKU_RM & "）"
                            GoTo EndPath
                    End Select

                    '伝区マスタを検索
                    DenkuIdx = FK07.FK07_GetDenkuIdx(Me.m_DenkuUri, WK_UriBd.DENKU_CD)
                    ' -1 means the mapped sales code is not in m_DenkuUri; the conversion aborts
                    ' with -255.
                    If DenkuIdx = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                    "伝区マスタに伝区コード＝" & WK_UriBd.DENKU_CD & "のレコードがありません。"
                        GoTo EndPath
                    End If

                    ' The sales line takes its abbreviation and unit-price update flag from the
                    ' master entry for the mapped code, not from the order line.
                    WK_UriBd.DENKU_RM = Me.m_DenkuUri(DenkuIdx).DENKU_RM
                    WK_UriBd.TANKA_UPD_FL = Me.m_DenkuUri(DenkuIdx).TANKA_UPD_FL

                    '行種別が諸口ならば、品名・規格・備考のみ代入
                    If WK_UriBd.DENKU_CD = "590" Then
                        ' A 590 line carries only text: item name, spec and the two remarks. Its
                        ' amounts and tax stay as Initialize left them when they are added to the
                        ' totals below.
                        WK_UriBd.HIN_NM1 = PI_JyuData.Bd(ii).HIN_NM1
                        WK_UriBd.KIKAKU = PI_JyuData.Bd(ii).KIKAKU
                        WK_UriBd.BIKOU = PI_JyuData.Bd(ii).BIKOU
                        WK_UriBd.BIKOU2 = PI_JyuData.Bd(ii).BIKOU2
                    Else
                        ' Marks that at least one real priced line exists, which keeps the check
                        ' after the loop from failing.
                        ZeiKomi = True

                        'すべての項目を代入
                        WK_UriBd.SYUKKA_FL = FKDef.genmSyukkaFl.All
                        WK_UriBd.JDATA_NO = PI_JyuData.JDATA_NO
                        WK_UriBd.JYU_NO = PI_JyuData.JYU_NO
                        WK_UriBd.CNTER_Jyu = PI_JyuData.CNTER
                        WK_UriBd.JMEI_SEQ = PI_JyuData.Bd(ii).JMEI_SEQ
                        WK_UriBd.JLINE_NO = PI_JyuData.Bd(ii).LINE_NO
                        WK_UriBd.SOUKO_CD = PI_JyuData.Bd(ii).SOUKO_CD
                        WK_UriBd.SOUKO_RM = PI_JyuData.Bd(ii).SOUKO_RM
                        WK_UriBd.Sou_SOUKO_KBN = PI_JyuData.Bd(ii).Sou_SOUKO_KBN
                        WK_UriBd.HIN_CD = PI_JyuData.Bd(ii).HIN_CD
                        WK_UriBd.HIN_NM1 = PI_JyuData.Bd(ii).HIN_NM1
                        WK_UriBd.KIKAKU = PI_JyuData.Bd(ii).KIKAKU
                        WK_UriBd.Hin_JIGYOU_CD = PI_JyuData.Bd(ii).Hin_JIGYOU_CD
                        WK_UriBd.Hin_KAZEI_URICD = PI_JyuData.Bd(ii).Hin_KAZEI_URICD
                        WK_UriBd.Hin_HGEN_TNK_NUKI = PI_JyuData.Bd(ii).Hin_HGEN_TNK_NUKI
                        WK_UriBd.Hin_HGEN_TNK_NUKI_RENT = PI_JyuData.Bd(ii).Hin_HGEN_TNK_NUKI_RENT
                        WK_UriBd.Hin_MESSON_TNK_NUKI = PI_JyuData.Bd(ii).Hin_MESSON_TNK_NUKI
                        WK_UriBd.Hin_MESSON_TNK_KOMI = PI_JyuData.Bd(ii).Hin_MESSON_TNK_KOMI
                        WK_UriBd.Hin_TANI_JUR = PI_JyuData.Bd(ii).Hin_TANI_JUR
                        WK_UriBd.Hin_ZAIKO_YOUHI = PI_JyuData.Bd(ii).Hin_ZAIKO_YOUHI
                        WK_UriBd.Hin_GENKA_HOU = PI_JyuData.Bd(ii).Hin_GENKA_HOU
                        WK_UriBd.HIN_SYU_CD = PI_JyuData.Bd(ii).HIN_SYU_CD
                        WK_UriBd.HIN_SYU_RM = PI_JyuData.Bd(ii).HIN_SYU_RM
                        WK_UriBd.HIN_SYU_BNR = PI_JyuData.Bd(ii).HIN_SYU_BNR
                        ' Set linkage and the return-date aggregates (HENK_YMD_Min/Max,
                        ' HENK_SUR_Total) start empty on a fresh sales line instead of being
                        ' copied from the order.
                        WK_UriBd.SET_MEI_SEQ = 0
                        WK_UriBd.KOUSEI_SUR = PI_JyuData.Bd(ii).KOUSEI_SUR
                        WK_UriBd.SET_OYAKO_FL = PI_JyuData.Bd(ii).SET_OYAKO_FL
                        WK_UriBd.TANI_NM = PI_JyuData.Bd(ii).TANI_NM
                        WK_UriBd.MEI_END_YMD = PI_JyuData.Bd(ii).MEI_END_YMD
                        WK_UriBd.KIKAN = PI_JyuData.Bd(ii).KIKAN
                        WK_UriBd.BIKOU = PI_JyuData.Bd(ii).BIKOU
                        WK_UriBd.BIKOU2 = PI_JyuData.Bd(ii).BIKOU2
                        WK_UriBd.SIRSK_CD = PI_JyuData.Bd(ii).SIRSK_CD
                        WK_UriBd.SIRSK_RM = PI_JyuData.Bd(ii).SIRSK_RM
                        WK_UriBd.HENK_YMD_Min = ""
                        WK_UriBd.HENK_YMD_Max = ""
                        WK_UriBd.HENK_SUR_Total = 0
                        WK_UriBd.KAZEI_CD = PI_JyuData.Bd(ii).KAZEI_CD
                        ' The tax-class name comes from m_KazeiUri. The rate comes from
                        ' FK14_GetZeirit for this code as of m_KjnDate.TaxKjnYmd, and
                        ' GetLastSirTnk and AutoCalc_LineZei below both use that rate.
                        KazeiIdx = FK07.FK07_GetKazeiIdx(Me.m_KazeiUri, WK_UriBd.KAZEI_CD)
                        WK_UriBd.KAZEI_RM = Me.m_KazeiUri(KazeiIdx).KAZEI_RM
                        WK_UriBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(Me.m_KazeiAll, WK_UriBd.KAZEI_CD, m_KjnDate.TaxKjnYmd)

                        '原単価（通常）、入力可
                        WK_UriBd.GenTnk_Standard = WK_UriBd.Hin_HGEN_TNK_NUKI

                        ' For the LastSir costing method, the last purchase unit price as of
                        ' GenkaKjnYmd is fetched into GenTnk_LastSir. If that call fails, the
                        ' function exits with -255 and the message GetLastSirTnk left in
                        ' PO_ErrMsg.
                        If WK_UriBd.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                            If GetLastSirTnk(WK_UriBd.HIN_CD, m_Target.TAX_PROC_FL, WK_UriBd.ZEIRIT, m_KjnDate.GenkaKjnYmd, WK_UriBd.GenTnk_LastSir, PO_ErrMsg) <> 0 Then
                                Exit Function
                            End If
                        Else
                            ' Otherwise the last-purchase price is zeroed, and the
                            ' warehouse-average price is always zeroed here.
                            WK_UriBd.GenTnk_LastSir = 0
                        End If

                        WK_UriBd.GenTnk_SoukoAvg = 0

                        '原単価（フォームに表示する、計算処理用とは限らない）は、確定済み運用なら、フォームから入力されるので、未確定運用の判断はDB登録しか対象でない By 2010/05/20
                        Select Case WK_UriBd.DENKU_CD
                            ' Only sales codes 510/520/530/511/521/531 get a cost unit price; all
                            ' others get 0. When gunyURI_USE_JYUGENKA is Ari, the order line's
                            ' cost unit price is reused. Otherwise the price is picked by
                            ' HIN_SYU_BNR: Messon uses the KOMI price on DenUti slips and the NUKI
                            ' price on other slips, Rent_Ikkatu uses the rental NUKI price, and
                            ' any other class uses the last-purchase or standard price according
                            ' to the costing method.
                            Case "510", "520", "530", "511", "521", "531"
                                If FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari Then
                                    WK_UriBd.GENTANKA = PI_JyuData.Bd(ii).GENTANKA
                                Else
                                    Select Case WK_UriBd.HIN_SYU_BNR
                                        Case FKDef.genmHinSyuBnr.Messon
                                            If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                                WK_UriBd.GENTANKA = WK_UriBd.Hin_MESSON_TNK_KOMI
                                            Else
                                                WK_UriBd.GENTANKA = WK_UriBd.Hin_MESSON_TNK_NUKI
                                            End If
                                        Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                            WK_UriBd.GENTANKA = WK_UriBd.Hin_HGEN_TNK_NUKI_RENT
                                        Case Else
                                            If WK_UriBd.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                                                WK_UriBd.GENTANKA = WK_UriBd.GenTnk_LastSir
                                            Else
                                                WK_UriBd.GENTANKA = WK_UriBd.GenTnk_Standard
                                            End If
                                    End Select
                                End If
                            Case Else
                                WK_UriBd.GENTANKA = 0
                        End Select

                        ' The unit price comes from the order, and the *_Other fields keep what
                        ' earlier shipments already took, so the remaining quantity and amount can
                        ' be derived.
                        WK_UriBd.TANKA = PI_JyuData.Bd(ii).TANKA
                        WK_UriBd.SyukkaCnt_Other = PI_JyuData.Bd(ii).SyukkaCnt
                        WK_UriBd.SyukkaSur_Other = PI_JyuData.Bd(ii).SyukkaSur
                        WK_UriBd.SyukkaKin_Other = PI_JyuData.Bd(ii).SyukkaKin
                        WK_UriBd.JyuSur = PI_JyuData.Bd(ii).SUR
                        ' The sales quantity is the order quantity minus what was already shipped;
                        ' for example, ordered 10 and shipped 4 gives SUR = 6.
                        WK_UriBd.JyuKin = PI_JyuData.Bd(ii).KIN

                        '数量
                        WK_UriBd.SUR = WK_UriBd.JyuSur - WK_UriBd.SyukkaSur_Other

                        '原価
                        If WK_UriBd.SyukkaCnt_Other = 0 Then
                            ' With no earlier shipments and gunyURI_USE_JYUGENKA set to Ari, the
                            ' order's cost total is carried over unchanged. Otherwise the cost is
                            ' SUR × GENTANKA, rounded to whole units by COM07_RoundDecimal in
                            ' UpDown mode.
                            If FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari Then
                                WK_UriBd.GENKA = PI_JyuData.Bd(ii).GENKA
                            Else
                                WK_UriBd.GENKA = Com07.COM07_RoundDecimal(WK_UriBd.SUR * WK_UriBd.GENTANKA, 0, Com07.Com07_RoundKbn.UpDown)
                            End If
                        Else
                            WK_UriBd.GENKA = Com07.COM07_RoundDecimal(WK_UriBd.SUR * WK_UriBd.GENTANKA, 0, Com07.Com07_RoundKbn.UpDown)
                        End If

                        '金額
                        If WK_UriBd.SyukkaCnt_Other = 0 Then   '出荷未実績 
                            ' With no earlier shipments, the full order amount is used as is, so
                            ' no rounding difference arises.
                            WK_UriBd.KIN = WK_UriBd.JyuKin
                        Else                                        '出荷実績あり
                            ' After partial shipments, a zero unit price or zero remaining
                            ' quantity bills the leftover amount, for example JyuKin 10000 minus
                            ' 6000 already shipped gives 4000. Otherwise SUR × TANKA is rounded
                            ' with the customer's KNG_HSU_FL cast to a rounding kind, for example
                            ' 6 × 150 = 900.
                            If WK_UriBd.TANKA = 0 OrElse WK_UriBd.SUR = 0 Then
                                '単価ゼロ or 数量ゼロならば残額に
                                WK_UriBd.KIN = WK_UriBd.JyuKin - WK_UriBd.SyukkaKin_Other
                            Else
                                WK_UriBd.KIN = Com07.COM07_RoundDecimal(WK_UriBd.SUR * WK_UriBd.TANKA, 0, CType(PO_UriData.KNG_HSU_FL, Com07.Com07_RoundKbn), True)
                            End If
                        End If

                        '一括税額は利用しない
                        WK_UriBd.IKKATUZEI = 0

                        ' Fills ZEIOFF and ZEI for this line from KIN, using the target's
                        ' tax-processing flag, the header's tax rounding flag and the line rate.
                        AutoCalc_LineZei(WK_UriBd.KIN, _
                                          Me.m_Target.TAX_PROC_FL, _
                                          PO_UriData.TAX_HSU_FL, _
                                          WK_UriBd.ZEIRIT, _
                                          WK_UriBd.ZEIOFF, _
                                          WK_UriBd.ZEI)

                        ' The cost side is stored as tax-free: GEN_ZEIOFF is the cost itself and
                        ' GEN_ZEI is 0.
                        WK_UriBd.GEN_ZEIOFF = WK_UriBd.GENKA
                        WK_UriBd.GEN_ZEI = 0

                    End If

                    ' Every converted line, 590 lines included, is added to the running per-rate
                    ' totals before CalcDenpyoZei(False) runs after the loop.
                    AddToTotalByZeirit(WK_UriBd.KAZEI_CD, WK_UriBd.KAZEI_RM, _
                                       WK_UriBd.ZEIRIT, _
                                       WK_UriBd.KIN, WK_UriBd.ZEIOFF, WK_UriBd.ZEI)

                    ' LINE_NO equals the line's position in Bd plus 1, because j advances only for
                    ' added lines.
                    PO_UriData.Bd.Add(WK_UriBd)

                End If
            Next

            '全行出荷済みの場合は何もしない
            If ZeiKomi = False Then
                ' Reached when every line was skipped or was a 590 line. The header is filled but
                ' the call still returns -255 with this message.
                PO_ErrMsg = "指定された受注伝票は全行出荷済みです。"
                GoTo EndPath
            End If

            ' Slip-level tax is computed once, after all lines have fed the per-rate totals.
            CalcDenpyoZei(False)



            MakeUriData_From_JyuData = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message gets the exception text followed by the class
            ' and method name; the result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

' Target of the error jumps, which leave with the -255 set at the start.
EndPath:
    End Function

#End Region

#Region "売上伝票の変更の取変え"

    ''' <summary>
    ''' クラスの明細項目から、税対象に含めない項目をリストに移して消去する。
    ''' </summary>
    ''' <param name="PO_ErrMsg">問い合わせエラーメッセージ</param>
    ''' <returns>0=正常終了 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        ' Left at -255 unless the method reaches the end of the Try.
        PullOutTaxInfoFromBdList = -255

        Dim f_TaxLineOldData As New CLS_D11_Uri.gtypUriBd
        ' Holds the MEI_SEQ values, not the list positions, of lines to move, because positions
        ' shift once removal begins.
        Dim f_PullPoint As New List(Of Integer)
        Dim jj As Integer
        Dim ii As Integer

        Try
            PO_ErrMsg = ""

            ' First pass: record the lines past the threshold, and recompute cost bases and line
            ' tax for all the others.
            For ii = 0 To m_UriNew.Bd.Count - 1

                f_TaxLineOldData = m_UriNew.Bd.Item(ii)

                ' Lines at or past gunyTAX_LAST_LINE_NO are only recorded here; they get no
                ' recalculation and are not added to the totals.
                If f_TaxLineOldData.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    f_PullPoint.Add(f_TaxLineOldData.MEI_SEQ)
                Else
                    '原単価（通常）、入力可
                    f_TaxLineOldData.GenTnk_Standard = f_TaxLineOldData.Hin_HGEN_TNK_NUKI

                    ' Same cost-basis logic as in the order conversion. A GetLastSirTnk failure
                    ' exits with -255 after earlier lines were already updated and totaled.
                    If f_TaxLineOldData.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                        If GetLastSirTnk(f_TaxLineOldData.HIN_CD, m_Target.TAX_PROC_FL, f_TaxLineOldData.ZEIRIT, m_KjnDate.GenkaKjnYmd, f_TaxLineOldData.GenTnk_LastSir, PO_ErrMsg) <> 0 Then
                            Exit Function
                        End If
                    Else
                        f_TaxLineOldData.GenTnk_LastSir = 0
                    End If

                    ' Line tax here uses the customer's TAX_HSU_FL from m_Toksk rather than the
                    ' header's flag.
                    f_TaxLineOldData.GenTnk_SoukoAvg = 0

                    '選択されたレコードの金額関連項目の再計算
                    AutoCalc_LineZei(f_TaxLineOldData.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, f_TaxLineOldData.ZEIRIT, f_TaxLineOldData.ZEIOFF, f_TaxLineOldData.ZEI)

                    '税率別の合計に加算する
                    AddToTotalByZeirit(f_TaxLineOldData.KAZEI_CD, f_TaxLineOldData.KAZEI_RM, f_TaxLineOldData.ZEIRIT, _
                                       f_TaxLineOldData.KIN, f_TaxLineOldData.ZEIOFF, f_TaxLineOldData.ZEI)

                End If

                ' Writes the working copy back to position ii so the recalculated fields reach
                ' m_UriNew.Bd.
                m_UriNew.Bd(ii) = f_TaxLineOldData

            Next

            '明細行ナンバーが指定分以上の行がある場合
            If f_PullPoint.Count > 0 Then
                ' For each recorded MEI_SEQ, scans from the end and moves the first matching line
                ' into m_TaxLineOldData, then removes it. Exit For limits this to one line per
                ' recorded value; for example, MEI_SEQ 7 at index 4 is appended to
                ' m_TaxLineOldData and later lines shift down by one.
                For jj = 0 To f_PullPoint.Count - 1
                    For ii = m_UriNew.Bd.Count - 1 To 0 Step -1
                        '移動先データから、移動元と一致したレコードを消す。
                        f_TaxLineOldData = New CLS_D11_Uri.gtypUriBd
                        f_TaxLineOldData = m_UriNew.Bd.Item(ii)
                        If f_TaxLineOldData.MEI_SEQ = f_PullPoint(jj) Then
                            m_TaxLineOldData.Add(f_TaxLineOldData)
                            m_UriNew.Bd.RemoveAt(ii)
                            Exit For
                        End If

                    Next
                Next
            End If

            ' The slip-level tax is recalculated only for DenUti processing; other modes keep only
            ' the per-line results.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                CalcDenpyoZei(False)
            End If

            ' Success is reported only after removal and any slip recalculation have finished.
            PullOutTaxInfoFromBdList = 0

        Catch ex As Exception
            ' The exception text plus class and method name go to PO_ErrMsg, and the result stays
            ' -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

#End Region

#Region "明細行クラスからのヘッダー項目の変換"

    ''' <summary>
    ''' 得意先が変更されたときのヘッダー項目の変更
    ''' </summary>
    ''' <param name="PO_ErrMsg">問い合わせエラーメッセージ</param>
    ''' <returns>0=正常終了 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on a failed staff or area lookup, and PO_ErrMsg is never cleared in this
        ' method.
        ReplaceHdFields_ForTokskChanging = -255

        Dim f_SimeYmd As String = ""

        Try
            ' Every field below belongs to m_UriNew, the slip being edited.
            With m_UriNew

                ' Customer names, addresses and sales rep are trimmed copies from m_Toksk. The
                ' amount and tax rounding flags also switch to the new customer's.
                .TOKSK_CD = m_Toksk.CD.Trim
                .TOKSK_NM1 = m_Toksk.NM1.Trim
                .TOKSK_NM2 = m_Toksk.NM2.Trim
                .TOKSK_RM = m_Toksk.RM.Trim
                .M32_POST_NO = m_Toksk.POST_NO.Trim
                .M32_ADR1 = m_Toksk.ADR1.Trim
                .M32_ADR2 = m_Toksk.ADR2.Trim
                .M32_TELNO = m_Toksk.TELNO.Trim
                .M32_TAN_CD = m_Toksk.EIG_TNT_CD.Trim     '営業担当者
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .CNTER_Tok = m_Toksk.CNTER

                ' Recomputes the closing date from the slip date, the target's closing type and
                ' m_SimeYmdChkArgs. A non-zero result leaves SIME_YMD unchanged and raises no
                ' error.
                If FK01.FK01_CalcSimeYmd(.DEN_YMD,
                                         m_Target.SIME_TYPE,
                                         Me.m_SimeYmdChkArgs.SIME_YMD,
                                         Me.m_SimeYmdChkArgs.KET_MD,
                                         f_SimeYmd
                                         ) = 0 Then
                    .SIME_YMD = f_SimeYmd
                End If

                '入力者を再取得
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    ' The entry person becomes the logged-in user when gunyINP_TAN_KBN is Login;
                    ' otherwise it is the new customer's sales rep.
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If
                ' A negative result from the staff search ends the method with -255 and skips the
                ' rest of the header updates.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    GoTo EndPath
                End If
                ' The search leaves its record in FK02.gusrFK02_Tanto, so it must be read right
                ' after the call succeeds.
                m_Tanto = FK02.gusrFK02_Tanto

                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM
                ' Customer-specific contact and the customer's slip number (TOKSK_TNO) are cleared
                ' rather than carried over to the new customer.
                .GOTANTOU = ""
                '地区の再取得
                .TIKU_CD = Trim(m_Toksk.TIKU_CD)
                ' The area code comes from the customer, and a failed area search ends the method
                ' with -255.
                If FK02.FK02_Search_Tiku(.TIKU_CD, False) < 0 Then
                    GoTo EndPath
                End If
                ' The area record is read from the FK02 global after the search, giving the area
                ' name and the area's staff code.
                m_Tiku = FK02.gusrFK02_Tiku
                .TIKU_NM = Trim(m_Tiku.BNR_NM)
                .M27_TAN_CD = m_Tiku.TAN_CD.Trim
                .TOKSK_TNO = ""

            End With

            ' Reached only when both searches succeeded.
            ReplaceHdFields_ForTokskChanging = 0

        Catch ex As Exception
            ' The exception text plus class and method name go to PO_ErrMsg, and the result stays
            ' -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

' Target of the failed-search jumps, which leave with the result still at -255.
EndPath:

    End Function

#End Region

End Class
