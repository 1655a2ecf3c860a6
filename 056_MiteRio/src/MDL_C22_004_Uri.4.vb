Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Framework.Windows.Input
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Data.OleDb

Partial Module MDL_C22_004_Uri


    '================================================================================
    '機能      :得意先、納入先名などのデフォルト値を設定する関数
    '================================================================================
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                          ByRef PO_ImpErrLst As List(Of typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        '関数名
        Const THIS_FUNC_NAME As String = "SetImportDataDefault"

        ' Stays -255 unless the last step is reached, so any lookup that returns neither 0 nor 15,
        ' or any exception, gives -255 to the caller. Rows already filled by then keep their
        ' values.
        SetImportDataDefault = -255
        ' Shared out-index for the district, staff, product-type and tax lookups. Each user resets
        ' it to -1 after use, so one lookup's index never carries into the next.
        Dim WK_TanLstIdx As Integer = -1

        Try


            '------------------------------------------------
            '   締日（デフォルト値）：
            '------------------------------------------------
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Runs before both closing-date steps, which read g_SimeYmdChkArgs. It only runs
                ' when the row has a customer index.
                SetSeiqSimeYmd(g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst)
            Else
            End If

            '------------------------------------------------
            '   地区（デフォルト値）：得意先マスタ
            '------------------------------------------------
            If IsKoumokuSelected("TIKU_CD") = False Then

                ' CInt on the index column throws if the row holds DBNull. The Catch block then
                ' leaves -255. A negative index means the customer master had no match.
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    ' A blank master code leaves the row's TIKU_CD and TikuLstIdx as they were.
                    If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TIKU_CD.Trim() = "" Then

                    Else
                        PO_newRow("TIKU_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TIKU_CD.Trim

                        ' Return codes: 0 means the code was found. 15 means it was rejected: the
                        ' field is cleared, the row is flagged, and processing continues. Any
                        ' other value leaves the function and returns -255.
                        Select Case AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, WK_TanLstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            Case 0
                            Case 15
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Exit Function
                        End Select

                        ' Stored for code 15 as well, using whatever AddToTikuLst left in the
                        ' shared index.
                        PO_newRow("TikuLstIdx") = WK_TanLstIdx
                        WK_TanLstIdx = -1

                    End If
                End If
            End If


            '------------------------------------------------
            '   締日（デフォルト値）：
            '------------------------------------------------
            If IsKoumokuSelected("SIME_YMD") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    Dim WK_SIME_YMD As String = ""
                    ' On failure the error goes into the module list m_ImpErrLst, keyed by
                    ' RowIdxInTxtFile rather than PI_Row. Processing then goes on.
                    If FK01.FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString, g_SimeYmdChkArgs.SIME_TYPE, g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, WK_SIME_YMD) <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        Call AddToImpErrLst(m_ImpErrLst, PO_newRow("RowIdxInTxtFile"), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If

                    ' Assigned even after a failed calculation, so SIME_YMD gets whatever
                    ' WK_SIME_YMD holds at that point.
                    PO_newRow("SIME_YMD") = WK_SIME_YMD
                Else
                End If
            End If

            '------------------------------------------------
            '   経情集計FL（デフォルト値）：
            '------------------------------------------------
            If Not (IsKoumokuSelected("KEIJO_FL")) Then
                PO_newRow("KEIJO_FL") = 1
            End If

            '------------------------------------------------
            '   得意先名１（デフォルト値）：
            '   得意先マスタの「TOKSK_NM1」を見ること。
            '------------------------------------------------
            If IsKoumokuSelected("TOKSK_NM1") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM1.Trim
                Else
                End If
            End If

            '------------------------------------------------
            '   得意先名２（デフォルト値）：
            '   得意先マスタの「TOKSK_NM2」を見ること。
            '------------------------------------------------
            If IsKoumokuSelected("TOKSK_NM2") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   御担当（デフォルト値）：
            '------------------------------------------------
            If IsKoumokuSelected("GOTANTOU") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GOTANTOU1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   源泉計算FL（デフォルト値）：
            '------------------------------------------------
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Overwritten from the customer master even when the column was imported. Only a
                ' negative customer index keeps the file's value.
                PO_newRow("GENKAKE_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GENKAKE_FL
            End If

            '------------------------------------------------
            '   内消費税区分（デフォルト値）：
            '------------------------------------------------
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Like GENKAKE_FL, this replaces any imported value whenever the customer index is
                ' 0 or more.
                PO_newRow("TAX_PROC_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TAX_PROC_FL
            End If

            '------------------------------------------------
            '   担当コード（デフォルト値）：  2009/09/04
            '   得意先マスタ・入力担当を見ること。
            '------------------------------------------------
            '営業のみ
            '２重に定義しないように,Ver1.15
            If IsKoumokuSelected("TAN_CD") = False Then     'Ver1.10
                ' Only this setting takes staff from the customer master. In every other setting,
                ' staff, department and business come from the FK01 values below.
                If gunyINP_TAN_KBN = GUN_INP_TAN_KBN_TOK Then   'Ver1.11
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD.Trim() = "" Then

                        Else
                            PO_newRow("TAN_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD

                            Select Case AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, WK_TanLstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                                Case 0
                                Case 15
                                    PO_newRow("TAN_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select

                        End If
                    Else
                    End If

                    ' Written whenever this branch runs, even if no lookup happened. With no
                    ' customer index or a blank EIG_TNT_CD, TanLstIdx becomes -1, so the
                    ' department and business defaults below are skipped.
                    PO_newRow("TanLstIdx") = WK_TanLstIdx
                    WK_TanLstIdx = -1

                    '担当コードの有無は関係なく、商品については担当者マスタより設定する。
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        '部門コード（デフォルト値）：
                        PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim

                        '事業コード（デフォルト値）：  'Ver1.17
                        PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim

                    End If
                Else
                    ' These three fields are set without checking the master lists, so no lookup
                    ' error can come from this path.
                    PO_newRow("TAN_CD") = FK01.gstrInpMan
                    PO_newRow("BUKA_CD") = FK01.gstrInpBuka
                    PO_newRow("JIGYOU_CD") = FK01.gstrInpJigyou
                End If                                          'Ver1.11
            Else
                'データ伝票へのＵＲＩ
                'TanLstIdxに纏める条件がなかった為、追加
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then

                    '部門コード（デフォルト値）：
                    PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim

                    '事業コード（デフォルト値）：  'Ver1.17
                    PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim

                End If

            End If                                              'Ver1.10

            '------------------------------------------------
            '   締日（デフォルト値）：
            '------------------------------------------------
            If IsKoumokuSelected("SIME_YMD") = False Then       'Ver1.18
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    Dim WK_SIME_YMD As String = ""
                    If FK01.FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString, g_SimeYmdChkArgs.SIME_TYPE, g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, WK_SIME_YMD) <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        Call AddToImpErrLst(m_ImpErrLst, PO_newRow("RowIdxInTxtFile"), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If

                    PO_newRow("SIME_YMD") = WK_SIME_YMD
                Else
                End If
            End If                                              'Ver1.18

            '------------------------------------------------
            '   経情集計FL（デフォルト値）：
            '------------------------------------------------
            If Not (IsKoumokuSelected("KEIJO_FL")) Then    'Ver1.18
                PO_newRow("KEIJO_FL") = 1
            End If                                              'Ver1.18

            '------------------------------------------------
            '   納入先名１（デフォルト値）：
            '   納入先マスタの「NOUNYU_NM1」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("NOUNYU_NM1") Then

                ' A negative delivery index leaves every delivery-address field as imported.
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM1") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.NOUNYU_NM1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先名２（デフォルト値）：
            '   納入先マスタの「NOUNYU_NM2」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("NOUNYU_NM2") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM2") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.NOUNYU_NM2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先郵便番号（デフォルト値）：
            '   納入先マスタの「POST_NO」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("POST_NO") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.POST_NO.Trim
                Else
                End If

            End If
            '------------------------------------------------
            '   納入先住所１（デフォルト値）：
            '   納入先マスタの「ADR1」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("ADR1") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先住所２（デフォルト値）：
            '   納入先マスタの「ADR2」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("ADR2") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先電話番号１（デフォルト値）：
            '   納入先マスタの「TELNO」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("TELNO") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.TELNO.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   摘要１（デフォルト値）：
            '   摘要マスタの「TEKI_NM1」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("TEKI_NM1") Then

                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   摘要２（デフォルト値）：
            '   摘要マスタの「TEKI_NM2」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("TEKI_NM2") Then

                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   伝区コード（デフォルト値）：
            '------------------------------------------------
            '源泉計算FLの値によって項目転送をする          'Ver1.15
            If Not IsKoumokuSelected("DENKU_CD") Then
                ' Depends on GENKAKE_FL, which is set from the customer master above, so that step
                ' must stay first. A value of 2 gives "520" and anything else gives "510". If the
                ' customer index is negative, the imported GENKAKE_FL is used. If that is DBNull,
                ' CInt throws and the function returns -255.
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "520"
                Else
                    PO_newRow("DENKU_CD") = "510"
                End If
            End If

            '商品名１                              'Ver1.2
            If Not IsKoumokuSelected("HIN_NM1") Then      'Ver1.2

                ' A negative product index leaves the product name, spec, type, tax and unit
                ' fields as imported.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM1.Trim
                Else
                End If

            End If                                          'Ver1.2

            '規格名称                              'Ver1.2
            If Not IsKoumokuSelected("KIKAKU") Then       'Ver1.2

                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM2.Trim
                Else
                End If

            End If                                          'Ver1.2

            '------------------------------------------------
            '   品種コード（デフォルト値）：
            '------------------------------------------------
            '商品マスタの「HIN_SYU_CD」を見ること。
            '伝区コードが590:消費税額の時は取込対象外     'Ver1.26
            If Not IsKoumokuSelected("HIN_SYU_CD") Then
                ' DENKU_CD was set to 510 or 520 above when it is not an imported column. So "590"
                ' can only come from the file.
                If CStr(PO_newRow("DENKU_CD")) = "590" Then      'Ver1.26
                Else
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(PO_newRow("HinLstIdx")).HinMst.HIN_SYU_CD.Trim() = "" Then

                        Else
                            PO_newRow("HIN_SYU_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.HIN_SYU_CD.Trim

                            ' Same 0 / 15 / other rules. HinSyuLstIdx is only written when the
                            ' product has a non-blank HIN_SYU_CD.
                            Select Case AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, WK_TanLstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                                Case 0
                                Case 15
                                    PO_newRow("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select

                            PO_newRow("HinSyuLstIdx") = WK_TanLstIdx
                            WK_TanLstIdx = -1

                        End If

                    Else

                    End If
                End If
            End If

            '   課税区分コード（デフォルト値）：
            '   商品マスタの「KAZEI_URI_CD」を
            '   見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("KAZEI_CD") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    If g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim() = "" Then

                    Else
                        PO_newRow("KAZEI_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim()

                        ' Same 0 / 15 / other rules. On 15, KAZEI_CD is cleared before the
                        ' tax-rate step reads it.
                        Select Case AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, WK_TanLstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                            Case 0
                            Case 15
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Exit Function
                        End Select

                        PO_newRow("KazeiLstIdx") = WK_TanLstIdx
                        WK_TanLstIdx = -1

                    End If
                Else
                End If
            End If

            '   消費税率（デフォルト値）：

            PO_newRow("ZEIRIT") = MDL_FK14.FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("DEN_YMD")).Trim)

            '------------------------------------------------
            '   単位名（デフォルト値）：
            '------------------------------------------------
            If Not IsKoumokuSelected("TANI_NM") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_NM.Trim
                Else
                End If
            End If

            '------------------------------------------------
            '   構成数量（デフォルト値）：
            '------------------------------------------------
            If Not IsKoumokuSelected("KOUSEI_SUR") Then
                ' Defaults to one unit when the file has no KOUSEI_SUR column.
                PO_newRow("KOUSEI_SUR") = 1
            End If

            ' Zero is returned only when every block ran. A code-15 lookup still reaches this
            ' line, with PO_blnErrFlg set to True.
            SetImportDataDefault = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' SetImportDataDefault.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Replaces any message an earlier lookup put in PO_ErrMsg.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try
End_sub:
    End Function


End Module
