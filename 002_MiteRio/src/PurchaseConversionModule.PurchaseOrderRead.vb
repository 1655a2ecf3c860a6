' Reads the open lines of selected purchase orders for one supplier, and turns order header data
' into the header of a new purchase record. Read_D22_HTU_BD_Minyuuka builds one SQL query that
' joins order headers, order lines, lookup masters, received-goods rows and order-received lines.
' It fills PO_BdLst with one entry per line and counts how many distinct order numbers the lines
' span. MakeSirHd_from_HtuHd takes a count of that kind in PI_HDataNoCnt: above 1 it fills the
' merged header from the sales header and the supplier master, otherwise it copies the single
' order header. Both functions return 0 on success and report failures through PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Windows.InputMan
Imports GrapeCity.Framework.FutureInput.InputMan
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Module PurchaseConversionModule

    ''' <summary>
    '''   HTU_BDの読込を行うメソッド
    ''' </summary>
    '''   
    ''' <param name="PI_SirsiCd">(INP)仕入先コード</param>
    ''' <param name="PI_HtuLst">(INP)発注データリストテーブル</param>
    ''' <param name="PO_BdLst">(OUT)ボディ情報リストテーブル</param>
    ''' <param name="PO_HDataNoCnt">(OUT)登録された発注データNo数</param>
    ''' <param name="PO_ErrMsg">エラーが発生した処理名を返す</param>
    ''' 
    ''' <returns>0：成功、0以外：エラー</returns>
    '''
    Private Function Read_D22_HTU_BD_Minyuuka(
                            ByVal PI_SirsiCd As String,
                            ByRef PI_HtuLst As List(Of GroupedOrderLine),
                            ByRef PO_BdLst As List(Of PendingOrderLine),
                            ByRef PO_HDataNoCnt As Integer,
                            ByRef PO_ErrMsg As String) As Integer

        '********************************************************************************
        '* 処理説明   : HTU_BDの読込を行う
        '********************************************************************************

        Dim intRtn As Integer = -255 ' 関数戻り値
        Dim errStatus As Com01Def.Com01Err ' エラー受取用
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim typHtuBd As PendingOrderLine

        ' One PendingOrderLine instance is created here, then reset with Initialize and refilled
        ' for every result row before it is added to the list.
        typHtuBd = New PendingOrderLine

        Try

            '出力用リストのクリア
            PO_BdLst.Clear()

            ' Outputs are reset before any work, so a failing call leaves an empty list, a count
            ' of 0 and an empty message unless an error path sets one.
            PO_HDataNoCnt = 0
            PO_ErrMsg = ""

            '全SELECT文作成
            strSQL = ""
            ' Each result row is one order line with its header keys, the names from the lookup
            ' masters and the totals of its receipt rows; the Hd_ and Bd_ aliases keep the header
            ' and line columns apart when the loop reads them.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " HH.HDATA_NO AS Hd_HDATA_NO, "                 'ヘッダ情報
            strSQL = strSQL & " HH.HTU_NO AS Hd_HTU_NO, "                     'ヘッダ情報
            strSQL = strSQL & " HH.CNTER AS Hd_CNTER, "                       'ヘッダ情報
            strSQL = strSQL & " HB.HMEI_SEQ, "
            strSQL = strSQL & " HB.LINE_NO, "
            strSQL = strSQL & " HB.DENKU_CD, "
            strSQL = strSQL & " HB.JDATA_NO, "
            strSQL = strSQL & " HB.JYU_NO, "
            strSQL = strSQL & " HB.JMEI_SEQ, "
            strSQL = strSQL & " HB.NYUUKA_FL, "
            strSQL = strSQL & " HB.SOUKO_CD, "
            strSQL = strSQL & " HB.HIN_CD, "
            strSQL = strSQL & " HB.HIN_NM1, "
            strSQL = strSQL & " HB.KIKAKU, "
            strSQL = strSQL & " HB.HIN_SYU_CD, "
            strSQL = strSQL & " HB.KOUSEIHIN_FL, "
            strSQL = strSQL & " HB.KAZEI_CD, "
            strSQL = strSQL & " HB.ZEIRIT, "
            strSQL = strSQL & " HB.SUR, "
            strSQL = strSQL & " HB.TANI_NM, "
            strSQL = strSQL & " HB.TANKA, "
            strSQL = strSQL & " HB.KIN, "
            strSQL = strSQL & " HB.ZEIOFF, "
            strSQL = strSQL & " HB.ZEI, "
            strSQL = strSQL & " HB.IKKATUZEI, "
            strSQL = strSQL & " HB.MEI_START_YMD, "
            strSQL = strSQL & " HB.MEI_END_YMD, "
            strSQL = strSQL & " HB.KIKAN AS Bd_KIKAN, "
            strSQL = strSQL & " HB.BIKOU, "
            strSQL = strSQL & " HB.CHECK_MK, "
            strSQL = strSQL & " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "
            strSQL = strSQL & " ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, "
            strSQL = strSQL & " ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, "
            ' A line whose item type has no master row gets the Hanbai value here instead of NULL,
            ' so the CInt in the loop does not fail.
            strSQL = strSQL & " ISNULL(HS.HIN_SYU_BNR, " & FKDef.genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR, "
            ' COUNT of a column skips NULLs, so a line with no receipt rows from the LEFT JOIN
            ' gives 0, and the sums fall back to 0 through ISNULL. Example: two receipts of 3 and
            ' 4 units give NyuukaCnt 2 and NyuukaSur 7.
            strSQL = strSQL & " ISNULL(COUNT(HNR.NYUUKA_NO), 0) AS NyuukaCnt, "
            strSQL = strSQL & " ISNULL(SUM(HNR.SIR_SUR), 0) AS NyuukaSur, "
            strSQL = strSQL & " ISNULL(SUM(HNR.SIR_KIN), 0) AS NyuukaKin, "
            strSQL = strSQL & " ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, "           '事業コード
            strSQL = strSQL & " ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, "       '課税仕入コード
            strSQL = strSQL & " ISNULL(HN.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, "    '月末単価（税抜き）
            strSQL = strSQL & " ISNULL(HN.MESSON_TNK_KOMI, 0) AS Hin_MESSON_TNK_KOMI, "    '月末単価（税込み）
            strSQL = strSQL & " ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, "             '単位重量
            ' A missing item master row gets the NotNeed value, so Hin_ZAIKO_YOUHI is never NULL.
            strSQL = strSQL & " ISNULL(HN.ZAIKO_YOUHI, " & FKDef.genmZaikoYouhi.NotNeed & ") AS Hin_ZAIKO_YOUHI, "
            strSQL = strSQL & " ISNULL(JB.LINE_NO, 0) AS JLINE_NO "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D21_HTU_HD AS HH "
            strSQL = strSQL & " INNER JOIN D22_HTU_BD AS HB ON "
            strSQL = strSQL & "  (HH.KAISYA_CD = HB.KAISYA_CD AND "
            strSQL = strSQL & "   HH.HDATA_NO = HB.HDATA_NO) "
            strSQL = strSQL & " LEFT JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (HB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   HB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " LEFT JOIN M50_SOUKO AS SK ON "
            strSQL = strSQL & "  (HB.KAISYA_CD = SK.KAISYA_CD AND "
            strSQL = strSQL & "   HB.SOUKO_CD = SK.SOUKO_CD) "
            strSQL = strSQL & " LEFT JOIN M62_HIN_SYU AS HS ON "
            strSQL = strSQL & "  (HB.KAISYA_CD = HS.KAISYA_CD AND "
            strSQL = strSQL & "   HB.HIN_SYU_CD = HS.HIN_SYU_CD) "
            ' This join yields one row per receipt on the same company, order number and line
            ' sequence; the GROUP BY below folds them back into one row per order line.
            strSQL = strSQL & " LEFT JOIN D23_HTU_NYUUKA AS HNR ON "
            strSQL = strSQL & "  (HB.KAISYA_CD = HNR.KAISYA_CD AND "
            strSQL = strSQL & "   HB.HDATA_NO = HNR.HDATA_NO AND "
            strSQL = strSQL & "   HB.HMEI_SEQ = HNR.HMEI_SEQ) "
            strSQL = strSQL & " LEFT JOIN M52_HIN AS HN ON "
            strSQL = strSQL & "  (HB.KAISYA_CD = HN.KAISYA_CD AND "
            strSQL = strSQL & "   HB.HIN_CD = HN.HIN_CD) "
            ' Because this is an INNER JOIN, an order line whose JDATA_NO and JMEI_SEQ have no
            ' matching order-received line is left out of the result.
            strSQL = strSQL & " INNER JOIN D07_JYU_BD AS JB ON "
            strSQL = strSQL & "  (HB.KAISYA_CD = JB.KAISYA_CD AND "
            strSQL = strSQL & "   HB.JDATA_NO = JB.JDATA_NO AND "
            strSQL = strSQL & "   HB.JMEI_SEQ = JB.JMEI_SEQ) "

            strSQL = strSQL & "WHERE "
            ' Single quotes in the supplier code are doubled so that the value stays inside the
            ' SQL string literal.
            strSQL = strSQL & " HH.SIRSK_CD = '" & Replace(PI_SirsiCd, "'", "''") & "' AND "
            ' The order numbers are joined without quotes, so they go into the query as numbers.
            ' Example: 12, 15 and 20 give "IN (12, 15, 20)". PI_HtuLst(0) is read directly, so an
            ' empty list raises an exception that the Catch turns into -255 with a message.
            strSQL = strSQL & " HH.HDATA_NO IN (" & PI_HtuLst(0).HDATA_NO
            For i As Integer = 1 To PI_HtuLst.Count - 1
                strSQL = strSQL & ", " & PI_HtuLst(i).HDATA_NO
            Next
            strSQL = strSQL & ") AND "
            ' Only order headers whose HTU_STATE equals the Hatyu value are read.
            strSQL = strSQL & " HH.HTU_STATE = " & FKDef.genmHtuState.Hatyu & " AND "
            ' Only lines with one of these nine slip-type codes are read.
            strSQL = strSQL & " HB.DENKU_CD IN ('010', '020', '030', '012', '022', '032', '013', '023', '033') AND "
            ' Lines whose NYUUKA_FL equals the All value are excluded; lines with any other
            ' receiving flag remain.
            strSQL = strSQL & " HB.NYUUKA_FL <> " & FKDef.genmNyuukaFl.All & " AND "
            strSQL = strSQL & " HB.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ' Every column that is not an aggregate is listed here, so COUNT and SUM are taken per
            ' order line and not over the whole query.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " HH.HDATA_NO, "
            strSQL = strSQL & " HH.HTU_NO, "
            strSQL = strSQL & " HH.CNTER, "
            strSQL = strSQL & " HB.HMEI_SEQ, "
            strSQL = strSQL & " HB.LINE_NO, "
            strSQL = strSQL & " HB.DENKU_CD, "
            strSQL = strSQL & " HB.JDATA_NO, "
            strSQL = strSQL & " HB.JYU_NO, "
            strSQL = strSQL & " HB.JMEI_SEQ, "
            strSQL = strSQL & " HB.NYUUKA_FL, "
            strSQL = strSQL & " HB.SOUKO_CD, "
            strSQL = strSQL & " HB.HIN_CD, "
            strSQL = strSQL & " HB.HIN_NM1, "
            strSQL = strSQL & " HB.KIKAKU, "
            strSQL = strSQL & " HB.HIN_SYU_CD, "
            strSQL = strSQL & " HB.KOUSEIHIN_FL, "
            strSQL = strSQL & " HB.KAZEI_CD, "
            strSQL = strSQL & " HB.ZEIRIT, "
            strSQL = strSQL & " HB.SUR, "
            strSQL = strSQL & " HB.TANI_NM, "
            strSQL = strSQL & " HB.TANKA, "
            strSQL = strSQL & " HB.KIN, "
            strSQL = strSQL & " HB.ZEIOFF, "
            strSQL = strSQL & " HB.ZEI, "
            strSQL = strSQL & " HB.IKKATUZEI, "
            strSQL = strSQL & " HB.MEI_START_YMD, "
            strSQL = strSQL & " HB.MEI_END_YMD, "
            strSQL = strSQL & " HB.KIKAN, "
            strSQL = strSQL & " HB.BIKOU, "
            strSQL = strSQL & " HB.CHECK_MK, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " SK.SOUKO_RM, "
            strSQL = strSQL & " SK.JIGYOU_CD, "
            strSQL = strSQL & " HS.HIN_SYU_RM, "
            strSQL = strSQL & " HS.HIN_SYU_BNR, "
            strSQL = strSQL & " HN.JIGYOU_CD, "
            strSQL = strSQL & " HN.KAZEI_SIRCD, "
            strSQL = strSQL & " HN.MESSON_TNK_NUKI, "
            strSQL = strSQL & " HN.MESSON_TNK_KOMI, "
            strSQL = strSQL & " HN.TANI_JUR, "
            strSQL = strSQL & " HN.ZAIKO_YOUHI, "
            strSQL = strSQL & " JB.LINE_NO "
            strSQL = strSQL & "ORDER BY "
            ' The rows must be sorted by order number for the counting loop below, which only
            ' notices when the number changes between neighbouring rows.
            strSQL = strSQL & " HH.HDATA_NO, HB.LINE_NO "

            ds = New DataSet()
            ' ExecuteAdapter fills ds from the query; a status other than 0 means the table is not
            ' read at all.
            errStatus = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            If (errStatus <> 0) Then
                ' The Inv status returns 15 and leaves PO_ErrMsg empty. Any other failure sets the
                ' message and keeps the initial -255.
                If errStatus = Com01Def.Com01Err.Inv Then
                    ' データがない
                    intRtn = 15

                Else
                    PO_ErrMsg = "発注データボディの読み込みに失敗しました。"

                End If

            Else

                '先頭の発注データNoを読込
                Dim keyBackup As Integer = CInt(ds.Tables(0).Rows(0)("Hd_HDATA_NO"))
                ' The count starts at 1 for the first row's order number and rises each time a
                ' later row has a different one. Example: rows with numbers 5, 5, 8, 8, 9 give 3.
                ' Reading Rows(0) here means a success status is expected to come with at least
                ' one row.
                PO_HDataNoCnt = 1
                For j As Integer = 0 To ds.Tables(0).Rows.Count - 1

                    With ds.Tables(0).Rows(j)

                        ' Initialize clears the previous row's values before the fields are
                        ' assigned again.
                        typHtuBd.Initialize()
                        typHtuBd.Hd_HDATA_NO = CInt(.Item("Hd_HDATA_NO"))
                        ' CStr, CInt and CDec throw on a database NULL, so a NULL in any of the
                        ' line columns not wrapped in ISNULL ends the read in the Catch with -255.
                        typHtuBd.Hd_HTU_NO = CStr(.Item("Hd_HTU_NO")).Trim
                        typHtuBd.Hd_CNTER = CInt(.Item("Hd_CNTER"))
                        typHtuBd.HMEI_SEQ = CInt(.Item("HMEI_SEQ"))
                        typHtuBd.LINE_NO = CInt(.Item("LINE_NO"))
                        typHtuBd.DENKU_CD = CStr(.Item("DENKU_CD")).Trim
                        typHtuBd.JDATA_NO = CInt(.Item("JDATA_NO"))
                        typHtuBd.JYU_NO = CStr(.Item("JYU_NO")).Trim
                        typHtuBd.JMEI_SEQ = CInt(.Item("JMEI_SEQ"))
                        ' JLINE_NO comes from the joined order-received line, not from the order
                        ' line itself.
                        typHtuBd.JLINE_NO = CInt(.Item("JLINE_NO"))
                        typHtuBd.NYUUKA_FL = CInt(.Item("NYUUKA_FL"))
                        typHtuBd.SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim
                        typHtuBd.HIN_CD = CStr(.Item("HIN_CD")).Trim
                        typHtuBd.HIN_NM1 = CStr(.Item("HIN_NM1")).Trim
                        typHtuBd.KIKAKU = CStr(.Item("KIKAKU")).Trim
                        typHtuBd.HIN_SYU_CD = CStr(.Item("HIN_SYU_CD")).Trim
                        typHtuBd.KOUSEIHIN_FL = CInt(.Item("KOUSEIHIN_FL"))
                        typHtuBd.KAZEI_CD = CStr(.Item("KAZEI_CD")).Trim
                        typHtuBd.ZEIRIT = CInt(.Item("ZEIRIT"))
                        typHtuBd.SUR = CDec(.Item("SUR"))
                        typHtuBd.TANI_NM = CStr(.Item("TANI_NM")).Trim
                        typHtuBd.TANKA = CDec(.Item("TANKA"))
                        typHtuBd.KIN = CDec(.Item("KIN"))
                        typHtuBd.ZEIOFF = CDec(.Item("ZEIOFF"))
                        typHtuBd.ZEI = CDec(.Item("ZEI"))
                        typHtuBd.IKKATUZEI = CDec(.Item("IKKATUZEI"))
                        typHtuBd.MEI_START_YMD = CStr(.Item("MEI_START_YMD")).Trim
                        typHtuBd.MEI_END_YMD = CStr(.Item("MEI_END_YMD")).Trim
                        typHtuBd.KIKAN = CStr(.Item("Bd_KIKAN")).Trim
                        typHtuBd.BIKOU = CStr(.Item("BIKOU")).Trim
                        typHtuBd.CHECK_MK = CInt(.Item("CHECK_MK"))
                        typHtuBd.DENKU_RM = CStr(.Item("DENKU_RM")).Trim
                        typHtuBd.SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim
                        typHtuBd.HIN_SYU_RM = CStr(.Item("HIN_SYU_RM")).Trim
                        typHtuBd.HIN_SYU_BNR = CInt(.Item("HIN_SYU_BNR"))
                        ' These three values are the per-line receipt aggregates computed in the
                        ' SELECT.
                        typHtuBd.NyuukaCnt = CInt(.Item("NyuukaCnt"))
                        typHtuBd.NyuukaSur = CDec(.Item("NyuukaSur"))
                        typHtuBd.NyuukaKin = CDec(.Item("NyuukaKin"))
                        typHtuBd.Hin_JIGYOU_CD = CStr(.Item("Hin_JIGYOU_CD")).Trim
                        typHtuBd.Hin_KAZEI_SIRCD = CStr(.Item("Hin_KAZEI_SIRCD")).Trim
                        typHtuBd.Hin_MESSON_TNK_NUKI = CDec(.Item("Hin_MESSON_TNK_NUKI"))
                        typHtuBd.Hin_MESSON_TNK_KOMI = CDec(.Item("Hin_MESSON_TNK_KOMI"))
                        typHtuBd.Hin_TANI_JUR = CDec(.Item("Hin_TANI_JUR"))
                        typHtuBd.Hin_ZAIKO_YOUHI = CInt(.Item("Hin_ZAIKO_YOUHI"))

                        ' The sort on HDATA_NO makes this single comparison with the last seen
                        ' number enough to count the distinct orders.
                        If (keyBackup <> typHtuBd.Hd_HDATA_NO) Then
                            '次の発注データNoを検出した場合、加算する
                            PO_HDataNoCnt += 1
                            keyBackup = typHtuBd.Hd_HDATA_NO
                        End If

                        ' Entries are appended in query order, so PO_BdLst is sorted by order
                        ' number and then by line number.
                        PO_BdLst.Add(typHtuBd)

                    End With

                Next j

                ' 0 is set only after every row has been converted and added.
                intRtn = 0

            End If

            Return intRtn

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this function, so the message ends with the module
            ' type and the function name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & "" & vbCrLf & vbCrLf _
                        & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod().Name

            ' No earlier step has set intRtn on the exception path, so the caller receives -255
            ' here.
            Return intRtn

        Finally
            ' Errors while disposing the DataSet are swallowed, so they cannot replace the result
            ' already being returned.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>HTUのHD情報をもとにSIRのHD1レコードデータに変換します。</summary>
    '''
    ''' <param name="PI_UriHd">   (INP)UriHd値</param>
    ''' <param name="PI_SirskRec">     (INP)SIRSKレコード</param>
    ''' <param name="PI_SihskRec">     (INP)SIHSKレコード</param>
    ''' <param name="PI_HtuHd">   (INP)HtuHd値</param>
    ''' <param name="PI_HDataNoCnt">  (INP)発注データNo登録数</param>
    ''' <param name="PI_SimeYmdChkArgs">   (INP)仕入締日変換TYPE</param>
    ''' <param name="PO_SirHd">  (OUT)SirHd値</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''
    ''' <returns>戻り値     0:成功、0以外:失敗</returns>
    '''
    Private Function MakeSirHd_from_HtuHd(
                                        ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd,
                                        ByVal PI_SirskRec As CLS_M42_Sirsk.gtypSirsk,
                                        ByVal PI_SihskRec As CLS_M42_Sirsk.gtypSirsk,
                                        ByRef PI_HtuHd As CLS_D21_Htu.gtypHtuHd,
                                        ByVal PI_HDataNoCnt As Integer,
                                        ByVal PI_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs,
                                        ByRef PO_SirHd As CLS_D31_Sir.gtypSirHd,
                                        ByRef PO_ErrMsg As String) As Integer
        '**********************************************************************************
        '   機能）HTUのHD情報をもとにSIRのHD1レコードデータに変換します。
        '   【引数】（入力) PI_UriHd      : UriHd値
        '           （入力) PI_SirskRec   : SIRSKレコード
        '           （入力) PI_SihskRec   : SIHSKレコード
        '           （入力) PI_HtuHd      : HtuHd値
        '           （入力) PI_HDataNoCnt : 発注データNo登録数
        '           （入力) PI_SimeYmdChkArgs : 仕入締日変換TYPE
        '           （出力) PO_SirHd      : SirHd値
        '           （出力) PO_ErrMsg     : エラーメッセージ
        '
        '   【戻り値】0   ：正常終了
        '             0以外：異常終了
        '**********************************************************************************
        Dim intRtn As Integer = -255


        Try
            PO_ErrMsg = ""

            '初期化
            PO_SirHd.Initialize()
            ' The company and slip date always come from the sales header PI_UriHd, whichever
            ' branch runs below.
            PO_SirHd.KAISYA_CD = PI_UriHd.KAISYA_CD

            '伝票日付
            PO_SirHd.DEN_YMD = PI_UriHd.DEN_YMD

            '決算期算出処理 
            Dim intCalcRtn As Integer = FK01.FK01_CalcKessanYmd(PO_SirHd.DEN_YMD, PO_SirHd.SETL_YMD)
            ' FK01_CalcKessanYmd writes the settlement date into SETL_YMD. A result of -100 gets
            ' the message about a date older than the earliest registered period, and any other
            ' nonzero result gets a general message. Exit Try then jumps to the Return with -255.
            If intCalcRtn <> 0 Then
                If intCalcRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を仕入日に入力することはできません。" & vbCrLf & _
                                "仕入日を含む決算期の販売年度情報の登録を行って下さい。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。"
                End If
                Exit Try
            End If


            '月次処理年月日算出
            FK01.FK01_CalcMonSimYmd(PO_SirHd.DEN_YMD, PO_SirHd.MON_SIMYMD)

            '税区分
            '仕入先マスターから仕入先情報を取得
            PO_SirHd.TAX_PROC_FL = PI_SirskRec.TAX_PROC_FL
            ' The tax flag is copied from the supplier record. It is defaulted to DenSoto only
            ' when the closing type is Tudo and the flag is 0; for other closing types a 0 stays.
            If (PI_SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Tudo) Then
                If (PO_SirHd.TAX_PROC_FL = 0) Then
                    '税区分未設定の場合は伝票課税
                    PO_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
                End If
            End If

            '現掛区分
            PO_SirHd.GENKAKE_FL = PI_SirskRec.GENKAKE_FL
            ' This check runs after the tax default above, so only a flag that is still 0 turns
            ' Cash into Kake. Example: a Tudo supplier with flag 0 and Cash becomes DenSoto and
            ' keeps Cash.
            If (PO_SirHd.TAX_PROC_FL = 0) Then
                '税区分が未設定の場合、現金は設定不可能な為、現掛区分を"掛け"に設定
                If (PO_SirHd.GENKAKE_FL = FKDef.genmGenKakeFl.Cash) Then
                    PO_SirHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                End If
            End If

            '仕入締日
            intCalcRtn = FK01.FK01_CalcSimeYmd(
                                    PO_SirHd.DEN_YMD,
                                    PI_SimeYmdChkArgs.SIME_TYPE,
                                    PI_SimeYmdChkArgs.SIME_YMD,
                                    PI_SimeYmdChkArgs.KET_MD,
                                    PO_SirHd.SIME_YMD)
            ' The closing date is computed from the slip date and the closing type, date and
            ' KET_MD settings. On success it is passed through Com06_DDto99. On failure the
            ' message is set and the function returns -255.
            If (intCalcRtn = 0) Then
                '締日を'01'～'99'に変換
                PO_SirHd.SIME_YMD = Com06.Com06_DDto99(PO_SirHd.SIME_YMD)
            Else
                PO_ErrMsg = "支払締日の算出に失敗しました。"
                Exit Try
            End If

            '計上区分
            PO_SirHd.KEIJO_FL = FKDef.genmKeijoFl.Mi

            ' A count above 1 means several orders are merged into one purchase; a count of 1, or
            ' of 0, takes the single-order branch.
            If (1 < PI_HDataNoCnt) Then
                '発注データが複数登録されている場合

                PO_SirHd.START_YMD = PI_UriHd.START_YMD
                PO_SirHd.HAIT_YMD = PI_UriHd.HAIT_YMD '年月日
                PO_SirHd.HAIT_TIME = PI_UriHd.HAIT_TIME '時間
                ' In the merged case both HAIT_KBN and HENK_KBN get the fixed "2000", while the
                ' single branch copies them from the order header.
                PO_SirHd.HAIT_KBN = "2000"

                PO_SirHd.END_YMD = PI_UriHd.END_YMD
                PO_SirHd.HENK_TIME = PI_UriHd.HENK_TIME '時間
                PO_SirHd.HENK_KBN = "2000"
                PO_SirHd.KIKAN = PI_UriHd.KIKAN

                ' The district comes from the supplier record, not from an order header, because
                ' several orders are merged.
                PO_SirHd.TIKU_CD = PI_SirskRec.TIKU_CD.Trim
                PO_SirHd.TIKU_NM = PI_SirskRec.TIKU_NM.Trim

                ' FK02_Search_Tiku fills FK02.gusrFK02_Tiku, which the next assignment reads, so
                ' the two must stay in this order. A negative result exits with -255 and an empty
                ' PO_ErrMsg.
                If FK02.FK02_Search_Tiku(PO_SirHd.TIKU_CD, False) < 0 Then
                    Exit Try
                End If

                PO_SirHd.M27_TAN_CD = FK02.gusrFK02_Tiku.TAN_CD.Trim

                'SIHSK_CD
                PO_SirHd.SIHSK_CD = PI_SihskRec.CD.Trim

                ' Both the supplier code and the payee code come from the master records passed
                ' in, not from the order header.
                PO_SirHd.SIRSK_CD = PI_SirskRec.CD.Trim

                PO_SirHd.GOTANTOU = ""

                '受注№
                PO_SirHd.JDATA_NO = PI_HtuHd.JDATA_NO
                PO_SirHd.JYU_NO = PI_HtuHd.JYU_NO
                ' CNTER_Jyu is set to -1 in both branches; the order keys are taken from the
                ' PI_HtuHd that was passed in.
                PO_SirHd.CNTER_Jyu = -1
                '発注データNo
                PO_SirHd.HDATA_NO = PI_HtuHd.HDATA_NO
                PO_SirHd.HTU_NO = PI_HtuHd.HTU_NO
                PO_SirHd.CNTER_Htu = PI_HtuHd.CNTER

                '担当者
                Dim strTanCd As String
                ' The staff member is the logged-in user when the input staff setting is Login,
                ' otherwise the supplier's sales staff code.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    'ログインユーザーの場合

                    'ログインユーザー
                    strTanCd = FK01.gstrInpMan

                Else
                    strTanCd = Trim(PI_SirskRec.EIG_TNT_CD)

                End If

                ' FK02_Search_Tanto fills FK02.gusrFK02_Tanto, whose fields are copied next. A
                ' negative result exits with -255 and no message.
                If FK02.FK02_Search_Tanto(strTanCd, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    Exit Try
                End If

                PO_SirHd.TAN_CD = FK02.gusrFK02_Tanto.TAN_CD
                PO_SirHd.TAN_RM = FK02.gusrFK02_Tanto.TAN_RM
                PO_SirHd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD
                PO_SirHd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD
                PO_SirHd.JIGYOU_RM = FK02.gusrFK02_Tanto.JIGYOU_RM

                ' The subject comes from the sales header, while the direct-delivery address
                ' fields still come from PI_HtuHd.
                PO_SirHd.KENMEI = PI_UriHd.KENMEI
                PO_SirHd.CHOKUSO_CD = PI_HtuHd.CHOKUSO_CD
                PO_SirHd.CHOKUSO_NM1 = PI_HtuHd.CHOKUSO_NM1
                PO_SirHd.CHOKUSO_NM2 = PI_HtuHd.CHOKUSO_NM2
                PO_SirHd.POST_NO = PI_HtuHd.POST_NO
                PO_SirHd.ADR1 = PI_HtuHd.ADR1
                PO_SirHd.ADR2 = PI_HtuHd.ADR2
                PO_SirHd.TELNO = PI_HtuHd.TELNO
                ' The summary fields and the memo are cleared in the merged case; the single
                ' branch copies them from the order header.
                PO_SirHd.TEKI_CD = ""       '摘用呼出CD
                PO_SirHd.TEKI_NM1 = ""       '摘用名
                PO_SirHd.TEKI_NM2 = ""       '摘用名
                PO_SirHd.MEMO = ""          '仕入伝票備考
                ' In the merged case the purchase is linked to the sales header's DATA_NO; the
                ' single branch stores 0.
                PO_SirHd.URI_DATA_NO = PI_UriHd.DATA_NO
                '販売№
                PO_SirHd.URI_CNTER = -1

            Else
                '発注データが単体の場合
                PO_SirHd.START_YMD = PI_HtuHd.START_YMD

                ' In the single-order case the dates, district, payee, supplier, staff and address
                ' all come straight from PI_HtuHd, with no master searches.
                PO_SirHd.HAIT_YMD = PI_HtuHd.HAIT_YMD '年月日
                PO_SirHd.HAIT_TIME = PI_HtuHd.HAIT_TIME '時間
                PO_SirHd.HAIT_KBN = PI_HtuHd.HAIT_KBN

                PO_SirHd.END_YMD = PI_HtuHd.END_YMD '年月日
                PO_SirHd.HENK_TIME = PI_HtuHd.HENK_TIME '時間
                PO_SirHd.HENK_KBN = PI_HtuHd.HENK_KBN
                PO_SirHd.KIKAN = PI_HtuHd.KIKAN '期間

                PO_SirHd.TIKU_CD = PI_HtuHd.TIKU_CD
                PO_SirHd.TIKU_NM = PI_HtuHd.TIKU_NM
                PO_SirHd.M27_TAN_CD = PI_HtuHd.M27_TAN_CD

                'SIHSK_CD
                PO_SirHd.SIHSK_CD = PI_HtuHd.SIHSK_CD

                PO_SirHd.SIRSK_CD = PI_HtuHd.SIRSK_CD
                PO_SirHd.GOTANTOU = PI_HtuHd.GOTANTOU

                '受注№
                PO_SirHd.JDATA_NO = PI_HtuHd.JDATA_NO
                PO_SirHd.JYU_NO = PI_HtuHd.JYU_NO
                PO_SirHd.CNTER_Jyu = -1
                '発注データNo
                PO_SirHd.HDATA_NO = PI_HtuHd.HDATA_NO
                PO_SirHd.HTU_NO = PI_HtuHd.HTU_NO
                PO_SirHd.CNTER_Htu = PI_HtuHd.CNTER

                ' The staff fields are copied from the order header, so no FK02_Search_Tanto call
                ' is made in this branch.
                PO_SirHd.TAN_CD = PI_HtuHd.TAN_CD
                PO_SirHd.TAN_RM = PI_HtuHd.TAN_RM
                PO_SirHd.BUKA_CD = PI_HtuHd.BUKA_CD
                PO_SirHd.JIGYOU_CD = PI_HtuHd.JIGYOU_CD
                PO_SirHd.JIGYOU_RM = PI_HtuHd.JIGYOU_RM

                PO_SirHd.KENMEI = PI_HtuHd.KENMEI
                PO_SirHd.CHOKUSO_CD = PI_HtuHd.CHOKUSO_CD
                PO_SirHd.CHOKUSO_NM1 = PI_HtuHd.CHOKUSO_NM1
                PO_SirHd.CHOKUSO_NM2 = PI_HtuHd.CHOKUSO_NM2
                PO_SirHd.POST_NO = PI_HtuHd.POST_NO
                PO_SirHd.ADR1 = PI_HtuHd.ADR1
                PO_SirHd.ADR2 = PI_HtuHd.ADR2
                PO_SirHd.TELNO = PI_HtuHd.TELNO
                PO_SirHd.TEKI_CD = PI_HtuHd.TEKI_CD       '摘用呼出CD
                PO_SirHd.TEKI_NM1 = PI_HtuHd.TEKI_NM1       '摘要名
                PO_SirHd.TEKI_NM2 = PI_HtuHd.TEKI_NM2       '摘要名
                PO_SirHd.MEMO = PI_HtuHd.MEMO          '仕入伝票備考
                PO_SirHd.URI_DATA_NO = 0
                '販売№
                PO_SirHd.URI_CNTER = -1

            End If


            'Checkﾌﾗｸﾞ
            PO_SirHd.CHECK_FL = 0
            '伝票№
            PO_SirHd.DEN_FL = 0
            '転送ﾌﾗｸﾞ
            PO_SirHd.TENSO_FL = FKDef.genmTensoFl.Mi
            '支払ﾌﾗｸﾞ
            PO_SirHd.SIH_FL = 0

            ' From here on every field is set the same way in both branches; KousinSiji marks the
            ' record as a new addition.
            PO_SirHd.INPMAN = FK01.gstrInpMan
            '更新指示
            PO_SirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            ' M42_TAN_CD is always the supplier's sales staff code, even when TAN_CD came from the
            ' logged-in user.
            PO_SirHd.M42_TAN_CD = PI_SirskRec.EIG_TNT_CD.Trim

            '仕入計算区分
            PO_SirHd.KNG_HSU_FL = PI_SirskRec.KNG_HSU_FL
            '取引課税区分
            PO_SirHd.TAX_HSU_FL = PI_SirskRec.TAX_HSU_FL

            ' CNTER_Sir is set to -1 like the other counters, and the supplier names are taken
            ' from the supplier record.
            PO_SirHd.CNTER_Sir = -1
            PO_SirHd.SIRSK_NM1 = PI_SirskRec.NM1.Trim
            PO_SirHd.SIRSK_NM2 = PI_SirskRec.NM2.Trim
            PO_SirHd.SIRSK_RM = PI_SirskRec.RM.Trim

            ' 0 is set only when every calculation and search above has succeeded.
            intRtn = 0

        Catch ex As Exception
            ' The exception message uses the same layout as the reader: the text, a blank line,
            ' then the declaring type and the function name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & "" & vbCrLf & vbCrLf _
                        & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod().Name

        End Try

        ' This is the only Return, so every Exit Try and the Catch end here with -255, and only a
        ' full run returns 0.
        Return intRtn

    End Function

End Module
