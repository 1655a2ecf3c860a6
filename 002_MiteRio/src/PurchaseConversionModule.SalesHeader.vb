' Builds a sales header from one row of order data. MakeUriHd_from_JyuHd first resets the output
' header and copies trimmed columns from the row. It then works out the accounting, monthly,
' billing-close and collection dates through the FK01_ helpers, in that order, because each later
' date starts from DEN_YMD or SIME_YMD. Tax and cash/credit flags are adjusted from the close type
' passed in, and fixed status flags are stamped at the end. The caller gets 0 with a filled
' header, or -255 with PO_ErrMsg set by this function or by GetOneKaisyu.
Option Strict On
Option Explicit On

Imports LornefenFkCmn
Partial Module PurchaseConversionModule

#Region "発注入力モジュール"
    '**--------------------------------------------------------------------
    ''' <summary>
    ''' 発注データの受注を作成【IN/OUT】
    ''' </summary>
    ''' <param name="PI_dr">【IN】発注データの１レコード
    ''' </param>
    ''' <param name="PI_SijiJoken">【IN】売上指示条件
    ''' </param>
    ''' <param name="PI_SimeYmdChkArgs">【IN】販売年度情報より取得した会計締日
    ''' </param>
    ''' <param name="PO_UriHd">【OUT】受注データヘッダ部インスタンス
    ''' </param>
    ''' <param name="PO_ErrMsg">【OUT】エラーメッセージ
    ''' </param>
    ''' <returns>0=正常終了,以外=エラーステイタス
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    '''--------------------------------------------------------------------
    Private Function MakeUriHd_from_JyuHd(ByRef PI_dr As DataRow, ByVal PI_SijiJoken As gtypSijiJoken, _
                                      ByVal PI_SimeYmdChkArgs As gtypSimeYmdChkArgs, _
                                      ByRef PO_UriHd As CLS_D11_Uri.gtypUriHd, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Stays at -255 until the end of the Try block is reached, so each early Return and the
        ' Catch path hand back -255, and callers see 0 only after every step has succeeded.
        Dim intStatus As Integer = -255
        Dim intRtn As Integer

        Try
            PO_ErrMsg = ""
            ' Resetting the ByRef header first means fields this function never sets keep the
            ' values Initialize gives them, such as M27_TAN_CD when TIKU_CD is blank. A failed
            ' call also leaves the caller's header reset rather than holding a previous row.
            PO_UriHd.Initialize()

            ' Each column is read with CStr or CType, and most are trimmed; a DBNull value makes
            ' the conversion throw, which lands in the Catch block and returns -255.
            PO_UriHd.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
            ' DEN_YMD comes from the instruction conditions, not the row, and must be set here
            ' because the settlement, monthly and billing-close calculations below all start from
            ' it.
            PO_UriHd.DEN_YMD = PI_SijiJoken.DEN_YMD

            '会計年月日の取得(出力パラメータ以外は検索キー）
            intRtn = FK01_CalcKessanYmd(PO_UriHd.DEN_YMD, PO_UriHd.SETL_YMD)
            If intRtn <> 0 Then
                ' A -100 status gets its own message asking for sales-year data that covers the
                ' sales date; any other nonzero status gets a generic message.
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を売上日に入力することはできません。" & vbCrLf & "売上日を含む決算期の販売年度情報の登録を行って下さい。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。"
                End If
                Return intStatus
            End If

            '月間累計の日付
            FK01_CalcMonSimYmd(PO_UriHd.DEN_YMD, PO_UriHd.MON_SIMYMD)
            '使用日程
            PO_UriHd.SIYO_NITTEI = CStr(PI_dr("SIYO_NITTEI")).Trim
            '開始日
            PO_UriHd.START_YMD = CStr(PI_dr("START_YMD")).Trim
            '期間終了日
            PO_UriHd.KIKAN_END_YMD = CStr(PI_dr("KIKAN_END_YMD")).Trim

            '配達終了日
            PO_UriHd.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim
            '配達終了時間
            PO_UriHd.HAIT_TIME = CStr(PI_dr("HAIT_TIME")).Trim
            '配達区分
            PO_UriHd.HAIT_KBN = CStr(PI_dr("HAIT_KBN")).Trim
            '配達条件
            PO_UriHd.HAIT_JOKEN = CStr(PI_dr("HAIT_JOKEN")).Trim
            '変更終了日
            PO_UriHd.END_YMD = CStr(PI_dr("END_YMD")).Trim
            '変更終了時間
            PO_UriHd.HENK_TIME = CStr(PI_dr("HENK_TIME")).Trim
            '変更終了区分
            PO_UriHd.HENK_KBN = CStr(PI_dr("HENK_KBN")).Trim
            '変更終了条件
            PO_UriHd.HENK_JOKEN = CStr(PI_dr("HENK_JOKEN")).Trim

            PO_UriHd.KIKAN = CStr(PI_dr("KIKAN")).Trim

            '地区CD
            PO_UriHd.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
            PO_UriHd.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim
            '納品先CD
            PO_UriHd.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
            PO_UriHd.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
            PO_UriHd.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim


            '御担当
            PO_UriHd.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim

            '処理対象データ　⇒　締めタイプ
            PO_UriHd.SIME_TYPE = CType(PI_dr("SIME_TYPE"), FKDef.genmSimeType)

            '課税区分　⇒　課税処理フラグの設定
            PO_UriHd.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)

            '締め毎に課税がデフォルトクリアされる。売上時は伝区に該当するようにデフォルト値設定
            If (PI_SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Tudo) AndAlso (PO_UriHd.TAX_PROC_FL = 0) Then
                PO_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
            End If

            '現掛区分　⇒　現金掛金フラグの設定
            PO_UriHd.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)

            '現掛区分は無課税時に常に現金となるが内部にも反映
            If (PO_UriHd.TAX_PROC_FL = 0) AndAlso (PO_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Cash) Then
                PO_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            End If

            '受注・見積データNo．
            PO_UriHd.JDATA_NO = CInt(PI_dr("JDATA_NO"))

            '受注NO
            PO_UriHd.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
            '納品先通信欄
            PO_UriHd.TOKSK_TNO = CStr(PI_dr("TOKSK_TNO")).Trim

            '担当ＣＤ
            PO_UriHd.TAN_CD = CStr(PI_dr("TAN_CD")).Trim

            '部課ＣＤ
            PO_UriHd.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim

            '事業ＣＤ
            PO_UriHd.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim

            '件名
            PO_UriHd.KENMEI = CStr(PI_dr("KENMEI")).Trim

            '納入先ＣＤ
            PO_UriHd.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim
            '納入先名1
            PO_UriHd.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
            '納入先名2
            PO_UriHd.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim

            '郵便番号
            PO_UriHd.POST_NO = CStr(PI_dr("POST_NO")).Trim
            '住所1
            PO_UriHd.ADR1 = CStr(PI_dr("ADR1")).Trim
            '住所2
            PO_UriHd.ADR2 = CStr(PI_dr("ADR2")).Trim
            '電話番号
            PO_UriHd.TELNO = CStr(PI_dr("TELNO")).Trim

            '請求締日/入金予定日
            '請求締日初期設定
            intRtn = FK01_CalcSimeYmd(PO_UriHd.DEN_YMD, CType(PI_dr("M32S_SIME_TYPE"), FKDef.genmSimeType), _
                                         PI_SimeYmdChkArgs.SIME_YMD, PI_SimeYmdChkArgs.KET_MD, PO_UriHd.SIME_YMD)
            ' The close date is computed from DEN_YMD, the row's M32S_SIME_TYPE, and the close day
            ' and KET_MD from the args. Only a zero status continues, and the result passes
            ' through Com06_DDto99 before anything else reads SIME_YMD.
            If intRtn = 0 Then  '正常終了のみ
                '請求締日は常に日付で格納。
                PO_UriHd.SIME_YMD = Com06_DDto99(PO_UriHd.SIME_YMD)
            Else
                PO_ErrMsg = "請求締日の算出に失敗しました。"
                Return intStatus
            End If

            '請求締日の入力があれば回収情報を読込み、回収予定日を許容するか判定
            If PO_UriHd.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                ' The collection date is derived only for Tudo headers, using the SIME_TYPE copied
                ' from the row earlier; for other types KAISYU_YMD keeps its initialised value.
                Dim strYoteiYmd As String = ""

                '回収グループマスタの該当レコード読み込み
                intRtn = CollectionRecords.GetOneKaisyu(CStr(PI_dr("M32S_KAISYU_CD_TUDO")), 0, PO_UriHd.KaisyuMstRec, PO_ErrMsg)
                ' Status 15 from GetOneKaisyu falls back to the close date converted by
                ' Com06_99toDD. Any other nonzero status returns -255 and keeps the message
                ' GetOneKaisyu wrote into PO_ErrMsg.
                If intRtn = 15 Then          '回収情報が指定されていない場合
                    PO_UriHd.KAISYU_YMD = Com06_99toDD(PO_UriHd.SIME_YMD) '該当レコードがない場合、回収予定日は請求締日をセット
                ElseIf intRtn <> 0 Then '正常終了以外の場合エラー
                    Return intStatus
                Else
                    '回収予定日(パラメータ設定)
                    intRtn = FK01_CalcYoteiYmd(PO_UriHd.SIME_YMD, _
                                                  PO_UriHd.KaisyuMstRec.KAISYU_MON_1, _
                                                  PO_UriHd.KaisyuMstRec.KAISYU_DAY_1, _
                                                  strYoteiYmd)
                    ' On success the date comes from SIME_YMD combined with the record's
                    ' KAISYU_MON_1 and KAISYU_DAY_1. If FK01_CalcYoteiYmd fails, the same
                    ' close-date fallback is used and processing continues without an error.
                    If intRtn = 0 Then
                        PO_UriHd.KAISYU_YMD = strYoteiYmd
                    Else                            '参照した回収区分が算出不能の場合は初期の回収予定日を許容
                        PO_UriHd.KAISYU_YMD = Com06_99toDD(PO_UriHd.SIME_YMD)
                    End If
                End If
            End If

            '記帳フラグ=未記帳
            PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Mi


            '摘要ＣＤ
            PO_UriHd.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
            '摘要１
            PO_UriHd.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
            '摘要２
            PO_UriHd.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
            'MEMO
            PO_UriHd.MEMO = CStr(PI_dr("MEMO")).Trim
            '取引方法
            PO_UriHd.TORIHIKI_HOU = CStr(PI_dr("TORIHIKI_HOU")).Trim
            '支払ＣＤ
            PO_UriHd.SIHARAI_CD = CStr(PI_dr("SIHARAI_CD")).Trim
            '目的ＣＤ
            PO_UriHd.MOKUTEKI_CD = CStr(PI_dr("MOKUTEKI_CD")).Trim

            ' These flags are set to the same fixed values for every generated header, whatever
            ' the row contains.
            PO_UriHd.CHECK_FL = 0
            PO_UriHd.DEN_FL = 0

            PO_UriHd.BATCH_JYU_RELAY_FL = 1

            PO_UriHd.TENSO_FL = FKDef.genmTensoFl.Mi
            PO_UriHd.SEIQ_FL = 0

            ' INPMAN is taken from the module-level gstrInpMan, so that value must be set before
            ' this function runs.
            PO_UriHd.INPMAN = gstrInpMan

            ' The order row's CNTER is stored here, and the customer master's M32_CNTER is stored
            ' separately below, so the header holds both counters.
            PO_UriHd.CNTER_Jyu = CInt(PI_dr("CNTER"))

            ' M27_TAN_CD is read only when an area code is present; with a blank TIKU_CD the
            ' column is never touched, so a DBNull there does not fail the call.
            If PO_UriHd.TIKU_CD.Trim <> "" Then
                PO_UriHd.M27_TAN_CD = CStr(PI_dr("M27_TAN_CD")).Trim
            End If
            PO_UriHd.M32_TAN_CD = CStr(PI_dr("M32_TAN_CD")).Trim   '得意先マスタ担当ＣＤ

            ' These come from the M32_-prefixed columns of the same row, kept apart from the row's
            ' own TAN_CD, POST_NO and address fields copied earlier.
            PO_UriHd.KNG_HSU_FL = CType(PI_dr("M32_KNG_HSU_FL"), FKDef.genmKngHsuFl)
            PO_UriHd.TAX_HSU_FL = CType(PI_dr("M32_TAX_HSU_FL"), FKDef.genmTaxHsuFl)
            PO_UriHd.CNTER_Tok = CInt(PI_dr("M32_CNTER"))

            'データ更新区分
            PO_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            PO_UriHd.TOKSK_RM = CStr(PI_dr("M32_TOKSK_RM")).Trim    '得意先 略名

            '納品先郵便番号
            PO_UriHd.M32_POST_NO = CStr(PI_dr("M32_POST_NO")).Trim
            '納品先住所１
            PO_UriHd.M32_ADR1 = CStr(PI_dr("M32_ADR1")).Trim
            '納品先住所２
            PO_UriHd.M32_ADR2 = CStr(PI_dr("M32_ADR2")).Trim
            '納品先TEL
            PO_UriHd.M32_TELNO = CStr(PI_dr("M32_TELNO")).Trim

            ' Reached only when no step returned early or threw.
            intStatus = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message adds the declaring
            ' module and method name after the exception text, while intStatus is still -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

        Return intStatus

    End Function


#End Region

End Module
