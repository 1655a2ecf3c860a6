Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

#Region "メンバー変数の定義"

#End Region

    '発注履歴明細データ読込み(Table:DR22_HTU_BD_LOG)
    Private Function Read_DR22_HTU_BD_LOG(ByRef P_OneHd As OrderHeader, ByRef PO_ErrMsg As String) As Integer
        Const Stp_SELECT_1 As String = "SELECT "
        Const Stp_SELECT_10 As String = " HBL.*, "
        ' 0 means the line is not linked to an order-received line.
        Const Stp_SELECT_11 As String = " ISNULL(JB.LINE_NO, 0) AS JLINE_NO, "
        Const Stp_SELECT_12 As String = " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "
        Const Stp_SELECT_13 As String = " ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, "
        Const Stp_SELECT_14 As String = " ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, "
        ' When the line has no matching product-kind row, the class falls back to Sonota, so that
        ' line's amount is counted in Hanbai_Sum below.
        Dim Stp_SELECT_15 As String = " ISNULL(HS.HIN_SYU_BNR, " & genmHinSyuBnr.Sonota & ") AS HIN_SYU_BNR, "
        ' A missing item row gives 0 here, so that line adds nothing to Jur_Sum.
        Const Stp_SELECT_16 As String = " ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, "
        Const Stp_SELECT_17 As String = " ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM "
        Const Stp_FROM_1 As String = "FROM "
        Const Stp_FROM_10 As String = " DR22_HTU_BD_LOG AS HBL "
        Const Stp_FROM_20 As String = " LEFT JOIN D07_JYU_BD AS JB ON "
        Const Stp_FROM_21 As String = "   JB.JDATA_NO = HBL.JDATA_NO AND "
        Const Stp_FROM_22 As String = "   JB.JMEI_SEQ = HBL.JMEI_SEQ AND "
        Dim Stp_FROM_23 As String = "   JB.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_30 As String = " LEFT JOIN C06_DENKU AS DK ON "
        Const Stp_FROM_31 As String = "   DK.DENKU_CD = HBL.DENKU_CD AND "
        Dim Stp_FROM_32 As String = "   DK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_40 As String = " LEFT JOIN M50_SOUKO AS SK ON "
        Const Stp_FROM_41 As String = "   SK.SOUKO_CD = HBL.SOUKO_CD AND "
        Dim Stp_FROM_42 As String = "   SK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_50 As String = " LEFT JOIN M62_HIN_SYU AS HS ON "
        Const Stp_FROM_51 As String = "   HS.HIN_SYU_CD = HBL.HIN_SYU_CD AND "
        Dim Stp_FROM_52 As String = "   HS.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_60 As String = " LEFT JOIN M52_HIN AS HN ON "
        Const Stp_FROM_61 As String = "   HN.HIN_CD = HBL.HIN_CD AND "
        Dim Stp_FROM_62 As String = "   HN.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_70 As String = " LEFT JOIN M01_KAZEI_HD AS KH ON "
        ' The tax-class join has no company condition, unlike the other joins.
        Const Stp_FROM_71 As String = "  (HBL.KAZEI_CD = KH.KAZEI) "
        Const Stp_WHERE_1 As String = "WHERE "
        Const Stp_WHERE_10 As String = " HBL.HDATA_NO = "
        Const Stp_WHERE_11 As String = " HBL.MNT_YMD = '"
        Const Stp_WHERE_12 As String = " HBL.KAISYA_CD = '"
        Const Stp_ORDERBY_1 As String = "ORDER BY "
        Const Stp_ORDERBY_10 As String = " HBL.LINE_NO "
        ' Return codes: 0 on success, 15 when the read reports Inv, and -255 on any other failure
        ' or exception.
        Dim Rtn As Integer = -255
        Dim ErrStatus As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder()
        Dim objDs As DataSet = Nothing
        Dim OneBd As DetailRecord = Nothing

        Try
            PO_ErrMsg = ""

            '発注履歴明細データ読込み(Table:DR22_HTU_BD_LOG)
            strSQL.Length = 0
            ' Each fragment goes on its own line, so the spaces inside the fragments are what keep
            ' keywords and names apart.
            strSQL.AppendLine(Stp_SELECT_1)
            strSQL.AppendLine(Stp_SELECT_10)
            strSQL.AppendLine(Stp_SELECT_11)
            strSQL.AppendLine(Stp_SELECT_12)
            strSQL.AppendLine(Stp_SELECT_13)
            strSQL.AppendLine(Stp_SELECT_14)
            strSQL.AppendLine(Stp_SELECT_15)
            strSQL.AppendLine(Stp_SELECT_16)
            strSQL.AppendLine(Stp_SELECT_17)
            strSQL.AppendLine(Stp_FROM_1)
            strSQL.AppendLine(Stp_FROM_10)
            strSQL.AppendLine(Stp_FROM_20)
            strSQL.AppendLine(Stp_FROM_21)
            strSQL.AppendLine(Stp_FROM_22)
            strSQL.AppendLine(Stp_FROM_23)
            strSQL.AppendLine(Stp_FROM_30)
            strSQL.AppendLine(Stp_FROM_31)
            strSQL.AppendLine(Stp_FROM_32)
            strSQL.AppendLine(Stp_FROM_40)
            strSQL.AppendLine(Stp_FROM_41)
            strSQL.AppendLine(Stp_FROM_42)
            strSQL.AppendLine(Stp_FROM_50)
            strSQL.AppendLine(Stp_FROM_51)
            strSQL.AppendLine(Stp_FROM_52)
            strSQL.AppendLine(Stp_FROM_60)
            strSQL.AppendLine(Stp_FROM_61)
            strSQL.AppendLine(Stp_FROM_62)
            strSQL.AppendLine(Stp_FROM_70)
            strSQL.AppendLine(Stp_FROM_71)
            strSQL.AppendLine(Stp_WHERE_1)
            strSQL.AppendLine(Stp_WHERE_10 & P_OneHd.HDATA_NO & " AND ")
            ' Only log lines stamped with the header's own maintenance date are read, so each
            ' history header gets the lines of its own snapshot.
            strSQL.AppendLine(Stp_WHERE_11 & P_OneHd.MNT_YMD & "' AND ")
            ' This filters on the header's company code, not gstrKaiCd as the joins do.
            strSQL.AppendLine(Stp_WHERE_12 & P_OneHd.KAISYA_CD & "' ")
            strSQL.AppendLine(Stp_ORDERBY_1)
            strSQL.AppendLine(Stp_ORDERBY_10)
            objDs = New DataSet
            ErrStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")

            If ErrStatus <> Com01Def.Com01Err.Ok Then
                '一覧表示レコードなし
                If ErrStatus = Com01Def.Com01Err.Inv Then
                    ' Inv returns 15 with an empty message. Other failures keep -255 and set the
                    ' message.
                    Rtn = 15 : Exit Try
                End If

                PO_ErrMsg = "発注履歴データボディの読み込みに失敗しました。"
                Exit Try
            End If

            '発注データボディデータ取得
            For dSet_Idx = 0 To objDs.Tables(0).Rows.Count - 1
                ' Rows at or past gunyTAX_LAST_LINE_NO hold lump-sum tax only. They add to
                ' IKKATUZEI_Sum and nothing else, and they are never put into Bd, so detail totals
                ' and the line list cover ordinary lines only.
                If CInt(objDs.Tables(0).Rows(dSet_Idx)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    '一括税の行の場合
                    '   -金額となるので"ADD"(足す)が必要
                    P_OneHd.IKKATUZEI_Sum += CDec(objDs.Tables(0).Rows(dSet_Idx)("IKKATUZEI"))
                    Continue For
                End If

                '各合計計算
                SetToStructBd(objDs.Tables(0).Rows(dSet_Idx), OneBd)
                ' Totals are added onto the header's existing values and are never reset here. The
                ' header must start with zero sums, and reading the same header twice doubles
                ' every total.
                P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF              '消費税抜合計
                P_OneHd.ZEI_Sum += OneBd.ZEI                    '消費税額合計
                P_OneHd.KIN_Sum += OneBd.KIN                    '合計金額積上げ
                If OneBd.DENKU_CD <> "012" AndAlso OneBd.DENKU_CD <> "013" AndAlso
                    OneBd.DENKU_CD <> "022" AndAlso OneBd.DENKU_CD <> "023" AndAlso
                    OneBd.DENKU_CD <> "032" AndAlso OneBd.DENKU_CD <> "033" Then
                    ' The quantity total skips slip kinds 012, 013, 022, 023, 032 and 033. Each
                    ' other line adds unit quantity times count, for example 12 x 3 = 36.
                    P_OneHd.Jur_Sum += OneBd.Hin_TANI_JUR * OneBd.SUR
                End If

                '売上集計区分ごとに額の積上げ
                Select Case OneBd.HIN_SYU_BNR
                    ' Every ordinary line lands in exactly one of these three sums, so Hanbai_Sum
                    ' + Rental_Sum + Other_Sum equals KIN_Sum.
                    Case genmHinSyuBnr.Sonota : P_OneHd.Hanbai_Sum += OneBd.KIN         '販売集計
                    Case genmHinSyuBnr.Rent_Ikkatu : P_OneHd.Rental_Sum += OneBd.KIN    'レンタル集計
                    Case Else : P_OneHd.Other_Sum += OneBd.KIN                          '売上集計区分に属さない発注金額積上げ
                End Select

                'レコードセット（Bd）
                P_OneHd.Bd.Add(OneBd)
            Next

            '発注伝票に表示する消費税額のセット
            Select Case P_OneHd.TAX_PROC_FL
                ' ZEI_Denpyo must be set before GokeiKin below, because the grand total reads it.
                Case genmTaxProcFl.DenUtiKomi _
                    , genmTaxProcFl.DenMeisaiSoto _
                    , genmTaxProcFl.DenMeisaiUchi
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                Case Else
                    P_OneHd.ZEI_Denpyo = 0

            End Select
            '合計金額セット
            '（消費税外税の場合に消費税額の加算が必要）
            Select Case P_OneHd.TAX_PROC_FL
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    ' For example, with DenMeisaiSoto, KIN_Sum 10000 and ZEI_Sum 1000, the total
                    ' is 11000. With DenMeisaiUchi the same figures give 10000, while ZEI_Denpyo
                    ' still shows 1000.
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum
            End Select

            'リターン値セット
            Rtn = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this function and
            ' its class.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod.Name

        Finally
            ' A failure while disposing is swallowed so it cannot replace the return code or
            ' message already set.
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose() : objDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return Rtn
    End Function

    '発注ヘッダデータ読込み(Table:D21_HTU_HD)
    '   -読み込んだ発注ヘッダに紐づく発注ボディデータの読み込み
    Private Function Read_D21_HTU_HD(PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const Stp_SELECT_1 As String = "SELECT "
        Const Stp_SELECT_10 As String = " HH.*, "
        ' Headers read from D21_HTU_HD are marked as not coming from the history log.
        Const Stp_SELECT_11 As String = " 0 AS LOG_FL, " '履歴初期値設定
        Const Stp_SELECT_12 As String = " ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, "
        Const Stp_SELECT_13 As String = " ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, "
        Const Stp_SELECT_14 As String = " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        Const Stp_SELECT_15 As String = " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        Const Stp_SELECT_16 As String = " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        Const Stp_SELECT_17 As String = " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM "
        Const Stp_FROM_1 As String = "FROM "
        Const Stp_FROM_10 As String = " D21_HTU_HD AS HH "
        Const Stp_FROM_20 As String = " LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON "
        Dim Stp_FROM_21 As String = "   HAIHEN_1.HAIHEN_FL = " & genmHaihenFl.HTU_HDenpyoKbn & " AND "
        Const Stp_FROM_22 As String = "   HAIHEN_1.HAIHEN_CD = HH.HAIT_KBN AND "
        Dim Stp_FROM_23 As String = "   HAIHEN_1.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_30 As String = " LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON "
        Dim Stp_FROM_31 As String = "   HAIHEN_2.HAIHEN_FL = " & genmHaihenFl.HTU_KikakuKbn & " AND "
        Const Stp_FROM_32 As String = "   HAIHEN_2.HAIHEN_CD = HH.HENK_KBN AND "
        Dim Stp_FROM_33 As String = "   HAIHEN_2.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_40 As String = " LEFT JOIN M27_TIKU AS TI ON "
        Const Stp_FROM_41 As String = "   TI.TIKU_CD = HH.TIKU_CD AND "
        Dim Stp_FROM_42 As String = "   TI.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_50 As String = " LEFT JOIN M29_TANTO AS TN ON "
        Const Stp_FROM_51 As String = "   TN.TAN_CD = HH.TAN_CD AND "
        Dim Stp_FROM_52 As String = "   TN.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_60 As String = " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        Const Stp_FROM_61 As String = "   JG.JIGYOU_CD = HH.JIGYOU_CD AND "
        Dim Stp_FROM_62 As String = "   JG.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_70 As String = " LEFT JOIN M29_TANTO AS TN2 ON "
        Const Stp_FROM_71 As String = "   TN2.TAN_CD = HH.INPMAN AND "
        Dim Stp_FROM_72 As String = "   TN2.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_WHERE_1 As String = "WHERE "
        Const Stp_WHERE_10 As String = " HH.HDATA_NO = "
        Const Stp_WHERE_11 As String = " HH.KAISYA_CD = '"
        ' Return codes: 0 on success, 15 when the header read reports Inv, and -255 on any other
        ' failure, including a failed body read.
        Dim Rtn As Integer = -255, ErrStatus As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder()
        Dim objDs As DataSet = Nothing
        Dim OneHd As OrderHeader = Nothing

        Try
            'メッセージ
            PO_ErrMsg = ""

            '発注データヘッダの取得
            strSQL.Length = 0
            strSQL.AppendLine(Stp_SELECT_1)
            strSQL.AppendLine(Stp_SELECT_10)
            strSQL.AppendLine(Stp_SELECT_11)
            strSQL.AppendLine(Stp_SELECT_12)
            strSQL.AppendLine(Stp_SELECT_13)
            strSQL.AppendLine(Stp_SELECT_14)
            strSQL.AppendLine(Stp_SELECT_15)
            strSQL.AppendLine(Stp_SELECT_16)
            strSQL.AppendLine(Stp_SELECT_17)
            strSQL.AppendLine(Stp_FROM_1)
            strSQL.AppendLine(Stp_FROM_10)
            strSQL.AppendLine(Stp_FROM_20)
            strSQL.AppendLine(Stp_FROM_21)
            strSQL.AppendLine(Stp_FROM_22)
            strSQL.AppendLine(Stp_FROM_23)
            strSQL.AppendLine(Stp_FROM_30)
            strSQL.AppendLine(Stp_FROM_31)
            strSQL.AppendLine(Stp_FROM_32)
            strSQL.AppendLine(Stp_FROM_33)
            strSQL.AppendLine(Stp_FROM_40)
            strSQL.AppendLine(Stp_FROM_41)
            strSQL.AppendLine(Stp_FROM_42)
            strSQL.AppendLine(Stp_FROM_50)
            strSQL.AppendLine(Stp_FROM_51)
            strSQL.AppendLine(Stp_FROM_52)
            strSQL.AppendLine(Stp_FROM_60)
            strSQL.AppendLine(Stp_FROM_61)
            strSQL.AppendLine(Stp_FROM_62)
            strSQL.AppendLine(Stp_FROM_70)
            strSQL.AppendLine(Stp_FROM_71)
            strSQL.AppendLine(Stp_FROM_72)
            strSQL.AppendLine(Stp_WHERE_1)
            strSQL.AppendLine(Stp_WHERE_10 & PI_HDataNo & " AND ")
            strSQL.AppendLine(Stp_WHERE_11 & gstrKaiCd & "' ")
            objDs = New DataSet
            ErrStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")

            If ErrStatus <> Com01Def.Com01Err.Ok Then
                '読込対象データなし
                If ErrStatus = Com01Def.Com01Err.Inv Then
                    ' Inv returns 15 and nothing is added to m_Rireki.
                    Rtn = 15 : Exit Try
                End If

                PO_ErrMsg = "発注データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first returned row is used as the header.
            SetToStructHd(objDs.Tables(0).Rows(0), OneHd)

            '発注ボディデータ取得
            If Read_D22_HTU_BD(OneHd, PO_ErrMsg) < 0 Then Exit Try

            '発注履歴としてセット
            m_Rireki.Add(OneHd)

            ' A body read that returns 15 is not below zero, so the header is still kept in
            ' m_Rireki with its totals unchanged. A body failure leaves -255, and the body's
            ' message is passed up.
            Rtn = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this function and
            ' its class.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod.Name

        Finally
            ' A failure while disposing is swallowed so it cannot replace the return code or
            ' message already set.
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose() : objDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return Rtn
    End Function

    '発注明細データ読込み(Table:D22_HTU_BD)
    Private Function Read_D22_HTU_BD(ByRef P_OneHd As OrderHeader, ByRef PO_ErrMsg As String) As Integer
        Const Stp_SELECT_1 As String = "SELECT "
        Const Stp_SELECT_10 As String = " HB.*, "
        Const Stp_SELECT_11 As String = " ISNULL(JB.LINE_NO, 0) AS JLINE_NO, "
        Const Stp_SELECT_12 As String = " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "
        Const Stp_SELECT_13 As String = " ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, "
        Const Stp_SELECT_14 As String = " ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, "
        ' When the line has no matching product-kind row, the class falls back to Sonota, so that
        ' line's amount is counted in Hanbai_Sum below.
        Dim Stp_SELECT_15 As String = " ISNULL(HS.HIN_SYU_BNR, " & genmHinSyuBnr.Sonota & ") AS HIN_SYU_BNR, "
        Const Stp_SELECT_16 As String = " ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, "
        Const Stp_SELECT_17 As String = " ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM "
        Const Stp_FROM_1 As String = "FROM "
        Const Stp_FROM_10 As String = " D22_HTU_BD AS HB "
        Const Stp_FROM_20 As String = " LEFT JOIN D07_JYU_BD AS JB ON "
        Const Stp_FROM_21 As String = "   JB.JDATA_NO = HB.JDATA_NO AND "
        Const Stp_FROM_22 As String = "   JB.JMEI_SEQ = HB.JMEI_SEQ AND "
        Dim Stp_FROM_23 As String = "   JB.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_30 As String = " LEFT JOIN C06_DENKU AS DK ON "
        Const Stp_FROM_31 As String = "   DK.DENKU_CD = HB.DENKU_CD AND "
        Dim Stp_FROM_32 As String = "   DK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_40 As String = " LEFT JOIN M50_SOUKO AS SK ON "
        Const Stp_FROM_41 As String = "   SK.SOUKO_CD = HB.SOUKO_CD AND "
        Dim Stp_FROM_42 As String = "   SK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_50 As String = " LEFT JOIN M62_HIN_SYU AS HS ON "
        Const Stp_FROM_51 As String = "   HS.HIN_SYU_CD = HB.HIN_SYU_CD AND "
        Dim Stp_FROM_52 As String = "   HS.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_60 As String = " LEFT JOIN M52_HIN AS HN ON "
        Const Stp_FROM_61 As String = "   HN.HIN_CD = HB.HIN_CD AND "
        Dim Stp_FROM_62 As String = "   HN.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_70 As String = " LEFT JOIN M01_KAZEI_HD AS KH ON "
        Const Stp_FROM_71 As String = "  (HB.KAZEI_CD = KH.KAZEI) "
        Const Stp_WHERE_1 As String = "WHERE "
        Const Stp_WHERE_10 As String = " HB.HDATA_NO = "
        Const Stp_WHERE_11 As String = " HB.KAISYA_CD = '"
        Const Stp_ORDERBY_1 As String = "ORDER BY "
        Const Stp_ORDERBY_10 As String = " HB.LINE_NO "
        Dim Rtn As Integer = -255
        Dim ErrStatus As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder()
        Dim objDs As DataSet = Nothing
        Dim OneBd As DetailRecord = Nothing

        Try
            PO_ErrMsg = ""

            '発注明細データ読込み(Table:D22_HTU_BD)
            strSQL.Length = 0
            strSQL.AppendLine(Stp_SELECT_1)
            strSQL.AppendLine(Stp_SELECT_10)
            strSQL.AppendLine(Stp_SELECT_11)
            strSQL.AppendLine(Stp_SELECT_12)
            strSQL.AppendLine(Stp_SELECT_13)
            strSQL.AppendLine(Stp_SELECT_14)
            strSQL.AppendLine(Stp_SELECT_15)
            strSQL.AppendLine(Stp_SELECT_16)
            strSQL.AppendLine(Stp_SELECT_17)
            strSQL.AppendLine(Stp_FROM_1)
            strSQL.AppendLine(Stp_FROM_10)
            strSQL.AppendLine(Stp_FROM_20)
            strSQL.AppendLine(Stp_FROM_21)
            strSQL.AppendLine(Stp_FROM_22)
            strSQL.AppendLine(Stp_FROM_23)
            strSQL.AppendLine(Stp_FROM_30)
            strSQL.AppendLine(Stp_FROM_31)
            strSQL.AppendLine(Stp_FROM_32)
            strSQL.AppendLine(Stp_FROM_40)
            strSQL.AppendLine(Stp_FROM_41)
            strSQL.AppendLine(Stp_FROM_42)
            strSQL.AppendLine(Stp_FROM_50)
            strSQL.AppendLine(Stp_FROM_51)
            strSQL.AppendLine(Stp_FROM_52)
            strSQL.AppendLine(Stp_FROM_60)
            strSQL.AppendLine(Stp_FROM_61)
            strSQL.AppendLine(Stp_FROM_62)
            strSQL.AppendLine(Stp_FROM_70)
            strSQL.AppendLine(Stp_FROM_71)
            strSQL.AppendLine(Stp_WHERE_1)
            strSQL.AppendLine(Stp_WHERE_10 & P_OneHd.HDATA_NO & " AND ")
            strSQL.AppendLine(Stp_WHERE_11 & P_OneHd.KAISYA_CD & "' ")
            strSQL.AppendLine(Stp_ORDERBY_1)
            strSQL.AppendLine(Stp_ORDERBY_10)
            objDs = New DataSet
            ErrStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")

            If ErrStatus <> Com01Def.Com01Err.Ok Then
                '一覧表示レコードなし
                If ErrStatus = Com01Def.Com01Err.Inv Then
                    ' Inv returns 15 with an empty message. Other failures keep -255 and set the
                    ' message.
                    Rtn = 15 : Exit Try
                End If

                PO_ErrMsg = "発注データボディの読み込みに失敗しました。"
                Exit Try
            End If

            '発注データボディデータ取得
            For dSet_Idx = 0 To objDs.Tables(0).Rows.Count - 1
                ' Rows at or past gunyTAX_LAST_LINE_NO hold lump-sum tax only. They add to
                ' IKKATUZEI_Sum and nothing else, and they are never put into Bd.
                If CInt(objDs.Tables(0).Rows(dSet_Idx)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    '一括税の行の場合
                    '   -金額となるので"ADD"(足す)が必要
                    P_OneHd.IKKATUZEI_Sum += CDec(objDs.Tables(0).Rows(dSet_Idx)("IKKATUZEI"))
                    Continue For
                End If

                '各合計計算
                SetToStructBd(objDs.Tables(0).Rows(dSet_Idx), OneBd)
                ' Totals are added onto the header's existing values and are never reset here. The
                ' header must start with zero sums, and reading the same header twice doubles
                ' every total.
                P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF              '消費税抜合計
                P_OneHd.ZEI_Sum += OneBd.ZEI                    '消費税額合計
                P_OneHd.KIN_Sum += OneBd.KIN                    '合計金額積上げ
                If OneBd.DENKU_CD <> "012" AndAlso OneBd.DENKU_CD <> "013" AndAlso
                    OneBd.DENKU_CD <> "022" AndAlso OneBd.DENKU_CD <> "023" AndAlso
                    OneBd.DENKU_CD <> "032" AndAlso OneBd.DENKU_CD <> "033" Then
                    ' The quantity total skips slip kinds 012, 013, 022, 023, 032 and 033. Each
                    ' other line adds unit quantity times count, for example 12 x 3 = 36.
                    P_OneHd.Jur_Sum += OneBd.Hin_TANI_JUR * OneBd.SUR
                End If

                '売上集計区分ごとに額の積上げ
                Select Case OneBd.HIN_SYU_BNR
                    ' Every ordinary line lands in exactly one of these three sums, so Hanbai_Sum
                    ' + Rental_Sum + Other_Sum equals KIN_Sum.
                    Case genmHinSyuBnr.Sonota : P_OneHd.Hanbai_Sum += OneBd.KIN         '販売集計
                    Case genmHinSyuBnr.Rent_Ikkatu : P_OneHd.Rental_Sum += OneBd.KIN    'レンタル集計
                    Case Else : P_OneHd.Other_Sum += OneBd.KIN                          '売上集計区分に属さない発注金額積上げ
                End Select

                'レコードセット（Bd）
                P_OneHd.Bd.Add(OneBd)
            Next

            '発注伝票に表示する消費税額のセット
            Select Case P_OneHd.TAX_PROC_FL
                ' ZEI_Denpyo must be set before GokeiKin below, because the grand total reads it.
                Case genmTaxProcFl.DenUtiKomi _
                    , genmTaxProcFl.DenMeisaiSoto _
                    , genmTaxProcFl.DenMeisaiUchi
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                Case Else
                    P_OneHd.ZEI_Denpyo = 0

            End Select
            '合計金額セット
            '（消費税外税の場合に消費税額の加算が必要）
            Select Case P_OneHd.TAX_PROC_FL
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    ' For example, with DenMeisaiSoto, KIN_Sum 10000 and ZEI_Sum 1000, the total
                    ' is 11000. With DenMeisaiUchi the same figures give 10000, while ZEI_Denpyo
                    ' still shows 1000.
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum
            End Select

            'リターン値セット
            Rtn = 0
            Exit Try

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod.Name

        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose() : objDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return Rtn
    End Function

End Class
