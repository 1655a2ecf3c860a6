' Prepares the detail rows of a sales slip being created by copying another slip, as part of the
' form class FRM_D11_001. It rewrites slip-type codes to match the target's GENKAKE_FL, resets
' per-row linkage and history fields, removes tax lines and recomputes amounts and tax totals, and
' looks up cost prices. The three CopyAdd routines edit m_UriNew.Bd in place, reading settings
' from m_Target, m_Toksk, m_KjnDate and the slip-type master m_DenkuUri. They accumulate per-rate
' totals through AddToTotalByZeirit and then let CalcDenpyoZei recompute the header tax. The
' database helpers build SQL text run through gcnnMain, filtered by the company code gstrKaiCd,
' and GetLastSirTnk supplies the last purchase price to PullOutTaxInfoFromBdList_ForCopyAdd.
Imports CLS_D11_Uri.CLS_D11_Uri
Imports CLS_M31_Tokuisaki.CLS_M31_Tokuisaki
Imports CLS_M32_Toksk.CLS_M32_Toksk
Imports CLS_M33_Nounyusaki.CLS_M33_Nounyusaki
Imports CLS_M35_Bank.CLS_M35_Bank
Imports CLS_M36_Busyo.CLS_M36_Busyo
Imports CLS_M37_Tanto.CLS_M37_Tanto
Imports CLS_M38_KaisyaInfo.CLS_M38_KaisyaInfo

Imports Com
Imports Com06
Imports Com07
Imports Com07.Com07_Zeikbn
Imports Com07.Com07_RoundKbn
Imports ComFunc
Imports ComG
Imports ComSend

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------
    '   メンバー定数
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    '   メンバー変数
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    '   ユーザー定義
    '------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------
    '   【CopyAdd】複写先の伝票の各種設定を整える
    '--------------------------------------------------------------------------------
    '   [機能]  複写元の伝票に設定されている伝票区分が最適でない場合（資金の区分に
    '           よっては該当する伝票区分がない場合があるため）該当するものがあれば
    '           該当する伝票区分へ切り替える。
    '   [引数]  PO_ErrMsg           (O)   エラーメッセージ 
    '   [戻値]  0   :正常終了
    '           0以外:エラー
    '   [備考]
    '--------------------------------------------------------------------------------

    Private Function ReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "ReplaceDenku_ForGenkakeFlChanging"
        Dim WK_ErrMsg As String
        ' -255 stays the result for every Exit Function and for the Catch, so only a loop that
        ' finishes over all rows returns 0.
        ReplaceDenku_ForGenkakeFlChanging = -255
        Dim WK_DenkuCd As String
        Dim WK_ExistSameKbn As Boolean
        Dim WK_DenkuIdx As Integer
        Dim TxtBd As New CLS_D11_Uri.gtypUriBd
        TxtBd = New CLS_D11_Uri.gtypUriBd
        Try
            ' Each row is copied into TxtBd, edited and written back at the same index, so the
            ' list never changes length here.
            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                TxtBd = m_UriNew.Bd(i)
                WK_ExistSameKbn = False
                WK_DenkuCd = TxtBd.DENKU_CD

                ' A code is mapped within its family by the target's GENKAKE_FL: Cash picks the
                ' 52x code, Mae the 53x code, and anything else the 51x code. For example, a
                ' source row of 511 on a Cash target becomes 521, and 521 is then looked up in the
                ' master.
                Select Case WK_DenkuCd
                    Case "510", "520", "530"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                TxtBd.DENKU_CD = "520"
                            Case FKDef.genmGenKakeFl.Mae
                                TxtBd.DENKU_CD = "530"
                            Case Else   '掛け
                                TxtBd.DENKU_CD = "510"
                        End Select

                    Case "511", "521", "531"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                TxtBd.DENKU_CD = "521"
                            Case FKDef.genmGenKakeFl.Mae
                                TxtBd.DENKU_CD = "531"
                            Case Else   '掛け
                                TxtBd.DENKU_CD = "511"
                        End Select

                    Case "512", "522", "532"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                TxtBd.DENKU_CD = "522"
                            Case FKDef.genmGenKakeFl.Mae
                                TxtBd.DENKU_CD = "532"
                            Case Else   '掛け
                                TxtBd.DENKU_CD = "512"
                        End Select

                    Case "513", "523", "533"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                TxtBd.DENKU_CD = "523"
                            Case FKDef.genmGenKakeFl.Mae
                                TxtBd.DENKU_CD = "533"
                            Case Else   '掛け
                                TxtBd.DENKU_CD = "513"
                        End Select

                    ' 590 keeps its code and is still looked up in the slip-type master below.
                    Case "590"

                    ' The 961/971/981 family is remapped the same way (Cash 971, Mae 981,
                    ' otherwise 961), but WK_ExistSameKbn skips the master lookup for it.
                    Case "961", "971", "981"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                TxtBd.DENKU_CD = "971"
                            Case FKDef.genmGenKakeFl.Mae
                                TxtBd.DENKU_CD = "981"
                            Case Else   '掛け
                                TxtBd.DENKU_CD = "961"
                        End Select
                        'ex:現金　961→971

                        '   20170906 他の取引と同じ区分に設定するように修正
                        WK_ExistSameKbn = True

                    ' Any other code ends the function with -255 and a message. Rows before this
                    ' one have already been rewritten in m_UriNew.Bd.
                    Case Else

                        PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                    "複写元の伝票の明細に予期しない伝区" & _
                                    "「" & TxtBd.DENKU_CD & "」が設定されています。"
                        Exit Function

                End Select

                '現在の伝票区分に対応する伝票区分マスタのインデックスを求める
                If WK_ExistSameKbn = False Then
                    ' FK07_GetDenkuIdx returns the position of the new code in m_DenkuUri, or -1
                    ' when the master has no such row.
                    WK_DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, TxtBd.DENKU_CD)
                    If WK_DenkuIdx = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                    "伝区マスタに伝区コード＝" & TxtBd.DENKU_CD & "のレコードがありません。"
                        Exit Function
                    End If
                    ' The remark and the price-update flag come from the master row of the new
                    ' code, so they match the switched slip type.
                    TxtBd.DENKU_RM = m_DenkuUri(WK_DenkuIdx).DENKU_RM

                    TxtBd.TANKA_UPD_FL = m_DenkuUri(WK_DenkuIdx).TANKA_UPD_FL
                Else
                    ' Rows of the 961 family get a blank remark and the Nasi price-update flag
                    ' instead of master values.
                    TxtBd.DENKU_RM = ""
                    TxtBd.TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi
                End If

                m_UriNew.Bd(i) = TxtBd
            Next
            ReplaceDenku_ForGenkakeFlChanging = 0

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created here is this method, so the message ends with
            ' this class and method name.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のメソッドのStackFrame オブジェクトの取得

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        End Try
    End Function

    '--------------------------------------------------------------------------------
    '   【CopyAdd】複写先の伝票の各金額項目を再計算する
    '--------------------------------------------------------------------------------
    '   [機能]  各種消費税区分に対応する消費税率で再計算する
    '   [引数]  PO_ErrMsg           (O)   エラーメッセージ 
    '   [戻値]  0   :正常終了
    '           0以外:エラー
    '   [備考]
    '--------------------------------------------------------------------------------
    Private Function ReCalcKinFields_ForTaxProcFlChanging(ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "ReCalcKinFields_ForTaxProcFlChanging"

        Dim WK_ErrMsg As String
        ' Starts at -255 so that an exception leaves a failure result.
        ReCalcKinFields_ForTaxProcFlChanging = -255
        Dim TxtBd As New CLS_D11_Uri.gtypUriBd
        TxtBd = New CLS_D11_Uri.gtypUriBd
        Dim WK_SakujoIdx As New List(Of Integer)
        Dim OutuchiZei As Decimal
        Dim UchiToOutuchi As Decimal
        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                TxtBd = m_UriNew.Bd(i)

                ' Every row, tax lines included, has its order and purchase links, shipment and
                ' return figures, timestamps and counters cleared. This makes the copy a fresh row
                ' with no tie to the source slip's history.
                TxtBd.MEI_SEQ = 0
                TxtBd.JDATA_NO = 0
                TxtBd.JYU_NO = ""
                TxtBd.CNTER_Jyu = -1
                TxtBd.JMEI_SEQ = 0
                TxtBd.JLINE_NO = 0
                TxtBd.SIR_DATA_NO = 0
                TxtBd.MEI_SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.Mi

                TxtBd.TRK_YMD = ""
                TxtBd.MNT_YMD = ""
                TxtBd.CHG_YMD = ""
                TxtBd.INPMAN = ""
                TxtBd.CNTER = -1
                TxtBd.JyuSur = 0
                TxtBd.JyuKin = 0
                TxtBd.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
                TxtBd.SyukkaCnt_Other = 0
                TxtBd.SyukkaSur_Other = 0
                TxtBd.SyukkaKin_Other = 0
                TxtBd.HENK_YMD_Min = ""
                TxtBd.HENK_YMD_Max = ""
                TxtBd.HENK_SUR_Total = 0

                '行種類が消費税行の場合
                If TxtBd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '行削除
                    WK_SakujoIdx.Add(i)

                Else


                    '消費税率を読み直す
                    TxtBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, TxtBd.KAZEI_CD, m_KjnDate.TaxKjnYmd)

                    '課税区分が仮受消費税（伝票単位）から非課税または外税へ変更された場合
                    '消費税額を除去する
                    If g_CopySetting.Old_TAX_PROC_FL = genmTaxProcFl.DenUti AndAlso _
                       m_Target.TAX_PROC_FL <> genmTaxProcFl.DenUti Then
                        ' Leaving per-slip inclusive tax (DenUti): the unit price is treated as
                        ' tax-inclusive (Uti) at the reloaded rate, rounded by the customer's
                        ' TAX_HSU_FL. Only the OutuchiZei result is kept as the new TANKA.
                        Com07.COM07_CalcZeiOff(TxtBd.TANKA, CDec(TxtBd.ZEIRIT), Com07_Zeikbn.Uti, CType(m_Toksk.TAX_HSU_FL, Com07_RoundKbn), OutuchiZei, UchiToOutuchi)
                        ' The new TANKA then feeds KIN, which is SUR × TANKA rounded to 0 decimals
                        ' by the customer's KNG_HSU_FL, and the line tax recomputed from that KIN.
                        TxtBd.TANKA = OutuchiZei

                        '課税区分が仮受消費税（伝票単位）でない場合から仮受消費税（伝票単位）へ変更された場合
                        '消費税額を計算してコピー
                    ElseIf g_CopySetting.Old_TAX_PROC_FL <> genmTaxProcFl.DenUti AndAlso _
                           m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                        ' Entering DenUti from another mode: the price is treated as tax-exclusive
                        ' (Soto), and both outputs are added to form the new TANKA.
                        Com07.COM07_CalcZeiOff(TxtBd.TANKA, CDec(TxtBd.ZEIRIT), Com07.Com07_Zeikbn.Soto, CType(m_Toksk.TAX_HSU_FL, Com07.Com07_RoundKbn), OutuchiZei, UchiToOutuchi)
                        ' When the old and new modes are both DenUti or both not DenUti, TANKA is
                        ' left as copied and only KIN and tax are recomputed.
                        TxtBd.TANKA = OutuchiZei + UchiToOutuchi
                    End If

                    '金額再計算
                    TxtBd.KIN = COM07_RoundDecimal(TxtBd.SUR * TxtBd.TANKA, 0, CType(m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), True)

                    '消費税額計算（行単位）
                    AutoCalc_LineZei(TxtBd.KIN, m_Target.TAX_PROC_FL, _
                                     m_Toksk.TAX_HSU_FL, _
                                     TxtBd.ZEIRIT, TxtBd.ZEIOFF, TxtBd.ZEI)

                    ' The bulk-tax field is cleared on every non-tax row. Tax totals are rebuilt
                    ' from scratch by AddToTotalByZeirit and CalcDenpyoZei.
                    TxtBd.IKKATUZEI = 0

                    '消費税額合計値更新
                    AddToTotalByZeirit(TxtBd.KAZEI_CD, TxtBd.KAZEI_RM, TxtBd.ZEIRIT, TxtBd.KIN, TxtBd.ZEIOFF, TxtBd.ZEI)
                End If

                ' Tax rows are written back too, so their reset fields stay in place until they
                ' are removed after the loop.
                m_UriNew.Bd(i) = TxtBd

            Next

            '>>>2018/02/27 タックス行を削除
            If WK_SakujoIdx.Count > 0 Then
                ' Rows are removed only after the loop, because the For bound was fixed at the
                ' start. Indices run from highest to lowest so earlier ones stay valid: with [3,
                ' 4], row 4 goes first, then row 3.
                For i As Integer = WK_SakujoIdx.Count - 1 To 0 Step -1
                    m_UriNew.Bd.RemoveAt(WK_SakujoIdx(i))
                Next
            End If
            '<<<

            '20171206 伝票単位で消費税だった場合はヘッダ部再計算
            CalcDenpyoZei(False)


            ' CalcDenpyoZei(False) has already recomputed the header tax from the per-rate totals
            ' built in the loop above.
            ReCalcKinFields_ForTaxProcFlChanging = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のメソッドのStackFrame オブジェクトの取得

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        End Try
    End Function
    '--------------------------------------------------------------------------------
    '   【CopyAdd】明細部から税情報を取り出してクリア
    '--------------------------------------------------------------------------------
    '   [機能]  消費税行を取り出してエリアを保存リストに移し明細部から削除する
    '   [引数]  PO_ExistTaxLine     (O)  True:消費税行があった  False:消費税行なし
    '           PO_ErrMsg           (O)   エラーメッセージ 
    '   [戻値]  0   :正常終了
    '           0以外:エラー
    '   [備考]
    '--------------------------------------------------------------------------------
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean, ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "PullOutTaxInfoFromBdList_ForCopyAdd"

        Dim WK_ErrMsg As String
        ' Starts at -255, which a failing GetLastSirTnk or an exception leaves in place.
        PullOutTaxInfoFromBdList_ForCopyAdd = -255
        Dim TxtBd As New CLS_D11_Uri.gtypUriBd
        TxtBd = New CLS_D11_Uri.gtypUriBd
        Dim WK_SakujoIdx As New List(Of Integer)
        Try
            ' Both outputs are reset first, so a caller sees False and an empty message unless
            ' later steps change them.
            PO_ExistTaxLine = False
            PO_ErrMsg = ""

            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                TxtBd = m_UriNew.Bd(i)

                ' Same reset of link, history and counter fields as in
                ' ReCalcKinFields_ForTaxProcFlChanging, so that copied rows carry nothing over
                ' from the source slip.
                TxtBd.MEI_SEQ = 0
                TxtBd.JDATA_NO = 0
                TxtBd.JYU_NO = ""
                TxtBd.CNTER_Jyu = -1
                TxtBd.JMEI_SEQ = 0
                TxtBd.JLINE_NO = 0
                TxtBd.SIR_DATA_NO = 0
                TxtBd.MEI_SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.Mi

                TxtBd.TRK_YMD = ""
                TxtBd.MNT_YMD = ""
                TxtBd.CHG_YMD = ""
                TxtBd.INPMAN = ""
                TxtBd.CNTER = -1
                TxtBd.JyuSur = 0
                TxtBd.JyuKin = 0
                TxtBd.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
                TxtBd.SyukkaCnt_Other = 0
                TxtBd.SyukkaSur_Other = 0
                TxtBd.SyukkaKin_Other = 0
                TxtBd.HENK_YMD_Min = ""
                TxtBd.HENK_YMD_Max = ""
                TxtBd.HENK_SUR_Total = 0

                '行種類が消費税行の場合
                If TxtBd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '行削除
                    WK_SakujoIdx.Add(i)

                Else

                    '標準原価は販売単価（抜き／消費税の）を設定

                    TxtBd.GenTnk_Standard = TxtBd.Hin_HGEN_TNK_NUKI

                    '最終仕入がを取得
                    If TxtBd.Hin_GENKA_HOU = genmGenkaHou.LastSir Then
                        ' Only items whose costing method is LastSir query purchase history.
                        ' GenTnk_LastSir receives the tax-free last purchase price, or the item
                        ' master price when no purchase qualifies.
                        If GetLastSirTnk(TxtBd.HIN_CD, _
                                         m_Target.TAX_PROC_FL, _
                                         TxtBd.ZEIRIT, _
                                         m_KjnDate.GenkaKjnYmd, _
                                         TxtBd.GenTnk_LastSir, _
                                         PO_ErrMsg) <> 0 Then
                            ' A lookup failure ends the function at once with the callee's
                            ' message. Rows before this one are already rewritten, and no tax rows
                            ' have been moved yet.
                            Exit Function
                        End If
                    Else
                        ' Other costing methods get 0 for the last-purchase price, and the
                        ' warehouse-average price below is always 0 here.
                        TxtBd.GenTnk_LastSir = 0
                    End If

                    ' Unlike ReCalcKinFields_ForTaxProcFlChanging, ZEIRIT and TANKA are kept as
                    ' copied. Only the line tax and the per-rate totals are recomputed from the
                    ' existing KIN.
                    TxtBd.GenTnk_SoukoAvg = 0

                    '消費税額計算（行単位）
                    AutoCalc_LineZei(TxtBd.KIN, m_Target.TAX_PROC_FL, _
                                     m_Toksk.TAX_HSU_FL, _
                                     TxtBd.ZEIRIT, TxtBd.ZEIOFF, TxtBd.ZEI)

                    '消費税額合計値更新
                    AddToTotalByZeirit(TxtBd.KAZEI_CD, TxtBd.KAZEI_RM, TxtBd.ZEIRIT, TxtBd.KIN, TxtBd.ZEIOFF, TxtBd.ZEI)

                End If

                ' Non-tax rows are stored with their recomputed cost and tax fields.
                m_UriNew.Bd(i) = TxtBd

            Next

            '消費税行を退避して本リストから削除
            If WK_SakujoIdx.Count > 0 Then

                ' PO_ExistTaxLine becomes True as soon as at least one row had LINE_NO at or above
                ' FK01.gunyTAX_LAST_LINE_NO.
                PO_ExistTaxLine = True
                '退避と行削除
                For i As Integer = WK_SakujoIdx.Count - 1 To 0 Step -1
                    ' Each tax row is saved to m_TaxLineOldData before removal. Because the loop
                    ' runs backwards, the saved rows end up in reverse of their slip order,
                    ' appended after anything already in that list.
                    Dim WK_TaxBd As New CLS_D11_Uri.gtypUriBd
                    WK_TaxBd = New CLS_D11_Uri.gtypUriBd

                    '税行を退避
                    WK_TaxBd = m_UriNew.Bd(WK_SakujoIdx(i))

                    m_TaxLineOldData.Add(WK_TaxBd)

                    '行削除
                    m_UriNew.Bd.RemoveAt(WK_SakujoIdx(i))

                Next
            End If

            ' The header tax is recomputed only for per-slip inclusive tax (DenUti). Other modes
            ' keep the line-level results computed above.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then

                CalcDenpyoZei(False)
            End If

            PullOutTaxInfoFromBdList_ForCopyAdd = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のメソッドのStackFrame オブジェクトの取得

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        End Try

    End Function

    '752>>>

    Private Function GetNounyusaki_HindoMax(ByVal PI_TokskCd As String, ByRef PO_Nounyu As FK02.gtypNounyu_Rec, ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "GetNounyusaki_HindoMax"

        ' -255 is kept for read failures and exceptions, and 15 for an Inv result.
        GetNounyusaki_HindoMax = -255
        Dim WK_APRErrDef As Com01Def.Com01Err
        Dim WK_SQL As String
        Dim WK_Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The output record is blanked first, so on any non-zero return its fields are empty
            ' strings.
            PO_Nounyu.TOKSK_CD = ""
            PO_Nounyu.NOUNYU_CD = ""
            PO_Nounyu.NOUNYU_NM1 = ""
            PO_Nounyu.NOUNYU_NM2 = ""
            PO_Nounyu.NOUNYU_RM = ""
            PO_Nounyu.POST_NO = ""
            PO_Nounyu.ADR1 = ""
            PO_Nounyu.ADR2 = ""
            PO_Nounyu.TELNO = ""
            PO_Nounyu.FAXNO = ""
            PO_Nounyu.JIGYOU_CD = ""

            WK_SQL = ""
            ' TOP 1 with HINDO descending and NOUNYU_CD ascending picks the delivery destination
            ' with the highest HINDO. Ties go to the smallest code, for example HINDO 5 on codes
            ' 002 and 001 gives 001.
            WK_SQL += "SELECT TOP 1"
            WK_SQL += " NN.TOKSK_CD, NN.NOUNYU_CD,"
            WK_SQL += " NN.NOUNYU_KM, NN.NOUNYU_NM1, NN.NOUNYU_NM2, NN.NOUNYU_RM,"
            WK_SQL += " NN.POST_NO, NN.ADR1, NN.ADR2, NN.TELNO, NN.FAXNO,"
            WK_SQL += " NN.JIGYOU_CD "
            WK_SQL += "FROM"
            WK_SQL += " M33_NOUNYUSAKI AS NN "
            WK_SQL += "WHERE"
            ' Single quotes are doubled before the values are embedded in the SQL literal. Only
            ' rows whose SIYO_KBN equals SiyoOn and whose company matches are considered.
            WK_SQL += " NN.TOKSK_CD = '" & Replace(Trim(PI_TokskCd), "'", "''") & "' AND"
            WK_SQL += " NN.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " AND"
            WK_SQL += " NN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            WK_SQL += "ORDER BY"
            WK_SQL += " NN.HINDO DESC, NN.NOUNYU_CD ASC "


            '納品先マスタ読み込み 
            WK_Ds = New DataSet
            ' ExecuteAdapter fills WK_Ds and reports its outcome as a Com01Err value that is
            ' checked below.
            WK_APRErrDef = gcnnMain.ExecuteAdapter(WK_SQL, WK_Ds, "")

            If WK_APRErrDef <> Com01Def.Com01Err.Ok Then

                If WK_APRErrDef = Com01Def.Com01Err.Inv Then
                    ' Inv returns 15 with an empty message, so callers can tell it apart from a
                    ' read failure, which returns -255 with text.
                    GetNounyusaki_HindoMax = 15
                Else

                    PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"

                End If
                Exit Function
            End If

            '読み込んだデータを抽出条件指定用クラスに設定

            PO_Nounyu.TOKSK_CD = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("TOKSK_CD")))
            ' Rows(0) is read straight after an Ok result, so Ok is relied on to mean at least one
            ' row came back. A NULL column makes CStr throw, which goes to the Catch and returns
            ' -255.
            PO_Nounyu.NOUNYU_CD = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("NOUNYU_CD")))
            PO_Nounyu.NOUNYU_NM1 = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("NOUNYU_NM1")))
            PO_Nounyu.NOUNYU_NM2 = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("NOUNYU_NM2")))
            PO_Nounyu.NOUNYU_RM = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("NOUNYU_RM")))
            PO_Nounyu.POST_NO = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("POST_NO")))
            PO_Nounyu.ADR1 = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("ADR1")))
            PO_Nounyu.ADR2 = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("ADR2")))
            PO_Nounyu.TELNO = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("TELNO")))
            PO_Nounyu.FAXNO = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("FAXNO")))
            PO_Nounyu.JIGYOU_CD = Trim(CStr(WK_Ds.Tables(0).Rows(0).Item("JIGYOU_CD")))


            GetNounyusaki_HindoMax = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のメソッドのStackFrame オブジェクトの取得

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every path, and any error from disposal is swallowed so
            ' it cannot replace the result.
            Try
                If WK_Ds IsNot Nothing Then
                    WK_Ds.Dispose()
                    WK_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Checks whether a purchase header with data number PI_SirDataNo exists for the current
    ''' company. It returns 0 on Ok, 15 on Inv and -255 with a message otherwise. No row data is
    ''' returned.
    ''' </summary>
    Private Function Seek_D31_SIR_HD_2(ByVal PI_SirDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "Seek_D31_SIR_HD"

        'D31_SIR_HD用データアダプタを生成して任意の条件でD31_SIR_HDレコードの読み込み
        'が実行できるようにし、アダプタ内データベースにデータがあればOK戻しをする関数


        Seek_D31_SIR_HD_2 = -255
        Dim WK_APRErrDef As Com01Def.Com01Err
        Dim WK_SQL As String
        Dim WK_Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            WK_SQL = ""
            WK_SQL += "SELECT "
            WK_SQL += " SH.DATA_NO "
            WK_SQL += "FROM "
            WK_SQL += " D31_SIR_HD AS SH "
            WK_SQL += "WHERE "
            ' The data number is an Integer, so it is embedded without quotes. Only the company
            ' code needs its quotes doubled.
            WK_SQL += " SH.DATA_NO = " & PI_SirDataNo & " AND "
            WK_SQL += " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '仕入データヘッダ読み込み 
            WK_Ds = New DataSet
            WK_APRErrDef = gcnnMain.ExecuteAdapter(WK_SQL, WK_Ds, "")

            If WK_APRErrDef <> Com01Def.Com01Err.Ok Then

                ' Inv leaves PO_ErrMsg empty and returns 15, as in GetNounyusaki_HindoMax.
                If WK_APRErrDef = Com01Def.Com01Err.Inv Then
                    Seek_D31_SIR_HD_2 = 15
                Else

                    PO_ErrMsg = "仕入データヘッダの読み込みに失敗しました。"

                End If
                Exit Function
            End If
            ' Reaching this line means ExecuteAdapter returned Ok.
            Seek_D31_SIR_HD_2 = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のメソッドのStackFrame オブジェクトの取得

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            Try
                If WK_Ds IsNot Nothing Then
                    WK_Ds.Dispose()
                    WK_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try


    End Function

    '--------------------------------------------------------------------------------
    '    [機能]  品名コードから仕入データを逆上って最終仕入単価（消費税抜き）を探し、
    '            見つからなかった場合は品名マスタの仕入単価（税抜き）を返す。
    '   [引数]  PI_HinCd            (I)  品名コード
    '           PI_TaxProcFl        (I)  課税方式
    '           PI_Zeirit           (I)  取り出し済みの消費税率
    '           PI_GenkaKjnYmd      (I)  原価基準日
    '           PO_LastSirTnk       (O)  最終仕入単価（消費税抜き）
    '           PO_ErrMsg           (O)   エラーメッセージ 
    '   [戻値]  0   :正常終了
    '           0以外:エラー
    '   [備考]
    '           該当データが無く単価を取り出せなかった場合も正常終了とするが、このときPO_LastSirTnkは0が設定される。
    '--------------------------------------------------------------------------------
    Private Function GetLastSirTnk(ByVal PI_HinCd As String, _
                             ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                             ByVal PI_Zeirit As Integer, ByVal PI_GenkaKjnYmd As String, _
                             ByRef PO_LastSirTnk As Decimal, ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "GetLastSirTnk "

        ' Starts at -255, which only a non-Inv read failure or an exception leaves in place. An
        ' Inv result returns 0 with PO_LastSirTnk at 0.
        GetLastSirTnk = -255
        Dim WK_APRErrDef As Com01Def.Com01Err
        Dim WK_SQL As String

        Dim WK_Ds As DataSet = Nothing

        Try
            ' The price is zeroed first, so every early exit hands back 0 as the price.
            PO_LastSirTnk = 0
            PO_ErrMsg = ""

            WK_SQL = ""
            WK_SQL += "SELECT "
            WK_SQL += "M52.HIN_CD, "
            ' The item master row is the outer side of a LEFT JOIN, so an item with no qualifying
            ' purchase still returns one row. ISNULL turns its missing purchase price into 0.
            WK_SQL += "ISNULL(LST_T.TANKA_ZEIOFF,0) AS TANKA_ZEIOFF , "
            WK_SQL += "M52.HSIR_TNK_NUKI "
            WK_SQL += "FROM M52_HIN AS M52 "
            WK_SQL += "LEFT JOIN "
            WK_SQL += "( "
            ' The subquery emits the company code and item code as constants, so its single row
            ' can be joined back onto M52_HIN.
            WK_SQL += "SELECT TOP 1 "
            WK_SQL += " '" & Replace(gstrKaiCd, "'", "''") & "' AS KAISYA_CD, "
            WK_SQL += " '" & Replace(Trim(PI_HinCd), "'", "''") & "' AS HIN_CD, "
            WK_SQL += " SB.TANKA_ZEIOFF "
            WK_SQL += "FROM "
            WK_SQL += " D31_SIR_HD AS SH "

            ' Joining the header gives each purchase line its slip date and supplier. The INNER
            ' JOINs to the slip-type and supplier masters drop lines whose code has no master row.
            WK_SQL += " INNER JOIN D32_SIR_BD AS SB ON "
            WK_SQL += "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            WK_SQL += "   SH.DATA_NO = SB.DATA_NO) "

            WK_SQL += " INNER JOIN C06_DENKU AS DN ON "
            WK_SQL += "  (SB.KAISYA_CD = DN.KAISYA_CD AND "
            WK_SQL += "   SB.DENKU_CD = DN.DENKU_CD) "

            ' A purchase line with no item-type row, or no classification, counts as Hanbai
            ' through ISNULL. Any other classification is excluded.
            WK_SQL += " LEFT JOIN M62_HIN_SYU AS HNS ON "
            WK_SQL += "  SB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            WK_SQL += " INNER JOIN M42_SIRSK AS SR ON "
            WK_SQL += "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            WK_SQL += "   SH.SIRSK_CD = SR.SIRSK_CD) "


            WK_SQL += "WHERE "
            WK_SQL += " SB.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND "
            WK_SQL += "  ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Hanbai & " AND "   '1015 品種分類商品以外
            ' Purchase lines whose slip type has the Nasi price-update flag are skipped and never
            ' supply a last price.
            WK_SQL += " DN.TANKA_UPD_FL <> " & FKDef.genmTankaUpdFl.Nasi & " AND "
            ' With a blank cost base date there is no date limit. Otherwise only slips dated on or
            ' before the date converted by Com06_99toDD count.
            If Trim(PI_GenkaKjnYmd) <> "" Then
                WK_SQL += " SH.DEN_YMD <= '" & Replace(Com06_99toDD(PI_GenkaKjnYmd), "'", "''") & "' AND "
            End If
            WK_SQL += " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            WK_SQL += "ORDER BY "
            ' Newest slip date first, then the highest data number, line number and sequence, so
            ' TOP 1 is the latest purchase line of the item.
            WK_SQL += " SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC "

            WK_SQL += ") AS LST_T ON "
            WK_SQL += "LST_T.HIN_CD =M52.HIN_CD AND "
            WK_SQL += "LST_T.KAISYA_CD=M52.KAISYA_CD "

            WK_SQL += "WHERE "

            ' The outer filter limits the result to this one item for the current company.
            WK_SQL += "M52.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND "
            WK_SQL += "M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '空なのに端数処理で 0.00になることあり 20091125

            WK_Ds = New DataSet
            WK_APRErrDef = gcnnMain.ExecuteAdapter(WK_SQL, WK_Ds, "")

            If WK_APRErrDef <> Com01Def.Com01Err.Ok Then

                If WK_APRErrDef = Com01Def.Com01Err.Inv Then
                    ' Inv is treated as normal completion, matching the header note that a missing
                    ' price is not an error.
                    GetLastSirTnk = 0
                Else
                    PO_ErrMsg = "最終仕入単価の取得に失敗しました。" & vbNewLine & _
                                "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"

                End If
                Exit Function
            End If

            Dim WK_LastSirTnk As Decimal

            '得られたレコードの優先順第一の単価を取得

            With WK_Ds.Tables(0).Rows(0)

                ' A latest purchase price of 0, or no purchase at all, falls back to the item
                ' master's HSIR_TNK_NUKI.
                WK_LastSirTnk = CDec(.Item("TANKA_ZEIOFF"))
                If WK_LastSirTnk = 0 Then
                    WK_LastSirTnk = CDec(.Item("HSIR_TNK_NUKI"))    '2009/11/25
                End If

            End With

            '単価を仕入単価小数点以下桁数で四捨五入
            WK_LastSirTnk = COM07_RoundDecimal(WK_LastSirTnk, gKetaTANKA_SYOSU_CALC, Com07_RoundKbn.UpDown, False)

            ' The price is rounded with UpDown to gKetaTANKA_SYOSU_CALC decimals. For example, if
            ' that setting were 2, a master price of 123.456 would be returned as 123.46.
            PO_LastSirTnk = WK_LastSirTnk

            GetLastSirTnk = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のメソッドのStackFrame オブジェクトの取得

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            Try
                If WK_Ds IsNot Nothing Then
                    WK_Ds.Dispose()
                    WK_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '<<<


End Class
