Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports GrapeCity.Win.Editors

Partial Module MDL_C22_003_Jyu
#Region "データインポート処理"
    'add 20161012 受注システムの機能をコピー----------------------------------------------------------------------------------start
    ''' <summary>
    ''' インポートデータ項目に初期値を一括設定
    ''' </summary>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow _
                                            , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                            , ByVal PI_Row As Integer _
                                            , ByRef PO_blnErrFlg As Boolean _
                                            , ByRef PO_ErrMsg As String _
                                          ) As Integer

        ' Stays -255 unless every step finishes. A lookup result other than 0 or 15, or any
        ' exception, leaves it at -255. In the exception case PO_ErrMsg holds the reason.
        SetImportDataDefault = -255

        ' One index is shared by every master lookup. It is reset to -1 after each use so that a
        ' lookup which does not run cannot pass on the previous index.
        Dim IO_LstIdx As Integer = -1


        Try
            '----------------------------------------------------------------------
            '------------ 得意先項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '地区コード（取込データが無い場合（excelに「地区コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TIKU_CD") = False Then
                ' TokskLstIdx is -1 when the customer was not found. Then no customer-based
                ' default is applied and the row keeps its imported values.
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TIKU_CD.Trim <> "" Then
                        'インポートデータに地区コードをセット
                        PO_newRow("TIKU_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TIKU_CD.Trim

                        '地区マスタチェック
                        Select Case AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            ' 0 keeps the code. 15 blanks the code and marks the row as in error,
                            ' but filling goes on. Any other result ends the function with -255.
                            Case 0
                                '処理無し
                            Case 15
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Exit Function
                        End Select

                        'ListIdxをセット
                        PO_newRow("TikuLstIdx") = IO_LstIdx
                        IO_LstIdx = -1
                    End If
                End If
            End If

            '得意先略称（取込データが無い場合（excelに「得意先略称」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TOKSK_NM1") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.NM1.Trim
                End If
            End If

            '得意先名（取込データが無い場合（excelに「得意先名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TOKSK_NM2") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.NM2.Trim
                End If
            End If

            '御担当（取込データが無い場合（excelに「御担当」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("GOTANTOU") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GOTANTOU1.Trim
                End If
            End If

            '現掛区分（得意先マスタ）
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Cash/credit and tax handling are always overwritten from the customer master,
                ' whatever the import held. They are kept only when the customer was not found.
                PO_newRow("GENKAKE_FL") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GENKAKE_FL
            End If

            '税処理区分（得意先マスタ）
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                PO_newRow("TAX_PROC_FL") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TAX_PROC_FL
            End If
            '----------------------------------------------------------------------
            '------------ 担当者項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '担当者コード,部課コード,事業コード（取込データが無い場合（excelに「担当者コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            '  ※レポジトリ区分のデフォルト設定を受注マスタから部課コード,事業コードにコピー
            If IsKoumokuSelected("TAN_CD") = False Then
                If gunyINP_TAN_KBN = FKDef.genmInpTan.Tourokugo Then
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.EIG_TNT_CD.Trim <> "" Then
                            'インポートデータに担当者コードをセット
                            PO_newRow("TAN_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.EIG_TNT_CD

                            '担当者マスタチェック
                            Select Case AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                                Case 0
                                    '処理無し
                                Case 15
                                    PO_newRow("TAN_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select
                        End If
                    End If
                    'ListIdxをセット
                    PO_newRow("TanLstIdx") = IO_LstIdx
                    IO_LstIdx = -1

                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                        PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    ' When staff are not taken from the customer, all three codes come from the
                    ' current input values without any staff master check.
                    PO_newRow("TAN_CD") = gstrInpMan
                    PO_newRow("BUKA_CD") = gstrInpBuka
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou
                End If
            Else

                ' The staff code came from the import itself, so department and business codes are
                ' still always taken from the staff master when TanLstIdx was resolved.
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                    PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                End If
            End If

            '----------------------------------------------------------------------
            '------------ 納品先項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '納入先名（取込データが無い場合（excelに「納品先名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("NOUNYU_NM1") = False Then
                ' The delivery fields use NounyuLstIdx in the same way: a negative index leaves
                ' the imported values untouched.
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM1") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.NOUNYU_NM1.Trim
                End If
            End If

            '納入先名２（取込データが無い場合（excelに「納品先名2」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("NOUNYU_NM2") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM2") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.NOUNYU_NM2.Trim
                End If
            End If

            '郵便番号（取込データが無い場合（excelに「郵便番号」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.POST_NO.Trim
                End If
            End If

            '納付先住所（取込データが無い場合（excelに「納付先住所」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR1.Trim
                End If
            End If

            '納入先住所２（取込データが無い場合（excelに「納品先住所2」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR2.Trim
                End If
            End If

            '電話番号（取込データが無い場合（excelに「電話番号」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.TELNO.Trim
                End If
            End If

            '----------------------------------------------------------------------
            '------------ 摘要項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '適用名（取込データが無い場合（excelに「適用名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TEKI_NM1") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim
                End If
            End If

            '適用名２（取込データが無い場合（excelに「適用名2」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim
                End If
            End If

            '----------------------------------------------------------------------
            '------------ 明細項目デフォルト設定（単位行ごと） --------------------
            '----------------------------------------------------------------------
            '伝区コード（取込データが無い場合（excelに「伝区コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("DENKU_CD") = False Then
                ' This must follow the GENKAKE_FL copy from the customer master above. With no
                ' customer match, the imported value is used as is. If that value is not numeric,
                ' CInt throws and the function returns -255.
                If CInt(PO_newRow("GENKAKE_FL")) = FKDef.genmGenKakeFl.Cash Then
                    ' 420 and 410 are the first accepted codes for cash and credit in
                    ' ImportDataErrChk_Jyu, so a defaulted line passes that slip check.
                    PO_newRow("DENKU_CD") = "420"
                Else
                    PO_newRow("DENKU_CD") = "410"
                End If
            End If

            '商品名（取込データが無い場合（excelに「商品名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("HIN_NM1") = False Then
                ' Product name, spec and unit are filled only for a resolved product. A 490 line
                ' without a product keeps them blank.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM1.Trim
                End If
            End If

            '規格（取込データが無い場合（excelに「規格」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM2.Trim
                End If
            End If

            '商品種別コード（取込データが無い場合（excelに「商品種別コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            'インポートデータに伝票摘要（伝区コード=490）の種別が存在する場合、種別に何も入っていないデータは
            '伝票摘要だと判断して、デフォルト設定はしない
            If IsKoumokuSelected("HIN_SYU_CD") = False Then
                ' Memo lines (490) get no product kind. ImportDataErrChk_Jyu rejects any kind on a
                ' 490 line.
                If PO_newRow("DENKU_CD") <> "490" Then
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim <> "" Then
                            '商品種別コードセット
                            PO_newRow("HIN_SYU_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim

                            '商品種別コードマスタチェック
                            Select Case AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                                Case 0
                                    '処理無し
                                Case 15
                                    PO_newRow("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select

                            'ListIdxをセット
                            PO_newRow("HinSyuLstIdx") = IO_LstIdx
                            IO_LstIdx = -1
                        End If
                    End If
                End If
            End If

            '課税区分コード（取込データが無い場合（excelに「課税区分コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("KAZEI_CD") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_URICD.Trim <> "" Then
                        '課税区分コードセット
                        PO_newRow("KAZEI_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_URICD.Trim

                        '課税区分コードマスタチェック
                        Select Case AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                            Case 0
                                '処理無し
                            Case 15
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Exit Function
                        End Select

                        'ListIdxをセット
                        PO_newRow("KazeiLstIdx") = IO_LstIdx
                        IO_LstIdx = -1
                    End If
                End If
            End If

            '消費税率（課税区分コード・売上（課税区分分類＝１）に設定されている税率をデフォルト設定）
            PO_newRow("ZEIRIT") = FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim _
                                                , CStr(PO_newRow("START_YMD")).Trim)

            '構成数（取込データが無い場合（excelに「構成数」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("KOUSEI_SUR") = False Then
                ' A default of 1 passes the component count check for every slip code.
                PO_newRow("KOUSEI_SUR") = 1
            End If

            '単位（取込データが無い場合（excelに「単位」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_NM.Trim
                End If
            End If

            SetImportDataDefault = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this function, not
            ' the place that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    Private Function ImportDataErrChk_Jyu(ByRef PO_newRow As DataRow _
                                            , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                            , ByVal PI_Row As Integer _
                                            , ByRef PO_blnErrFlg As Boolean _
                                            , ByRef PO_ErrMsg As String
                                           ) As Integer
        'データインポート後エラーチェック

        ImportDataErrChk_Jyu = -255

        Try

            '-----------------------------------------------
            '------------- ヘッダー行 ----------------------
            '-----------------------------------------------
            '採番方法チェック
            If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                ' With manual numbering, the order number column must be mapped and also filled on
                ' every row.
                If IsKoumokuSelected("JYU_NO") = False Then
                    ' Errors are recorded against PI_Row + 1, one higher than the index passed in,
                    ' the same as every other message in this check.
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に受注Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow("JYU_NO").ToString.Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、受注Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '開始日事前チェック（ワークテーブル更新時に必ずセットする）
            If PO_newRow("START_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True
            Else
                '終了日、返却日≧開始日チェック
                If PO_newRow("KIKAN_END_YMD").ToString <> "" Then
                    ' The dates are compared as strings, so the order is right only when both use
                    ' the same fixed-width, year-first format.
                    If PO_newRow("KIKAN_END_YMD").ToString < PO_newRow("START_YMD").ToString Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "終了日には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If

                If PO_newRow("END_YMD").ToString <> "" Then
                    If PO_newRow("END_YMD").ToString < PO_newRow("START_YMD").ToString Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却日時には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '納品日時
            If PO_newRow("HAIT_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If

            'Excelデータ一括インポート時の伝区項目エラーチェック 2016/06/09
            Select Case CType(PO_newRow("GENKAKE_FL"), FKDef.genmGenKakeFl)
                ' A cash/credit value other than Kake or Cash gets no slip code check at all.
                Case FKDef.genmGenKakeFl.Kake
                    Select Case PO_newRow("DENKU_CD").ToString
                        ' Each "Case x :" here is a separate empty case, so every listed code is
                        ' accepted and any other code falls to Case Else and is recorded as an
                        ' error.
                        Case "410" : Case "412" : Case "413" : Case "490" : Case "491"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
                Case FKDef.genmGenKakeFl.Cash
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "420" : Case "422" : Case "423" : Case "490" : Case "491"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select
            '-----------------------------------------------
            '-------------- 明細（商品）行 -----------------
            '-----------------------------------------------
            '商品コードチェック
            If PO_newRow("HIN_CD").ToString = "" Then
                ' Memo lines (490) may omit the product code, quantity and tax code. Every other
                ' slip code needs all three.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '伝票摘要は処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '諸経費の場合はインポート不可
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                ' This runs only when the product code resolved to a master entry. An unknown code
                ' is not rejected here.
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "諸経費の商品は指定できません。")
                    PO_blnErrFlg = True
                End If
            End If

            '数量チェック
            If PO_newRow("SUR").ToString.Trim = "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '伝票摘要は処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '課税区分コードチェック
            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '伝票摘要は処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                '課税区分分類チェック
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    ' A resolved tax code must belong to the sales class. An unresolved code
                    ' passes this part.
                    If g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.ZEIBUN <> genmZeibun.Uriage Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「売上」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '倉庫コードチェック
            Select Case PO_newRow("DENKU_CD").ToString
                ' Only these slip codes keep a warehouse. On them the warehouse is required only
                ' for products whose master marks stock control as needed.
                Case "410", "420", "432", "491"
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        '在庫管理要否チェック（商品マスタに設定されている在庫管理要否が「3:要」の商品は、データインポート時に倉庫の指定があることをチェックする）
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            If PO_newRow("SOUKO_CD").ToString = "" Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' The row is changed here, not only checked: any imported warehouse on other slip
                ' codes is dropped even when the row has no errors.
                Case Else
                    '商品,構成品行以外は、倉庫を設定しない
                    PO_newRow("SOUKO_CD") = ""
            End Select

            '原単価項目チェック
            If PO_newRow("GENTANKA").ToString = "" Or PO_newRow("GENTANKA").ToString = "0" Then
                '未処理
            Else
                ' Reached only when the cost price is not exactly "" or "0". Memo (490) and
                ' component (491) lines may not carry one.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490", "491"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原単価が設定できません")
                        PO_blnErrFlg = True
                    Case Else
                        '未処理
                End Select
            End If

            '原価項目チェック
            If PO_newRow("GENKA").ToString = "" Or PO_newRow("GENKA").ToString = "0" Then
                '未処理
            Else
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490", "491"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原価が設定できません")
                        PO_blnErrFlg = True
                    Case Else
                        '未処理
                End Select
            End If

            '構成数項目チェック
            Select Case PO_newRow("KOUSEI_SUR").ToString
                ' Compared as text. "" and "1" are always accepted, "0" only on 490, and anything
                ' else only on 491. For example, 2 on 410 is an error, 2 on 491 passes, and 0 on
                ' 491 is an error.
                Case "", "1"
                    '未処理
                Case "0"
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "490" : '未処理
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区、構成伝区以外は、構成数に1を指定してください")
                            PO_blnErrFlg = True
                    End Select
                Case Else
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "491" : '未処理
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成品以外は、構成数を指定できません")
                            PO_blnErrFlg = True
                    End Select
            End Select

            '商品種別コードチェック
            If PO_newRow("HIN_SYU_CD").ToString <> "" Then
                ' Only memo lines reject a product kind. Every other slip code accepts any value
                ' here.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If


            ' Returns 0 even when errors were recorded. Row errors are reported only through
            ' PO_blnErrFlg and PO_ImpErrLst. -255 means the check itself failed.
            ImportDataErrChk_Jyu = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    'add 20161012 受注システムの機能をコピー----------------------------------------------------------------------------------end
#End Region

End Module
