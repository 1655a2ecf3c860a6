Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEngine

Partial Module MDL_C22_004_Uri

#Region "変数定義"

#End Region

#Region "事前チェック"

    ''' <summary>
    ''' 項目に対するエラーチェックを行う
    ''' </summary>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportDataErrChk_Uri(ByRef PO_newRow As DataRow, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 only if an exception is caught. Row errors never change the return value;
        ' they go to PO_ImpErrLst and PO_blnErrFlg.
        ImportDataErrChk_Uri = -255
        Dim intAns As Integer = 0
        Dim strAns As String

        Try

            If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                If IsKoumokuSelected("DEN_NO") = False Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に伝票Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow("DEN_NO").ToString.Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、伝票Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            If IsKoumokuSelected("SIME_YMD") = True Then
                ' Dates are compared as strings, so the order holds only when both values use the
                ' same zero-padded format.
                If PO_newRow("SIME_YMD").ToString < PO_newRow("DEN_YMD").ToString Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日には売上日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If

                ' -100 means the closing date does not match the customer master. Other failures
                ' pass on the callee's message, and PO_ErrMsg is then cleared so it is not read as
                ' a failure of this function.
                intAns = FK01_CheckSimeYmd(PO_newRow("SIME_YMD").ToString, g_SimeYmdChkArgs, "", "", PO_ErrMsg)
                If intAns <> 0 Then
                    If intAns = -100 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が得意先マスタの登録と一致しません。")
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                        PO_ErrMsg = ""
                    End If
                    PO_blnErrFlg = True
                End If
            End If

            If PO_newRow("START_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True
            Else
                If PO_newRow("KIKAN_END_YMD").ToString <> "" Then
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

            If PO_newRow("START_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If


            ' Only the Kake and Cash values restrict DENKU_CD; any other value passes unchecked.
            Select Case CType(PO_newRow("GENKAKE_FL"), FKDef.genmGenKakeFl)
                Case FKDef.genmGenKakeFl.Kake
                    '現掛区分=掛  --> 伝区コード　510、512、513、511、590、591
                    strAns = PO_newRow("DENKU_CD").ToString()
                    If strAns <> "510" AndAlso strAns <> "512" AndAlso strAns <> "513" AndAlso strAns <> "511" _
                        AndAlso strAns <> "590" AndAlso strAns <> "591" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                        PO_blnErrFlg = True
                    End If

                Case FKDef.genmGenKakeFl.Cash
                    '現掛区分=現金  --> 伝区コード　520、522、523、521、590、591
                    strAns = PO_newRow("DENKU_CD").ToString()
                    If strAns <> "520" AndAlso strAns <> "522" AndAlso strAns <> "523" AndAlso strAns <> "521" _
                        AndAlso strAns <> "590" AndAlso strAns <> "591" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                        PO_blnErrFlg = True
                    End If
            End Select

            ' 590 (摘要) rows may leave product, quantity and tax code empty.
            If PO_newRow("HIN_CD").ToString = "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                If strAns <> "590" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                    PO_blnErrFlg = True
                End If
            End If

            ' A negative index means the product was not found in g_HinLst, and the check is
            ' skipped.
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "諸経費の商品は指定できません。")
                    PO_blnErrFlg = True
                End If
            End If

            If PO_newRow("SUR").ToString.Trim = "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                If strAns <> "590" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                    PO_blnErrFlg = True
                End If
            End If

            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                If strAns <> "590" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                    PO_blnErrFlg = True
                End If
            Else
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    If g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.ZEIBUN <> 1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「売上」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            ' Other slip codes never carry a warehouse, so any value imported for them is cleared.
            Select Case PO_newRow("DENKU_CD").ToString()
                Case "510", "511", "512", "520", "521", "522", "530", "531", "532", "591"
                    Select Case CInt(PO_newRow("HinLstIdx"))
                        Case Is >= 0
                            If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                                If PO_newRow("SOUKO_CD").ToString = "" Then
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                    PO_blnErrFlg = True
                                End If
                            End If

                    End Select

                Case Else
                    PO_newRow("SOUKO_CD") = ""

            End Select

            ' Only "" and "0" count as not set, so a value such as "0.0" is still rejected for 590
            ' and 591.
            If PO_newRow("GENTANKA").ToString = "" Or PO_newRow("GENTANKA").ToString = "0" Then

            Else
                strAns = PO_newRow("DENKU_CD").ToString
                If strAns = "590" OrElse strAns = "591" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原単価が設定できません")
                    PO_blnErrFlg = True
                End If
            End If

            If PO_newRow("GENKA").ToString = "" Or PO_newRow("GENKA").ToString = "0" Then

            Else
                strAns = PO_newRow("DENKU_CD").ToString
                If strAns = "590" OrElse strAns = "591" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原価が設定できません")
                    PO_blnErrFlg = True
                End If
            End If

            ' "" is accepted for every code, "0" only for 590, and "1" only for 591. Other values
            ' are not checked here.
            Select Case PO_newRow("KOUSEI_SUR").ToString
                Case ""
                Case "0"
                    strAns = PO_newRow("DENKU_CD").ToString
                    If strAns <> "590" Then '手打ちの場合か摘要伝区以外で
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区、構成伝区以外は、構成数に1を指定してください")
                        PO_blnErrFlg = True
                    End If

                Case "1"
                    strAns = PO_newRow("DENKU_CD").ToString
                    If strAns <> "591" Then '手打ちの場合か構成品伝区以外で
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成品以外は、構成数を指定できません")
                        PO_blnErrFlg = True
                    End If

            End Select

            If PO_newRow("HIN_SYU_CD").ToString <> "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                Select Case strAns
                    Case "590"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If

            ' Reached only when no exception occurred, whether or not row errors were found.
            ImportDataErrChk_Uri = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this function.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function


#End Region

#Region "売上確定データ作成"
    ''' <summary>
    ''' 売上確定ヘッダー構造体のリストを作る
    ''' </summary>
    ''' <param name="PI_frmSyori"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeUriLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray As String(), ByVal PI_IsIncludeHeader As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' -255 on exception or helper failure, 100 on cancel, 0 on success.
        MakeUriLst = -255
        Dim structUriHd As New CLS_D11_Uri.gtypUriHd
        Dim structUriBd As New CLS_D11_Uri.gtypUriBd
        Dim strImpKeyOld As String = ""
        Dim intMeisaiCount As Integer = 1
        Dim intAns As Integer
        Dim dt As New DataTable
        Dim blErr As Boolean = False
        Dim blOya As Boolean = False

        Try

            ' Cleared on each call, so slips from an earlier run are not kept.
            m_UriHdLst.Clear()

            PO_ErrMsg = ""

            '#36577 IMP_KEY,ROW_NO順にソート
            Dim drs As DataRow() = m_ds_ImpUri.Tables("UriImp").Select(Nothing, "IMP_KEY ASC , ROW_NO ASC ")

            ' Rows arrive sorted by IMP_KEY, so ReadCnt counts distinct keys, i.e. slips, not
            ' rows.
            Dim OldKey As String = ""
            ' Clone copies only the schema; rows are imported in sorted order so dt's indexes
            ' follow IMP_KEY, ROW_NO.
            dt = m_ds_ImpUri.Tables("UriImp").Clone
            For Each dr As DataRow In drs
                dt.ImportRow(dr)

                If OldKey <> dr("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    OldKey = dr("IMP_KEY").ToString
                End If
            Next

            ' Progress counts rows, not slips.
            PI_frmSyori.ShowProgress(1, 0, dt.Rows.Count)
            For i As Integer = 0 To dt.Rows.Count - 1

                ' Only the first row of each IMP_KEY group enters here, because the group's rows
                ' are all handled at once below; later rows of an accepted key go straight to the
                ' progress update.
                If dt.Rows(i)("IMP_KEY").ToString <> strImpKeyOld Then
                    '同じIMP_KEYのエラーが発生済みの場合は全件エラー
                    For k As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        ' A key already in m_ImpDataErrLst_Den rejects the whole key. strImpKeyOld
                        ' is not updated on this path, so every later row of the same key comes
                        ' back here and adds its own source line to the error list.
                        If dt.Rows(i)("IMP_KEY").ToString = m_ImpDataErrLst_Den(k).Imp_Key Then
                            ' The header line is written only once, as the first error entry, when
                            ' the file has a header.
                            If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                            End If
                            ' RowIdxInTxtFile is 1-based and PO_sLineArray is 0-based, e.g. row 3
                            ' of the file is PO_sLineArray(2).
                            AddToImpErrLst(m_ImpDataErrLst, CInt(dt.Rows(i)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt.Rows(i)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo CONTINUE_Inport_Loop
                        End If
                    Next

                    blErr = False

                    If CInt(dt.Rows(i)("TokskLstIdx")) >= 0 Then
                        SetSeiqSimeYmd(g_TokskLst(CInt(dt.Rows(i)("TokskLstIdx"))).TokskMst)
                    End If

                    intAns = SetUriStructForAdd(dt.Rows(i), structUriHd, PO_ErrMsg)
                    If intAns <> 0 Then GoTo EXIT_FUNCTION

                    If structUriHd.SIME_YMD.Trim <> "" Then
                        If CInt(dt.Rows(i)("TokskLstIdx")) >= 0 Then
                            intAns = AddToSeiqSimChkLst(g_TokskLst(CInt(dt.Rows(i)("TokskLstIdx"))).TokskMst, structUriHd.SIME_YMD, CInt(dt.Rows(i)("RowIdxInTxtFile")), PO_ErrMsg)
                            If intAns <> 0 Then
                                blErr = True
                            End If
                        End If
                    End If

                    ' In AllErr mode, once any error line exists no more slips are built, but the
                    ' loop still runs so the progress bar completes.
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        strImpKeyOld = dt.Rows(i)("IMP_KEY").ToString
                        intMeisaiCount = 1

                        ' Single quotes are doubled so a key containing one stays a valid filter
                        ' string.
                        Dim dr() As DataRow = dt.Select("IMP_KEY = '" + strImpKeyOld.Replace("'", "''") + "'", "")

                        blOya = False

                        ' A 591 row is accepted only after an earlier 510, 520 or 530 row in the
                        ' same key whose product is a set parent; once seen, the parent flag holds
                        ' for the rest of the group.
                        For iRow As Integer = 0 To dr.Length - 1

                            Select Case dr(iRow)("DENKU_CD").ToString.Trim
                                Case "591"
                                    If blOya = False Then
                                        AddToImpErrLst(m_ImpErrLst, CInt(dr(iRow)("RowIdxInTxtFile")), "構成伝区の前にはセット品親の商品を指定してください")
                                        blErr = True
                                        ' The row is still built into a detail line, so the rest
                                        ' of the group keeps being checked.
                                        GoTo Hinmokuchk
                                    End If
                                Case "510", "520", "530"
                                    If CInt(dr(iRow)("HinLstIdx")) >= 0 Then
                                        Select Case g_HinLst(CInt(dr(iRow)("HinLstIdx"))).HinMst.SET_OYAKO_FL
                                            Case FKDef.genmSetOyakoFl.Oya
                                                blOya = True
                                        End Select
                                    End If
                            End Select

Hinmokuchk:


                            Select Case dr(iRow)("DENKU_CD").ToString.Trim
                                Case "512", "522", "532"
                                    intAns = SetUriBdStructForAdd_Nebiki(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg) '割引の場合
                                Case "513", "533"
                                    intAns = SetUriBdStructForAdd_Keihi(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg)  '運賃の場合
                                Case "590"
                                    intAns = SetUriBdStructForAdd_Tekiyou(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg)  '摘要の場合
                                Case Else
                                    intAns = SetUriBdStructForAdd(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg)
                            End Select

                            ' -50 marks the slip as an error but the line is still added; any
                            ' other nonzero result abandons the whole import with -255.
                            Select Case intAns
                                '一意キー情報（伝票日付・伝票区分・伝票番号）が変わった場合、売上単位となるのでＢＤ更新無し、成功とする、分解された行をエラーとする           
                                Case -50
                                    blErr = True
                                Case 0
                                Case Else
                                    GoTo EXIT_FUNCTION
                            End Select

                            structUriHd.Bd.Add(structUriBd)
                            ' Detail numbers restart at 1 for each slip, so after a 3-line slip
                            ' UpdateUriStruct receives 4.
                            intMeisaiCount += 1

                        Next

                        '税額、金額の編集
                        If blErr = False AndAlso CInt(dt.Rows(i)("TokskLstIdx")) >= 0 Then
                            ' 15 is a per-slip error that only rejects this key; any other nonzero
                            ' result abandons the whole import.
                            intAns = UpdateUriStruct(structUriHd, g_TokskLst(CInt(dt.Rows(i)("TokskLstIdx"))).TokskMst, intMeisaiCount, PO_ErrMsg)
                            If intAns <> 0 Then
                                If intAns = 15 Then
                                    AddToImpErrLst(m_ImpErrLst, CInt(dt.Rows(i)("RowIdxInTxtFile")), PO_ErrMsg)
                                    blErr = True
                                Else
                                    GoTo EXIT_FUNCTION
                                End If
                            End If
                        End If

                        If blErr = True Then
                            For k As Integer = 0 To dt.Rows.Count - 1
                                If dt.Rows(k)("IMP_KEY").ToString = strImpKeyOld Then
                                    If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                    End If
                                    AddToImpErrLst(m_ImpDataErrLst, CInt(dt.Rows(k)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt.Rows(k)("RowIdxInTxtFile")) - 1).ToString)
                                    GoTo CONTINUE_Inport_Loop
                                End If
                            Next

                            '全行エラーの場合はスキップ
                            If m_ImpDataErrLst.Count <> 0 AndAlso m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                GoTo CONTINUE_Inport_Loop
                            End If

                        End If

                        'エラーない場合に追加
                        m_UriHdLst.Add(structUriHd)

                    End If

                End If

CONTINUE_Inport_Loop:
                '-----------プログレスバー表示-----------------
                PI_frmSyori.ShowProgress(1, i + 1, dt.Rows.Count)
                ' DoEvents lets the progress form repaint and register a cancel click during the
                ' loop.
                System.Windows.Forms.Application.DoEvents()

                ' On cancel the function returns 100, and m_UriHdLst keeps the slips built so far.
                If PI_frmSyori.CancelClicked = True Then
                    MakeUriLst = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo EXIT_FUNCTION
                End If
            Next

            MakeUriLst = 0


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name

        End Try

' Reached by GoTo, so the return value is whatever was last assigned: -255 unless cancel set 100.
EXIT_FUNCTION:

    End Function

#End Region
End Module
