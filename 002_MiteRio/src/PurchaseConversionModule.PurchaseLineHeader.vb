' Builds purchase records from sales and order data. MakeSirHd_from_UriHd fills a purchase header
' from a sales header, a supplier record and a payee record. It works out the settlement,
' month-close and closing dates, settles the tax-processing and cash/credit flags, and resolves
' branch and staff through FK02 lookups. MakeSirBd_from_HtuBd turns one pending order line into
' one detail line, appends it to the header's Bd list and adds its amounts to the caller's running
' totals. The header must be built first, because the detail step reads its DEN_YMD, GENKAKE_FL,
' TAX_PROC_FL, KNG_HSU_FL and TAX_HSU_FL. Both functions return 0 on success and -255 otherwise,
' with any message in PO_ErrMsg.
Option Strict On

Partial Module PurchaseConversionModule
    '--------------------------------------------------------------------------------
    '機　能：仕入BDレコードを生成する
    '
    '引　数：PI_HtuBd         - (INP)発注BDレコード
    '        P_SirHd          - (I/O)仕入HDレコード
    '        PO_BdTotal       - (OUT)仕入BDレコードの合計
    '        PO_TotalByZeirit - (OUT)税率ごとの合計
    '        PO_ErrMsg        - (OUT)エラーメッセージ
    '
    '戻り値：0 = 正常
    '　　　：-255 = エラー
    '--------------------------------------------------------------------------------
    Private Function MakeSirBd_from_HtuBd(ByVal PI_HtuBd As PendingOrderLine, _
                                          ByRef P_SirHd As CLS_D31_Sir.gtypSirHd, _
                                          ByRef PO_BdTotal As typBdTotal, _
                                          ByRef PO_TotalByZeirit As List(Of typTotalByZeirit), _
                                          ByRef PO_ErrMsg As String) As Integer

        '---------------------------------------------------------------------------
        '宣言
        '---------------------------------------------------------------------------
        MakeSirBd_from_HtuBd = -255

        ' The detail is built in this local record and appended to P_SirHd.Bd only after every
        ' check has passed, so an early exit leaves the header's detail list and PO_BdTotal
        ' unchanged.
        Dim usrSirBd As CLS_D31_Sir.gtypSirBd = Nothing

        ' The new line's number is one past the current detail count, and it is used for both
        ' MEI_SEQ and LINE_NO. For example, a header already holding 2 details gives 3. Numbering
        ' stays consecutive only because each successful call appends exactly one entry.
        Dim sirBd_LineNo As Integer = P_SirHd.Bd.Count + 1     '仕入BDの行No(SSの行No)

        Try
            '---------------------------------------------------------------------------
            '初期化
            '---------------------------------------------------------------------------
            PO_ErrMsg = ""
            ' Initialize sets the record's defaults before any field is assigned, so fields this
            ' method never sets keep those defaults.
            usrSirBd.Initialize()

            '---------------------------------------------------------------------------
            'ヘッダー情報の設定
            '---------------------------------------------------------------------------
            '仕入明細SEQ
            usrSirBd.MEI_SEQ = sirBd_LineNo

            '仕入行No
            usrSirBd.LINE_NO = sirBd_LineNo

            '---------------------------------------------------------------------------
            '伝区
            '---------------------------------------------------------------------------
            Select Case PI_HtuBd.DENKU_CD
                ' The order slip code's last digit (0, 2 or 3) carries over to the purchase code,
                ' and the middle digit comes from the header's GENKAKE_FL: Cash gives 2, Mae gives
                ' 3 and anything else gives 1. For example, "020" on a Kake header gives "110",
                ' and "032" on a Cash header gives "122".
                Case "010", "020", "030"        '通常発注
                    ' GENKAKE_FL is the value MakeSirHd_from_UriHd left on the header, which may
                    ' already have been changed from Cash to Kake there.
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            usrSirBd.DENKU_CD = "120"

                        Case FKDef.genmGenKakeFl.Mae
                            usrSirBd.DENKU_CD = "130"

                        Case Else
                            usrSirBd.DENKU_CD = "110"

                    End Select

                ' Same mapping for the on-site order codes, which end in 2.
                Case "012", "022", "032"        '現場発注
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            usrSirBd.DENKU_CD = "122"

                        Case FKDef.genmGenKakeFl.Mae
                            usrSirBd.DENKU_CD = "132"

                        Case Else
                            usrSirBd.DENKU_CD = "112"

                    End Select

                ' Same mapping for the separate-account order codes, which end in 3.
                Case "013", "023", "033"        '別勘定発注
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            usrSirBd.DENKU_CD = "123"

                        Case FKDef.genmGenKakeFl.Mae
                            usrSirBd.DENKU_CD = "133"

                        Case Else
                            usrSirBd.DENKU_CD = "113"
                    End Select

                ' Any other order code, such as "011", stops here with -255 and a message listing
                ' the order keys so the offending line can be found.
                Case Else
                    PO_ErrMsg = "システムエラーです。" & vbNewLine _
                                   & "仕入対象の発注明細に予期しない伝区が入力されています。" & vbNewLine _
                                   & "（発注No＝" & PI_HtuBd.Hd_HTU_NO & vbNewLine _
                                   & "  発注データNo＝" & PI_HtuBd.Hd_HDATA_NO & vbNewLine _
                                   & "　発注明細SEQ＝" & PI_HtuBd.HMEI_SEQ & vbNewLine _
                                   & "　発注行No＝" & PI_HtuBd.LINE_NO & vbNewLine _
                                   & "　伝区コード＝" & PI_HtuBd.DENKU_CD & vbNewLine _
                                   & "　伝区略称＝" & PI_HtuBd.DENKU_RM & "）"
                    Exit Function
            End Select

            ' The derived purchase code must exist in the purchase slip category master
            ' g_DenkuSirAll; the lookup returns -1 when it is absent.
            Dim denkuIdx As Integer = FK07.FK07_GetDenkuIdx(g_DenkuSirAll, usrSirBd.DENKU_CD)
            If denkuIdx = -1 Then
                PO_ErrMsg = "システムエラーです。" & vbNewLine _
                               & "伝区マスタに伝区コード＝" & usrSirBd.DENKU_CD & "のレコードがありません。"

                Exit Function
            End If
            ' The short name and the unit-price update flag come from the master entry found
            ' above, not from the order line.
            usrSirBd.DENKU_RM = g_DenkuSirAll(denkuIdx).DENKU_RM
            ' TANKA_UPD_FL is copied as is; this method does not act on it.
            usrSirBd.TANKA_UPD_FL = g_DenkuSirAll(denkuIdx).TANKA_UPD_FL

            '発注データNo
            usrSirBd.HDATA_NO = PI_HtuBd.Hd_HDATA_NO

            '発注No
            usrSirBd.HTU_NO = PI_HtuBd.Hd_HTU_NO

            '発注内部カウンタ
            usrSirBd.CNTER_Htu = PI_HtuBd.Hd_CNTER

            '発注明細SEQ
            usrSirBd.HMEI_SEQ = PI_HtuBd.HMEI_SEQ

            '発注行No
            usrSirBd.HLINE_NO = PI_HtuBd.LINE_NO

            '受注データNo
            usrSirBd.JDATA_NO = PI_HtuBd.JDATA_NO

            '受注No
            usrSirBd.JYU_NO = PI_HtuBd.JYU_NO

            '受注明細SEQ
            usrSirBd.JMEI_SEQ = PI_HtuBd.JMEI_SEQ

            '受注行No
            usrSirBd.JLINE_NO = PI_HtuBd.JLINE_NO

            '倉庫コード
            usrSirBd.SOUKO_CD = PI_HtuBd.SOUKO_CD

            '倉庫略称
            usrSirBd.SOUKO_RM = PI_HtuBd.SOUKO_RM

            '品コード
            usrSirBd.HIN_CD = PI_HtuBd.HIN_CD

            '品名１
            usrSirBd.HIN_NM1 = PI_HtuBd.HIN_NM1

            '規格
            usrSirBd.KIKAKU = PI_HtuBd.KIKAKU

            '品マスタ情報(事業コード)
            usrSirBd.Hin_JIGYOU_CD = PI_HtuBd.Hin_JIGYOU_CD

            '品マスタ情報(課税仕入コード)
            usrSirBd.Hin_KAZEI_SIRCD = PI_HtuBd.Hin_KAZEI_SIRCD

            '単価の抜き
            usrSirBd.Hin_MESSON_TNK_NUKI = PI_HtuBd.Hin_MESSON_TNK_NUKI

            '単価の込み
            usrSirBd.Hin_MESSON_TNK_KOMI = PI_HtuBd.Hin_MESSON_TNK_KOMI

            '単位:人工判定用の条件
            usrSirBd.Hin_TANI_JUR = PI_HtuBd.Hin_TANI_JUR

            '在庫要否フラグ
            usrSirBd.Hin_ZAIKO_YOUHI = PI_HtuBd.Hin_ZAIKO_YOUHI

            '品種コード
            usrSirBd.HIN_SYU_CD = PI_HtuBd.HIN_SYU_CD

            '品種略称
            usrSirBd.HIN_SYU_RM = PI_HtuBd.HIN_SYU_RM

            '品種分類
            usrSirBd.HIN_SYU_BNR = PI_HtuBd.HIN_SYU_BNR

            '単位
            usrSirBd.TANI_NM = PI_HtuBd.TANI_NM

            '使用開始年月日
            usrSirBd.MEI_START_YMD = PI_HtuBd.MEI_START_YMD

            '使用終了年月日
            usrSirBd.MEI_END_YMD = PI_HtuBd.MEI_END_YMD

            '期間
            usrSirBd.KIKAN = PI_HtuBd.KIKAN

            '備考
            usrSirBd.BIKOU = PI_HtuBd.BIKOU

            '税区分コード
            usrSirBd.KAZEI_CD = PI_HtuBd.KAZEI_CD

            '税率
            usrSirBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(TaxRates, usrSirBd.KAZEI_CD, P_SirHd.DEN_YMD)

            '仕入日付と税区分の施工日との関連性をチェックする
            Dim minSekou As String = ""
            ' The loop takes MinSEKOU from the first TaxClassTable entry whose KAZEI matches the
            ' line's tax code; later entries with the same code are ignored.
            For i As Integer = 0 To TaxClassTable.Length - 1
                If usrSirBd.KAZEI_CD = TaxClassTable(i).KAZEI Then
                    minSekou = TaxClassTable(i).MinSEKOU
                    Exit For
                End If
            Next
            ' The dates are compared as strings. That gives chronological order as long as both
            ' are digit strings of the same year-month-day width, as the Com06_DayFmt call on
            ' minSekou suggests.
            If P_SirHd.DEN_YMD < minSekou Then
                PO_ErrMsg = "システムエラーです。" & vbNewLine _
                                  & "指定した税区分の施工日(" & Com06.Com06_DayFmt(minSekou) & ")より仕入日が古い日付になっているため、登録できません。" & vbNewLine _
                                  & "（発注No＝" & PI_HtuBd.Hd_HTU_NO & vbNewLine _
                                  & "  発注データNo＝" & PI_HtuBd.Hd_HDATA_NO & vbNewLine _
                                  & "　発注明細SEQ＝" & PI_HtuBd.HMEI_SEQ & vbNewLine _
                                  & "　発注行No＝" & PI_HtuBd.LINE_NO & "）"


                ' A purchase date earlier than the tax class's start date rejects the whole line
                ' with -255.
                Exit Function
            End If

            '単価
            usrSirBd.TANKA = PI_HtuBd.TANKA

            '発注数量
            usrSirBd.HtuSur = PI_HtuBd.SUR

            '発注金額
            usrSirBd.HtuKin = PI_HtuBd.KIN

            '他の履歴作成時の納品件数
            usrSirBd.NyuukaCnt_Other = PI_HtuBd.NyuukaCnt

            '他の履歴作成時の納品数量
            usrSirBd.NyuukaSur_Other = PI_HtuBd.NyuukaSur

            '他の履歴作成時の納品金額
            usrSirBd.NyuukaKin_Other = PI_HtuBd.NyuukaKin


            '---------------------------------------------------------------------------
            '発注数量・金額から納品済分を除いた残りで計上
            '---------------------------------------------------------------------------

            '数量 = 発注数量 - 他の履歴作成時の納品数量
            usrSirBd.SUR = usrSirBd.HtuSur - usrSirBd.NyuukaSur_Other

            '納品フラグ
            usrSirBd.NYUUKA_FL = FKDef.genmNyuukaFl.All


            ' The amount is whatever of the order has not yet been delivered. With no earlier
            ' deliveries, the order amount is taken unchanged, which keeps any rounding already in
            ' it. Example: order 10 at 500 for 5000, with earlier deliveries of 4 units for 2000
            ' gives SUR 6. With a nonzero price and quantity, KIN is round(6×500) = 3000. If the
            ' price or remaining quantity is 0, KIN is 5000 − 2000 = 3000 instead.
            If usrSirBd.NyuukaCnt_Other = 0 Then
                '納品済の仕入BDが存在しない

                '金額 = 発注金額
                usrSirBd.KIN = usrSirBd.HtuKin

            Else
                '納品済の仕入BDが存在する

                If usrSirBd.TANKA = 0 OrElse usrSirBd.SUR = 0 Then
                    '金額 = 発注金額 - 他の履歴作成時の納品金額
                    usrSirBd.KIN = usrSirBd.HtuKin - usrSirBd.NyuukaKin_Other

                Else
                    '金額 = 数量　*　単価(金額端数計上区分で端数処理)
                    usrSirBd.KIN = CDec(Com07.COM07_RoundDecimal((usrSirBd.SUR * usrSirBd.TANKA), 0, CType(P_SirHd.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
                End If
            End If

            '---------------------------------------------------------------------------
            '税処理区分によって税込み・外を振り分ける
            '---------------------------------------------------------------------------
            Select Case P_SirHd.TAX_PROC_FL
                ' The tax-inclusive case (DenUti) passes the line amount with the Uti kind and the
                ' header's tax rounding flag, and COM07_CalcZeiOff writes the split results into
                ' ZEIOFF and ZEI.
                Case FKDef.genmTaxProcFl.DenUti         '伝票毎消費税計算（内税）
                    Com07.COM07_CalcZeiOff(usrSirBd.KIN, CDec(usrSirBd.ZEIRIT), _
                                           Com07.Com07_Zeikbn.Uti, _
                                           CType(P_SirHd.TAX_HSU_FL, Com07.Com07_RoundKbn), _
                                           usrSirBd.ZEIOFF, _
                                           usrSirBd.ZEI)

                ' The three tax-exclusive processing flags share one path: the same call is made
                ' with the Soto kind.
                Case FKDef.genmTaxProcFl.SeiqSoto, _
                     FKDef.genmTaxProcFl.DenSoto, _
                     FKDef.genmTaxProcFl.DenMeisaiSoto      '外税

                    Com07.COM07_CalcZeiOff(usrSirBd.KIN, CDec(usrSirBd.ZEIRIT), _
                                           Com07.Com07_Zeikbn.Soto, _
                                           CType(P_SirHd.TAX_HSU_FL, Com07.Com07_RoundKbn), _
                                           usrSirBd.ZEIOFF, _
                                           usrSirBd.ZEI)
                ' Any other TAX_PROC_FL, including an unset 0, treats the line as carrying no tax:
                ' the pre-tax amount equals KIN and ZEI is 0.
                Case Else
                    usrSirBd.ZEIOFF = usrSirBd.KIN
                    usrSirBd.ZEI = 0

            End Select

            '消費税一括
            usrSirBd.IKKATUZEI = 0

            '入力担当者コード
            usrSirBd.INPMAN = FK01.gstrInpMan

            '返却年月日(最小)
            usrSirBd.HENK_YMD_Min = ""
            '返却年月日(最大)
            usrSirBd.HENK_YMD_Max = ""
            '返却数量計
            usrSirBd.HENK_SUR_Total = 0

            '更新指示
            usrSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            '-------------------------------------------------------------
            '作成した仕入BD情報を仕入HDに追加する
            '-------------------------------------------------------------
            With PO_BdTotal
                ' PO_BdTotal accumulates across calls, so the caller must clear it before the
                ' first line of a header. Each successful call adds one to LineCnt.
                .LineCnt += 1
                .KIN += usrSirBd.KIN
                .ZEIOFF += usrSirBd.ZEIOFF
                .ZEI += usrSirBd.ZEI
            End With

            '税率ごとの処理
            AddToTotalByZeirit(usrSirBd.KAZEI_CD, usrSirBd.KAZEI_RM, PO_TotalByZeirit, usrSirBd.ZEIRIT, _
                               usrSirBd.KIN, usrSirBd.ZEIOFF, usrSirBd.ZEI)

            ' The detail is appended only after both total updates, so P_SirHd.Bd and the totals
            ' move together on the success path.
            P_SirHd.Bd.Add(usrSirBd)

            ' Success is signalled by 0; every earlier exit returns the -255 set at the top.
            Return 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the
            ' declaring type and this function. The return value stays -255.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message _
                               & vbCrLf & vbCrLf _
                               & sf.GetMethod.ReflectedType.ToString _
                               & vbNewLine _
                               & sf.GetMethod.Name
        End Try
    End Function
    '--------------------------------------------------------------------------------
    '機　能：仕入HDレコードを生成する
    '
    '引　数：PI_UriHd          - (INP)売上HDレコード
    '        PI_SirskRec       - (INP)仕入先レコード
    '        PI_SihskRec       - (INP)支払先レコード
    '        PI_SimeYmdChkArgs - (INP)締日算出用の引数
    '        PO_SirHd          - (OUT)仕入HDレコード
    '        PO_ErrMsg         - (OUT)エラーメッセージ
    '
    '戻り値：0 = 正常
    '　　　：-255 = エラー
    '--------------------------------------------------------------------------------
    Private Function MakeSirHd_from_UriHd(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd, _
                                          ByVal PI_SirskRec As CLS_M42_Sirsk.gtypSirsk, _
                                          ByVal PI_SihskRec As CLS_M42_Sirsk.gtypSirsk, _
                                          ByVal PI_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs, _
                                          ByRef PO_SirHd As CLS_D31_Sir.gtypSirHd, _
                                          ByRef PO_ErrMsg As String) As Integer

        '----------------------------------------------------------------------------
        '宣言
        '----------------------------------------------------------------------------
        MakeSirHd_from_UriHd = -255


        ' As in the detail builder, every Exit Function inside this block returns the initial
        ' -255.
        Try
            '----------------------------------------------------------------------------
            '初期化
            '----------------------------------------------------------------------------
            PO_ErrMsg = ""
            ' Initialize gives every header field its default first; the detail list Bd that
            ' MakeSirBd_from_HtuBd later appends to belongs to this header.
            PO_SirHd.Initialize()

            '------------------------------------------------------------------------
            '売上伝票情報から設定
            '------------------------------------------------------------------------
            '会社コード
            PO_SirHd.KAISYA_CD = PI_UriHd.KAISYA_CD

            '計上年月日
            PO_SirHd.DEN_YMD = PI_UriHd.DEN_YMD

            '決算年月日
            Select Case FK01.FK01_CalcKessanYmd(PO_SirHd.DEN_YMD, PO_SirHd.SETL_YMD)
                ' FK01_CalcKessanYmd fills SETL_YMD from the purchase date and returns 0 on
                ' success.
                Case 0
                    '正常終了

                Case -100
                    ' -100 means the purchase date is older than the oldest fiscal period
                    ' registered in the sales year data.
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を仕入日に入力することはできません。" & vbNewLine & _
                                "仕入日を含む決算期の販売年度情報の登録を行って下さい。"
                    Exit Function

                ' Any other nonzero result is reported as a generic settlement-date failure.
                Case Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。"
                    Exit Function
            End Select

            ' The month-close date is computed from the same purchase date; its return value is
            ' not checked.
            FK01.FK01_CalcMonSimYmd(PO_SirHd.DEN_YMD, PO_SirHd.MON_SIMYMD)

            '税処理区分
            PO_SirHd.TAX_PROC_FL = PI_SirskRec.TAX_PROC_FL
            ' This rule runs before the cash/credit check below. A supplier on Tudo closing with
            ' no tax flag therefore already has DenSoto when that check runs, so it keeps Cash.
            If PI_SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso PO_SirHd.TAX_PROC_FL = 0 Then
                '都度締で税処理区分が未入力の場合、伝票単位の外税とする
                PO_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto

            End If

            '現金掛区分
            PO_SirHd.GENKAKE_FL = PI_SirskRec.GENKAKE_FL

            ' This change from Cash to Kake applies only when the tax flag is still 0 at this
            ' point, that is, for suppliers not on Tudo closing. The detail builder then picks the
            ' "11x" purchase codes instead of "12x".
            If PO_SirHd.TAX_PROC_FL = 0 AndAlso PO_SirHd.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                '税処理区分が未入力かつ現金掛区分が現金の場合、現金掛区分は「掛」とする
                PO_SirHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            End If

            '締年月日
            Select Case FK01.FK01_CalcSimeYmd(PO_SirHd.DEN_YMD, PI_SimeYmdChkArgs.SIME_TYPE, PI_SimeYmdChkArgs.SIME_YMD, PI_SimeYmdChkArgs.KET_MD, PO_SirHd.SIME_YMD)
                ' FK01_CalcSimeYmd computes the closing date from the purchase date and the
                ' closing arguments, and returns 0 on success.
                Case 0
                    PO_SirHd.SIME_YMD = Com06.Com06_DDto99(PO_SirHd.SIME_YMD)    'DDの値は99をセットする

                ' Any nonzero result from the closing-date calculation rejects the header.
                Case Else
                    PO_ErrMsg = "支払締日の算出に失敗しました。"
                    Exit Function
            End Select

            '計上区分
            PO_SirHd.KEIJO_FL = FKDef.genmKeijoFl.Mi

            '売上配達先情報の設定
            PO_SirHd.START_YMD = PI_UriHd.START_YMD
            ' The delivery schedule is copied from the sales header.
            PO_SirHd.HAIT_YMD = PI_UriHd.HAIT_YMD
            PO_SirHd.HAIT_TIME = PI_UriHd.HAIT_TIME

            ' Only "4000" passes through unchanged; every other delivery category, including
            ' blank, becomes "2000".
            If PI_UriHd.HAIT_KBN = "4000" Then
                PO_SirHd.HAIT_KBN = "4000"
            Else
                PO_SirHd.HAIT_KBN = "2000"
            End If

            ' The return schedule is copied the same way.
            PO_SirHd.END_YMD = PI_UriHd.END_YMD
            PO_SirHd.HENK_TIME = PI_UriHd.HENK_TIME

            ' The return category follows the same rule: "4000" is kept and anything else becomes
            ' "2000".
            If PI_UriHd.HENK_KBN = "4000" Then
                PO_SirHd.HENK_KBN = "4000"
            Else
                PO_SirHd.HENK_KBN = "2000"
            End If

            PO_SirHd.KIKAN = PI_UriHd.KIKAN

            '支店コード
            PO_SirHd.TIKU_CD = PI_SirskRec.TIKU_CD.Trim

            '支店名称
            PO_SirHd.TIKU_NM = PI_SirskRec.TIKU_NM.Trim

            '支店存在チェック・担当者コードの設定
            If FK02.FK02_Search_Tiku(PO_SirHd.TIKU_CD, False) < 0 Then
                'エラー
                Exit Function
            End If
            ' The branch's staff code is read from the shared record FK02.gusrFK02_Tiku, relying
            ' on the search just above having loaded it. When that search returns a negative
            ' value, the function has already left with -255 without setting a message here.
            PO_SirHd.M27_TAN_CD = FK02.gusrFK02_Tiku.TAN_CD.Trim

            '支払先コード
            PO_SirHd.SIHSK_CD = PI_SihskRec.CD.Trim

            '仕入先コード
            PO_SirHd.SIRSK_CD = PI_SirskRec.CD.Trim

            'ご担当者
            PO_SirHd.GOTANTOU = ""

            '受注データNo
            PO_SirHd.JDATA_NO = PI_UriHd.JDATA_NO

            '受注No
            PO_SirHd.JYU_NO = PI_UriHd.JYU_NO

            '受注内部カウンタ
            PO_SirHd.CNTER_Jyu = -1

            '発注データNo
            PO_SirHd.HDATA_NO = 0

            '発注No
            PO_SirHd.HTU_NO = ""

            '発注内部カウンタ
            PO_SirHd.CNTER_Htu = -1


            ' The global input setting chooses the staff member: Login uses the logged-in user,
            ' and any other setting uses the supplier's sales representative code.
            Dim Tmp_Tantousya As String
            If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                'ログインユーザを担当者とする
                Tmp_Tantousya = FK01.gstrInpMan
            Else
                Tmp_Tantousya = Trim(PI_SirskRec.EIG_TNT_CD)
            End If

            '担当者の存在チェック
            If FK02.FK02_Search_Tanto(Tmp_Tantousya, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                ' A staff code the search cannot find rejects the header with -255; no message is
                ' set here.
                Exit Function
            End If

            ' The staff, department and business fields come from the shared FK02.gusrFK02_Tanto
            ' record loaded by the search above. M42_TAN_CD, set further down, still keeps the
            ' supplier's own representative code even when TAN_CD is the logged-in user.
            PO_SirHd.TAN_CD = FK02.gusrFK02_Tanto.TAN_CD
            PO_SirHd.TAN_RM = FK02.gusrFK02_Tanto.TAN_RM
            PO_SirHd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD       '部コード
            PO_SirHd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD   '事業コード
            PO_SirHd.JIGYOU_RM = FK02.gusrFK02_Tanto.JIGYOU_RM   '事業略称

            '件名
            PO_SirHd.KENMEI = PI_UriHd.KENMEI

            '直送先コード
            PO_SirHd.CHOKUSO_CD = ""

            '直送先名１
            PO_SirHd.CHOKUSO_NM1 = PI_UriHd.NOUNYU_NM1

            '直送先名２
            PO_SirHd.CHOKUSO_NM2 = PI_UriHd.NOUNYU_NM2

            '郵便番号
            PO_SirHd.POST_NO = PI_UriHd.POST_NO

            '住所１
            PO_SirHd.ADR1 = PI_UriHd.ADR1

            '住所２
            PO_SirHd.ADR2 = PI_UriHd.ADR2

            '電話
            PO_SirHd.TELNO = PI_UriHd.TELNO

            '摘要コード
            PO_SirHd.TEKI_CD = ""

            '摘要１
            PO_SirHd.TEKI_NM1 = ""

            '摘要２
            PO_SirHd.TEKI_NM2 = ""

            'メモ
            PO_SirHd.MEMO = ""

            '売上データNo
            PO_SirHd.URI_DATA_NO = PI_UriHd.DATA_NO

            '売上内部カウンタ
            PO_SirHd.URI_CNTER = -1

            'チェックフラグ
            PO_SirHd.CHECK_FL = 0

            '伝票印刷フラグ
            PO_SirHd.DEN_FL = 0

            '伝送データフラグ
            PO_SirHd.TENSO_FL = FKDef.genmTensoFl.Mi

            '支払済フラグ
            PO_SirHd.SIH_FL = 0

            '入力担当者コード
            PO_SirHd.INPMAN = FK01.gstrInpMan

            '更新指示
            PO_SirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add


            '------------------------------------------------------------------------
            '仕入先情報より設定
            '------------------------------------------------------------------------

            '営業担当者コード
            PO_SirHd.M42_TAN_CD = PI_SirskRec.EIG_TNT_CD.Trim

            '金額端数計上区分
            PO_SirHd.KNG_HSU_FL = PI_SirskRec.KNG_HSU_FL

            '消費税端数計上区分
            PO_SirHd.TAX_HSU_FL = PI_SirskRec.TAX_HSU_FL

            '仕入先内部カウンタ
            PO_SirHd.CNTER_Sir = -1

            '仕入先名１
            PO_SirHd.SIRSK_NM1 = PI_SirskRec.NM1.Trim

            '仕入先名２
            PO_SirHd.SIRSK_NM2 = PI_SirskRec.NM2.Trim

            '仕入先略称
            PO_SirHd.SIRSK_RM = PI_SirskRec.RM.Trim

            ' Reaching here means every lookup and date calculation succeeded, so the header is
            ' ready for MakeSirBd_from_HtuBd.
            Return 0
        Catch ex As Exception
            ' This handler is the same as in the detail builder: PO_ErrMsg gets the exception text
            ' plus this method's type and name, and -255 is returned.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message _
                               & vbCrLf & vbCrLf _
                               & sf.GetMethod.ReflectedType.ToString _
                               & vbNewLine _
                               & sf.GetMethod.Name
        End Try
    End Function
End Module
