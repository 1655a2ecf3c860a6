' Turns a sales record into purchase-slip data for the suppliers involved. GetMinyuuHtuOnJDataNo
' reads the orders linked to the sale and groups the not-yet-received ones by supplier. Orders it
' finds already stocked go into m_UnRelayHtuNoLst instead. MakeSirData_for_HtuSir builds one
' purchase slip from a supplier's grouped orders, and MakeSirData_for_UriSir builds one from the
' sale's own lines for a given supplier. Both load the supplier through SetSirskStruct, build a
' header and then its lines, finish the header with UpdateSirStruct, and append it to
' _pendingHeaders only when every step succeeded.
Option Strict On
Option Explicit On

Imports System.Text

''' <summary>
''' 発注書処理関連のモジュール(その１：出荷データと発注データの紐づけ)
''' </summary>
''' <remarks>
''' </remarks>
''' <histry>
''' Ver0.00　新規作成
''' </histry>
Partial Module PurchaseConversionModule

    '変数を定義

    '非公開変数

#Region "発注データ作成"

    ''' <summary>
    ''' 発注データ作成の際に使用する情報を取得(売上明細ごとの発注データの有無から）
    ''' </summary>
    ''' <param name="PI_UriHd">(INP)対象売上データ</param>
    ''' <param name="PO_DoujiHtuSirLst">(OUT)同時納品対象の発注情報（仕入先ごと、発注データごと）</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常、0以外：異常(15=排他エラー)</returns>
    ''' <remarks>
    ''' PO_DoujiHtuSirLstは仕入先ごと、発注データごとの未入荷数を求める、
    ''' jdate=対象売上コード and kazn=0の発注データ、
    ''' HdRec.jdata=対象売上コード and kazn=0の発注データ
    ''' </remarks>
    ''' <historya>
    ''' Ver0.00 新規作成
    ''' </historya>
    Private Function GetMinyuuHtuOnJDataNo(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd _
                                            , ByRef PO_DoujiHtuSirLst As List(Of SupplierOrderGroup) _
                                            , ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255, so every Exit Try reports failure. Only reaching the end of
        ' the Try sets 0.
        GetMinyuuHtuOnJDataNo = -255

        Dim SqlSb As New StringBuilder
        Dim DsHtus As DataSet = Nothing
        Dim WrkHtuHd As SupplierOrderGroup = Nothing
        Dim WrkHtuBd As GroupedOrderLine = Nothing
        Dim WrkUnRecHtu As typUnRelayHtuNo = Nothing

        Try
            ' The output list is cleared so each call holds only this sale's orders.
            ' m_UnRelayHtuNoLst is only appended to here, never cleared.
            PO_DoujiHtuSirLst.Clear()
            PO_ErrMsg = ""

            '対象売上に紐づいている発注データを検索
            SqlSb.Length = 0
            ' An order line qualifies if it carries this sale's JDATA_NO, or if it has JDATA_NO 0
            ' and its header carries the sale's number. Lines at or past the tax line, lines with
            ' DENKU_CD '090' and fully received lines are excluded. MINYUU_CNT therefore counts
            ' the remaining lines per order, and the rows come sorted by supplier, then HDATA_NO.
            Call SqlSb.AppendLine("SELECT ")
            Call SqlSb.AppendLine(" D21.HDATA_NO, D21.HTU_NO, D21.HTU_STATE, D21.SIRSK_CD, D21.CHOKUSO_NM1, ")
            Call SqlSb.AppendLine(" M42.SIRSK_NM1, ")
            Call SqlSb.AppendLine(" COUNT(D22.HMEI_SEQ) AS MINYUU_CNT ")
            Call SqlSb.AppendLine("FROM ")
            Call SqlSb.AppendLine(" D21_HTU_HD AS D21 ")
            Call SqlSb.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
            Call SqlSb.AppendLine("  (D21.KAISYA_CD = M42.KAISYA_CD AND")
            Call SqlSb.AppendLine("   D21.SIRSK_CD = M42.SIRSK_CD) ")
            Call SqlSb.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
            Call SqlSb.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND")
            Call SqlSb.AppendLine("   D21.HTU_NO = D22.HTU_NO) ")
            Call SqlSb.AppendLine("WHERE ")
            Call SqlSb.AppendLine(" ( ")
            Call SqlSb.AppendLine("  (D22.JDATA_NO = " & PI_UriHd.JDATA_NO & ") OR ")
            Call SqlSb.AppendLine("  ((D21.JDATA_NO = " & PI_UriHd.JDATA_NO & ") AND (D22.JDATA_NO = 0)) ")
            Call SqlSb.AppendLine(" ) AND ")
            Call SqlSb.AppendLine(" D22.LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ")
            Call SqlSb.AppendLine(" D22.DENKU_CD <> '090' AND ")
            Call SqlSb.AppendLine(" D22.NYUUKA_FL <> " & FKDef.genmNyuukaFl.All & " AND ")
            Call SqlSb.AppendLine(" D21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            Call SqlSb.AppendLine("GROUP BY ")
            Call SqlSb.AppendLine(" D21.HDATA_NO, D21.HTU_NO, D21.HTU_STATE, D21.SIRSK_CD, D21.CHOKUSO_NM1, ")
            Call SqlSb.AppendLine(" M42.SIRSK_NM1 ")
            Call SqlSb.AppendLine("ORDER BY ")
            Call SqlSb.AppendLine(" D21.SIRSK_CD, D21.HDATA_NO ")

            DsHtus = New DataSet
            ' An Inv result returns 15 at once, and the Finally block still disposes the DataSet.
            ' Any other failure sets a message and leaves -255.
            Select Case gcnnMain.ExecuteAdapter(SqlSb.ToString(), DsHtus, "")
                Case Com01Def.Com01Err.Ok
                    ' 処理なし
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "発注データヘッダの読み込みに失敗しました。"
                    Exit Try
            End Select

            '取得したデータを構造体に変換
            For RowIdx = 0 To DsHtus.Tables(0).Rows.Count - 1
                With DsHtus.Tables(0).Rows(RowIdx)
                    ' Only HTU_STATE 0 orders are grouped for joint processing. Every other state
                    ' is treated as already stocked and recorded separately.
                    If CInt(.Item("HTU_STATE")) = 0 Then
                        '未入荷のデータ

                        '----仕入先ヘッダに追加
                        Dim SirHdIdx As Integer = -1
                        ' Finds the supplier group by comparing trimmed codes. For example, a row
                        ' for supplier "A01 " matches an existing group "A01", and -1 means a new
                        ' group must be added.
                        For SirskCntr = 0 To PO_DoujiHtuSirLst.Count - 1
                            If PO_DoujiHtuSirLst(SirskCntr).SIRSK_CD.Trim = CStr(.Item("SIRSK_CD")).Trim Then
                                SirHdIdx = SirskCntr
                                Exit For
                            End If
                        Next
                        If SirHdIdx = -1 Then
                            'まだ該当仕入先未登録

                            WrkHtuHd.Initialize()
                            WrkHtuHd.SIRSK_CD = CStr(.Item("SIRSK_CD")).Trim
                            PO_DoujiHtuSirLst.Add(WrkHtuHd)
                            SirHdIdx = PO_DoujiHtuSirLst.Count - 1
                        End If

                        '----発注データに追加
                        '発注伝票番号順になるように
                        Dim Added As Boolean = False
                        ' Keeps HtuLst ascending by HDATA_NO. With [3,7], a row for 5 is inserted
                        ' at index 1, giving [3,5,7]. A row for 7 matches and is skipped, so no
                        ' order appears twice. A row for 9 finds no larger entry and is appended
                        ' below.
                        For HtuCntr = 0 To PO_DoujiHtuSirLst(SirHdIdx).HtuLst.Count - 1
                            Select Case PO_DoujiHtuSirLst(SirHdIdx).HtuLst(HtuCntr).HDATA_NO
                                Case Is > CInt(.Item("HDATA_NO"))
                                    WrkHtuBd.Initialize()
                                    WrkHtuBd.HDATA_NO = CInt(.Item("HDATA_NO"))
                                    WrkHtuBd.HTU_NO = CStr(.Item("HTU_NO")).Trim
                                    WrkHtuBd.MinyuuCnt = CInt(.Item("MINYUU_CNT"))
                                    PO_DoujiHtuSirLst(SirHdIdx).HtuLst.Insert(HtuCntr, WrkHtuBd)
                                    Added = True
                                    Exit For
                                Case CInt(.Item("HDATA_NO"))
                                    Added = True
                                    Exit For
                            End Select
                        Next HtuCntr
                        If Added = False Then
                            WrkHtuBd.Initialize()
                            WrkHtuBd.HDATA_NO = CInt(.Item("HDATA_NO"))
                            WrkHtuBd.HTU_NO = CStr(.Item("HTU_NO")).Trim
                            WrkHtuBd.MinyuuCnt = CInt(.Item("MINYUU_CNT"))
                            PO_DoujiHtuSirLst(SirHdIdx).HtuLst.Add(WrkHtuBd)
                        End If
                    Else
                        'すでに仕入済

                        WrkUnRecHtu.JDATA_NO = PI_UriHd.JDATA_NO
                        ' An already-stocked order is stored with the sale's JDATA_NO and JYU_NO
                        ' and its supplier and delivery names, all trimmed.
                        WrkUnRecHtu.JYU_NO = PI_UriHd.JYU_NO
                        WrkUnRecHtu.HDATA_NO = CInt(.Item("HDATA_NO"))
                        WrkUnRecHtu.HTU_NO = CStr(.Item("HTU_NO")).Trim
                        WrkUnRecHtu.SIRSK_CD = CStr(.Item("SIRSK_CD")).Trim
                        WrkUnRecHtu.SIRSK_NM1 = CStr(.Item("SIRSK_NM1")).Trim
                        WrkUnRecHtu.CHOKUSO_NM1 = CStr(.Item("CHOKUSO_NM1")).Trim
                        m_UnRelayHtuNoLst.Add(WrkUnRecHtu)
                    End If
                End With
            Next RowIdx

            GetMinyuuHtuOnJDataNo = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text plus the declaring
            ' type and method name. The result stays -255.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Runs on every exit path, including the early Return 15. Errors raised while
            ' disposing are ignored.
            Try
                If DsHtus IsNot Nothing Then
                    DsHtus.Dispose()
                    DsHtus = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 売上明細から発注データへの転送情報を作成
    ''' </summary>
    ''' <param name="PI_UriHd">(INP)発注データ作成対象の売上データヘッダ</param>
    ''' <param name="PI_SirskCd">(INP)対象の仕入先コード</param>
    ''' <param name="PI_HtuLst">(INP)転送対象明細</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常、0以外：異常(15=排他エラー、-1=システムエラー)</returns>
    ''' <remarks></remarks>
    Private Function MakeSirData_for_HtuSir(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd _
                                        , ByVal PI_SirskCd As String _
                                        , ByVal PI_HtuLst As List(Of GroupedOrderLine) _
                                        , ByRef PO_ErrMsg As String) As Integer

        ' Must run after GetMinyuuHtuOnJDataNo has produced PI_HtuLst for one supplier. Any step
        ' that exits early leaves -255 (or -100) and queues nothing.
        MakeSirData_for_HtuSir = -255

        Try
            Dim NyuukoDate As Integer
            Dim SirskRec As New CLS_M42_Sirsk.gtypSirsk
            Dim OyaSirRec As New CLS_M42_Sirsk.gtypSirsk
            Dim SimeYmdChkArgs As New FK01.gtypSimeYmdChkArgs
            Dim GetTkaArg As New FK08.gtypFK08SirTnkArg
            Dim HtuHd As New CLS_D21_Htu.gtypHtuHd
            Dim HtuLst As New List(Of PendingOrderLine)
            Dim NewSirHd As New CLS_D31_Sir.gtypSirHd
            Dim BdTotal As New typBdTotal
            Dim ByZeiItemTotal As New List(Of typTotalByZeirit)

            PO_ErrMsg = ""

            '仕入先構造体取得
            Select Case SetSirskStruct(PI_SirskCd, SirskRec, OyaSirRec, SimeYmdChkArgs, PO_ErrMsg)
                Case 0
                ' When the supplier lookup returns 15, the code reports that the supplier was
                ' deleted from the master, but the result stays -255 rather than 15.
                Case 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                & "同時仕入対象の発注伝票の仕入先コード（" & PI_SirskCd & "）が仕入先マスタから削除されています。"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '一覧から単価取得時のパラメータ取得
            GetTkaArg.SIRSK_CD = SirskRec.CD
            GetTkaArg.TKA_SYURUI = SirskRec.TKA_SYURUI
            GetTkaArg.TKA_KAKE_RATE = CInt(SirskRec.TKA_KAKE_RATE)
            If SirskRec.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                GetTkaArg.ZeiType = FK08.FK08ZeiType.Komi
            Else
                GetTkaArg.ZeiType = FK08.FK08ZeiType.Nuki
            End If
            GetTkaArg.TAX_HSU_FL = SirskRec.TAX_HSU_FL
            GetTkaArg.KNG_HSU_FL = SirskRec.KNG_HSU_FL
            GetTkaArg.SIRHIN_TANKA_KBN = gunySIRHIN_TANKA_KBN

            '転送する明細情報の確認と発注ヘッダの取得
            Select Case Read_D22_HTU_BD_Minyuuka(PI_SirskCd, PI_HtuLst, HtuLst _
                                                        , NyuukoDate, PO_ErrMsg)
                ' Read_D22_HTU_BD_Minyuuka rechecks the listed order lines, fills HtuLst and gives
                ' the receipt date used for the header.
                Case 0
                Case 15
                    ' A 15 here means the orders changed since they were grouped: deleted, or all
                    ' lines fully received. The code returns -100 so the caller can tell this
                    ' apart from other failures.
                    MakeSirData_for_HtuSir = -100
                    PO_ErrMsg = "一括出荷処理の途中で、他端末もしくは自端末で" & vbCrLf _
                              & "同時仕入対象の発注データが削除されたか、もしくは全ての発注明細が全数入荷されました。"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            'ヘッダ自身を取得(代表搬入番号は同時出荷されたものの先頭でなくてはいけない)
            Select Case HtuAccess.GetOneDenpyo(HtuLst(0).Hd_HDATA_NO, HtuHd _
                                            , PO_ErrMsg, True)
                ' The first line's header is read as the slip's representative order, so HtuLst
                ' must keep the jointly shipped order first. If HtuLst were empty, the index would
                ' throw and the Catch would report it.
                Case 0
                Case 15
                    MakeSirData_for_HtuSir = -100
                    PO_ErrMsg = "一括出荷処理の途中で、他端末もしくは自端末で" & vbCrLf _
                              & "同時仕入対象の対象の発注データが削除されました。"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '仕入データヘッダ取得
            Select Case MakeSirHd_from_HtuHd(PI_UriHd, SirskRec, OyaSirRec, HtuHd _
                                            , NyuukoDate, SimeYmdChkArgs, NewSirHd, PO_ErrMsg)
                Case 0
                Case Else
                    Exit Try
            End Select

            'ヘッダ初期処理
            BdTotal.Initialize()
            ByZeiItemTotal.Clear()

            '仕入データボディ作成
            For BdCntr = 0 To HtuLst.Count - 1
                Select Case MakeSirBd_from_HtuBd(HtuLst(BdCntr) _
                                                , NewSirHd _
                                                , BdTotal, ByZeiItemTotal _
                                                , PO_ErrMsg)
                    Case 0
                    Case Else
                        Exit Try
                End Select
            Next

            'ヘッダ取得
            Select Case UpdateSirStruct(NewSirHd, ByZeiItemTotal, PO_ErrMsg)
                Case 0
                Case Else
                    Exit Try
            End Select
            ' The header is queued only after the header, all lines and the totals succeeded. A
            ' failure part-way adds nothing to _pendingHeaders.
            _pendingHeaders.Add(NewSirHd)

            MakeSirData_for_HtuSir = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 売上明細から発注データへの転送情報を作成
    ''' </summary>
    ''' <param name="PI_UriHd">(INP)発注データ作成対象の売上データヘッダ</param>
    ''' <param name="PI_SirskCd">(INP)対象の仕入先コード</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常、0以外：異常(15=排他エラー、-1=システムエラー)</returns>
    ''' <remarks></remarks>
    Private Function MakeSirData_for_UriSir(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd _
                                        , ByVal PI_SirskCd As String _
                                        , ByRef PO_ErrMsg As String) As Integer

        ' Unlike the order-based path, it reads no order data. The lines come straight from the
        ' sale, and PO_ErrMsg is reset inside SetSirskStruct.
        MakeSirData_for_UriSir = -255

        Try
            Dim SirskRec As New CLS_M42_Sirsk.gtypSirsk
            Dim OyaSirRec As New CLS_M42_Sirsk.gtypSirsk
            Dim SimeYmdChkArgs As New FK01.gtypSimeYmdChkArgs
            Dim GetTkaArg As New FK08.gtypFK08SirTnkArg
            Dim NewSirHd As New CLS_D31_Sir.gtypSirHd
            Dim BdTotal As New typBdTotal
            Dim ByZeiItemTotal As New List(Of typTotalByZeirit)

            '仕入先構造体取得
            Select Case SetSirskStruct(PI_SirskCd, SirskRec, OyaSirRec, SimeYmdChkArgs, PO_ErrMsg)
                Case 0
                ' As in the order-based path, a missing supplier is reported as deleted from the
                ' master, and the result stays -255.
                Case 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                & "同時仕入対象の売上明細の仕入先コード（" & PI_SirskCd & "）が仕入先マスタから削除されています。"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '一覧から単価取得時のパラメータ取得
            GetTkaArg.SIRSK_CD = SirskRec.CD
            GetTkaArg.TKA_SYURUI = SirskRec.TKA_SYURUI
            GetTkaArg.TKA_KAKE_RATE = CInt(SirskRec.TKA_KAKE_RATE)
            If SirskRec.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                GetTkaArg.ZeiType = FK08.FK08ZeiType.Komi
            Else
                GetTkaArg.ZeiType = FK08.FK08ZeiType.Nuki
            End If
            GetTkaArg.TAX_HSU_FL = SirskRec.TAX_HSU_FL
            GetTkaArg.KNG_HSU_FL = SirskRec.KNG_HSU_FL
            GetTkaArg.SIRHIN_TANKA_KBN = gunySIRHIN_TANKA_KBN

            '仕入データヘッダ取得
            Select Case MakeSirHd_from_UriHd(PI_UriHd, SirskRec, OyaSirRec, SimeYmdChkArgs, NewSirHd, PO_ErrMsg)
                Case 0
                Case Else
                    Exit Try
            End Select

            'ヘッダ初期処理
            BdTotal.Initialize()
            ByZeiItemTotal.Clear()

            '仕入データボディ作成
            For BdCntr = 0 To PI_UriHd.Bd.Count - 1
                With PI_UriHd.Bd(BdCntr)
                    ' A line is used only if it is before the tax line, is not DENKU_CD "590", has
                    ' no purchase slip yet (SIR_DATA_NO 0) and belongs to this supplier. The
                    ' supplier code is compared exactly, without trimming.
                    If .LINE_NO < FK01.gunyTAX_LAST_LINE_NO _
                        AndAlso .DENKU_CD <> "590" _
                        AndAlso .SIR_DATA_NO = 0 _
                        AndAlso .SIRSK_CD = PI_SirskCd Then
                        Select Case MakeSirBd_from_UriBd(PI_UriHd, PI_UriHd.Bd(BdCntr), NewSirHd, GetTkaArg _
                                                        , BdTotal, ByZeiItemTotal _
                                                        , PO_ErrMsg)
                            Case 0
                            Case Else
                                Exit Try
                        End Select
                    End If
                End With
            Next

            'データ無いならこれで終りもやもしれん
            If NewSirHd.Bd.Count = 0 Then
                ' If no line qualified, the result is 0 but no header is queued, so success does
                ' not always mean a slip was produced.
                MakeSirData_for_UriSir = 0
                Exit Try
            End If

            'ヘッダ取得
            Select Case UpdateSirStruct(NewSirHd, ByZeiItemTotal, PO_ErrMsg)
                Case 0
                Case Else
                    Exit Try
            End Select
            ' Queued only when lines were built and UpdateSirStruct succeeded.
            _pendingHeaders.Add(NewSirHd)

            MakeSirData_for_UriSir = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

#End Region

#Region "仕入構造体関連"

    ''' <summary>
    ''' 仕入データ更新に必要な仕入先情報を取得
    ''' </summary>
    ''' <param name="PI_SirskCd">(INP)仕入先コード</param>
    ''' <param name="PO_SirskRec">(OUT)仕入先情報</param>
    ''' <param name="PO_SihskRec">(OUT)代表仕入先情報</param>
    ''' <param name="PO_SimeYmdChkArgs">(OUT)締日チェックのための引数</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PI_FindSiyoKbn">(OPT)仕入先マスタの有効区分</param>
    ''' <returns>0:正常、0以外：異常(15=排他エラー、-1=システムエラー)</returns>
    ''' <remarks></remarks>
    Private Function SetSirskStruct(ByVal PI_SirskCd As String _
                                    , ByRef PO_SirskRec As CLS_M42_Sirsk.gtypSirsk _
                                    , ByRef PO_SihskRec As CLS_M42_Sirsk.gtypSirsk _
                                    , ByRef PO_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs _
                                    , ByRef PO_ErrMsg As String _
                                    , Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn _
                                    ) As Integer

        ' Returns 15 straight from the supplier lookup and leaves -255 for other failures. The
        ' callers turn 15 into a message saying the supplier was deleted from the master.
        SetSirskStruct = -255

        Try
            ' The outputs are initialized first, so on failure they hold initialized values rather
            ' than data from an earlier call.
            PO_SirskRec.Initialize(False)
            PO_SihskRec.Initialize(False)
            PO_SimeYmdChkArgs.Initialize()
            PO_ErrMsg = ""

            Select Case g_clsSirsk.GetOneSirsk(PI_SirskCd, PO_ErrMsg, PI_FindSiyoKbn)
                Case 0
                    ' myData holds the requested supplier. OyaData, read next, is the
                    ' representative supplier whose closing and collection settings are used.
                    PO_SirskRec = g_clsSirsk.myData
                Case 15
                    Return 15
                Case Else
                    Exit Try
            End Select

            '代表仕入先情報をセット
            PO_SihskRec = g_clsSirsk.OyaData

            '締日チェックのための引数をセット
            PO_SimeYmdChkArgs.SIME_TYPE = PO_SihskRec.SIME_TYPE
            ' The closing-check arguments come from the representative supplier. Slot 0 holds the
            ' ongoing collection code and name, slot 1 holds the first closing day with its
            ' collection, and slots 2 and 3 are cleared to "00" and empty strings.
            PO_SimeYmdChkArgs.KAISYU_CD(0) = Trim(PO_SihskRec.KAISYU_CD_TUDO)
            PO_SimeYmdChkArgs.KAISYU_NM(0) = Trim(PO_SihskRec.KAISYU_NM_TUDO)
            ' The day is left-padded to two digits, so 5 becomes "05" and 31 stays "31".
            PO_SimeYmdChkArgs.SIME_YMD(1) = CStr(PO_SihskRec.SIME_YMD1).PadLeft(2, "0"c)      'デバッグ用
            PO_SimeYmdChkArgs.KAISYU_CD(1) = Trim(PO_SihskRec.KAISYU_CD1)
            PO_SimeYmdChkArgs.KAISYU_NM(1) = Trim(PO_SihskRec.KAISYU_NM1)
            PO_SimeYmdChkArgs.SIME_YMD(2) = "00"
            PO_SimeYmdChkArgs.KAISYU_CD(2) = ""
            PO_SimeYmdChkArgs.KAISYU_NM(2) = ""
            PO_SimeYmdChkArgs.SIME_YMD(3) = "00"
            PO_SimeYmdChkArgs.KAISYU_CD(3) = ""
            PO_SimeYmdChkArgs.KAISYU_NM(3) = ""

            ' 0 is set only after the supplier, representative supplier and closing arguments are
            ' all filled.
            SetSirskStruct = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

#End Region

End Module
