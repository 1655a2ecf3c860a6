Imports FKCOM
Imports FKCOM.Util
Imports FKCOM.Util.Com06
Imports FKCOM.Util.Com10

Partial Module MDL_F21_001

    ''' <summary>
    ''' Its numeric value is concatenated into the YSM.TENKI_KBN condition of both purchase-work
    ''' inserts, so whatever it holds when an insert runs decides which C81_YAYOI mapping rows
    ''' apply. If it holds a value that no mapping row carries, the insert adds nothing and still
    ''' reports success.
    ''' </summary>
    Public g_nSirTenkiKbn As genmTenkiKbn     '仕入転記対象
    ''' <summary>
    ''' Read in this module only by the payment-work insert, where it plays the same role against
    ''' C81_YAYOI.TENKI_KBN as the purchase setting does for the purchase inserts.
    ''' </summary>
    Public g_nShaTenkiKbn As genmTenkiKbn     '社内預貯金振替転記対象
    '---------------------------------------------------------------------------------------
    ' 関数名    : Insert_WF21_SIWAKE_SIR_Kuro
    ' 機能      : ワークテーブル（WF21_SIWAKE_SIR）に追加（黒伝）
    ' 返り値    : 0 : 正常
    '           : 0以外 : エラー
    ' 引き数    : ByRef PO_ErrMsg As String : エラーメッセージ(O)
    '---------------------------------------------------------------------------------------
    Private Function Insert_WF21_SIWAKE_SIR_Kuro(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the insert completes, so every early exit and every caught exception
        ' returns non-zero to the caller.
        Insert_WF21_SIWAKE_SIR_Kuro = -255

        ' Builds a single INSERT ... SELECT that copies every qualifying current purchase body
        ' line, joined to its header, into WF21_SIWAKE_SIR. The whole run's rows are added by one
        ' statement, with DATA_KBN and LOG_FL written as 0. A line is kept only when its slip
        ' type, C81_YAYOI mapping row, supplier row and department row all exist. This is because
        ' those are inner joins. The product table is the only optional join.
        Try
            PO_ErrMsg = ""  'エラーなし

            Dim SQL As String

            SQL = ""
            ' INSERT ... SELECT pairs columns by position, not by name. This column list and the
            ' SELECT list below must stay in the same order and count, or values land in the wrong
            ' columns or the statement fails.
            SQL = SQL & "INSERT INTO WF21_SIWAKE_SIR ("
            SQL = SQL & " DATA_KBN, "
            SQL = SQL & " DATA_NO, "
            SQL = SQL & " MEI_SEQ,"
            SQL = SQL & " LINE_NO, "
            SQL = SQL & " DEN_YMD, "
            SQL = SQL & " DEN_NO, "
            SQL = SQL & " SIRSK_CD, "
            SQL = SQL & " TAX_PROC_FL, "
            SQL = SQL & " M42_YAYOI_HJO, "
            SQL = SQL & " M28_YAYOI_BMN, "
            SQL = SQL & " TEKI_NM1, "
            SQL = SQL & " TEKI_NM2, "
            SQL = SQL & " KEIJO_FL, "
            SQL = SQL & " TENSO_FL, "
            SQL = SQL & " LOG_FL, "
            SQL = SQL & " MNT_YMD, "
            SQL = SQL & " DENKU_CD, "
            SQL = SQL & " DENKU_RM, "
            SQL = SQL & " ZEIDEN_FL, "
            SQL = SQL & " GENKAKE_FL, "
            SQL = SQL & " SUR_FUGO, "
            SQL = SQL & " TANKA_FUGO, "
            SQL = SQL & " KNG_FUGO, "
            SQL = SQL & " M52_KARI_KMK, "
            SQL = SQL & " M52_KARI_HJO_FL, "
            SQL = SQL & " M52_KARI_HJO, "
            SQL = SQL & " KAZEI_CD, "
            SQL = SQL & " ZEIRIT, "
            SQL = SQL & " KIN, "
            SQL = SQL & " ZEIOFF, "
            SQL = SQL & " ZEI, "
            SQL = SQL & " IKKATUZEI,"
            SQL = SQL & " KARI_KMK, "
            SQL = SQL & " KASI_KMK "
            SQL = SQL & ") "
            SQL = SQL & "SELECT "
            ' The kind is written as a literal, so every row this statement adds carries the same
            ' DATA_KBN regardless of the source slip.
            SQL = SQL & " " & 0 & " AS DATA_KBN, "
            SQL = SQL & " SH.DATA_NO, "
            SQL = SQL & " SB.MEI_SEQ,"
            SQL = SQL & " SB.LINE_NO, "
            SQL = SQL & " SH.DEN_YMD, "
            SQL = SQL & " SH.DEN_NO, "
            SQL = SQL & " SH.SIRSK_CD, "
            SQL = SQL & " SH.TAX_PROC_FL, "
            SQL = SQL & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            SQL = SQL & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            SQL = SQL & " SH.TEKI_NM1, "
            SQL = SQL & " SH.TEKI_NM2, "
            SQL = SQL & " SH.KEIJO_FL, "
            SQL = SQL & " SH.TENSO_FL, "
            SQL = SQL & " " & 0 & " AS LOG_FL, "        'ログなし
            SQL = SQL & " SH.MNT_YMD, "
            SQL = SQL & " SB.DENKU_CD, "
            SQL = SQL & " DK.DENKU_RM, "
            SQL = SQL & " DK.ZEIDEN_FL, "
            SQL = SQL & " DK.GENKAKE_FL, "
            SQL = SQL & " DK.SUR_FUGO, "
            SQL = SQL & " DK.TANKA_FUGO, "
            SQL = SQL & " DK.KNG_FUGO, "
            '現金出納伝票（売上入金） 
            SQL = SQL & " (CASE SB.DENKU_CD "
            ' For lines of slip type '114' the three M52 columns take the product's values, and
            ' other types get '', 0 and ''. Because the product join is a LEFT JOIN, a '114' line
            ' whose HIN_CD has no product row gets NULL in all three columns rather than those
            ' defaults.
            SQL = SQL & "   WHEN '114' THEN HN.YAYOI_KARI_KMK "
            SQL = SQL & "   ELSE '' "
            SQL = SQL & "  END) AS M52_KARI_KMK, "      '仮受金コード
            SQL = SQL & " (CASE SB.DENKU_CD "
            SQL = SQL & "   WHEN '114' THEN HN.YAYOI_KARI_HJO_FL "
            SQL = SQL & "   ELSE 0 "
            SQL = SQL & "  END) AS M52_KARI_HJO_FL, "     '仮受金補助フラグ
            SQL = SQL & " (CASE SB.DENKU_CD "
            SQL = SQL & "   WHEN '114' THEN HN.YAYOI_KARI_HJO "
            SQL = SQL & "   ELSE '' "
            SQL = SQL & "  END) AS M52_KARI_HJO, "     '仮受金補助コード
            SQL = SQL & " SB.KAZEI_CD, "
            SQL = SQL & " SB.ZEIRIT, "
            SQL = SQL & " SB.KIN, "
            SQL = SQL & " SB.ZEIOFF, "
            SQL = SQL & " SB.ZEI, "
            ' The lump-sum tax comes from a different body column for '995' and '997'. Every other
            ' type uses IKKATUZEI.
            SQL = SQL & " (CASE SB.DENKU_CD "
            SQL = SQL & "   WHEN '995' THEN SB.KAIK_IKKATUZEI "      '貸倒損失額
            SQL = SQL & "   WHEN '997' THEN SB.MIHA_IKKATUZEI "      '貸倒引当金額
            SQL = SQL & "   ELSE SB.IKKATUZEI "
            SQL = SQL & "  END) AS IKKATUZEI, "
            ' Both account codes are copied straight from the mapping row. The payment insert, by
            ' contrast, can switch them by account type.
            SQL = SQL & " YSM.KARI_KMK, "
            SQL = SQL & " YSM.KASI_KMK "
            SQL = SQL & "FROM "
            SQL = SQL & " D31_SIR_HD AS SH "
            ' The inner join on company and DATA_NO gives one output row per body line. A header
            ' with no body lines contributes nothing.
            SQL = SQL & " INNER JOIN D32_SIR_BD AS SB ON "
            SQL = SQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            SQL = SQL & "   SH.DATA_NO = SB.DATA_NO) "
            SQL = SQL & " INNER JOIN C06_DENKU AS DK ON "
            SQL = SQL & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            SQL = SQL & "   SB.DENKU_CD = DK.DENKU_CD) "
            '仮受金の仕訳コード取得
            SQL = SQL & " LEFT JOIN M52_HIN AS HN ON "
            SQL = SQL & "  (SB.KAISYA_CD = HN.KAISYA_CD AND "
            SQL = SQL & "   SB.HIN_CD = HN.HIN_CD) "
            ' The mapping is joined on slip type alone and narrowed later by TENKI_KBN. If more
            ' than one mapping row survives that filter for a slip type, each of its lines is
            ' inserted once per surviving row.
            SQL = SQL & " INNER JOIN C81_YAYOI AS YSM ON "
            SQL = SQL & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            SQL = SQL & "   DK.DENKU_CD = YSM.DENKU_CD) "
            ' A slip whose SIRSK_CD or BUKA_CD has no master row is left out without any error,
            ' because both joins are inner joins.
            SQL = SQL & " INNER JOIN M42_SIRSK AS SR ON "
            SQL = SQL & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            SQL = SQL & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            SQL = SQL & " INNER JOIN M28_BUKA AS BK ON "
            SQL = SQL & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            SQL = SQL & "   SH.BUKA_CD = BK.BUKA_CD) "
            SQL = SQL & "WHERE "
            ' Only slip types flagged SIWAKE_FL = 1 produce journal rows.
            SQL = SQL & " DK.SIWAKE_FL = " & 1 & " AND "
            'ヘッダー取引伝票が登録されている伝票のみ出力
            SQL = SQL & " SR.YAYOI_HJO <> '------------------------' AND "

            ' Each fragment ends in " AND " so the next condition can follow. The company clause
            ' is added last with no trailing AND, so new conditions must go before it.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '処理済のみの時
                SQL = SQL & " SH.TENSO_FL = " & 1 & " AND "         '転送済
                ' In processed-only mode the slips must be both transferred and posted, so already
                ' processed slips are output again.
                SQL = SQL & " SH.KEIJO_FL = " & 1 & " AND "         '計上済

            ElseIf FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                '赤伝転記がある場合
                SQL = SQL & " ("
                ' The two alternatives are wrapped in their own parentheses so the OR does not
                ' bind to the AND conditions around it. For example, a slip with TENSO_FL 2 and
                ' KEIJO_FL 0 passes in this mode but fails the default branch, which requires
                ' KEIJO_FL 1.
                SQL = SQL & " ("
                ' A NULL TENSO_FL fails a "<> 1" test in SQL, so such a slip is excluded here and
                ' in the default branch.
                SQL = SQL & " SH.TENSO_FL <> " & 1 & " AND "         '未転送
                SQL = SQL & " SH.KEIJO_FL = " & 1 & " "             '計上済
                SQL = SQL & " ) OR ( "
                SQL = SQL & " SH.TENSO_FL = " & 2 & " AND "         '当月計上分
                SQL = SQL & " SH.KEIJO_FL = " & 0 & " "             '未計上
                SQL = SQL & " )"
                SQL = SQL & " ) AND "
            Else
                '未転送かつ計上済の時
                SQL = SQL & " SH.TENSO_FL <> " & 1 & " AND "         '未転送
                SQL = SQL & " SH.KEIJO_FL = " & 1 & " AND "         '計上済
            End If

            '伝票日付
            If (g_nSyutuKjn = 0) Then
                '処理日付が伝票日付の場合
                If g_sDenYmdFr.Trim() <> "" Then
                    ' Single quotes are doubled so the value stays inside the SQL literal.
                    SQL = SQL & " SH.DEN_YMD >= '" & Replace(g_sDenYmdFr, "'", "''") & "' AND "
                End If

                ' Both bounds are inclusive string comparisons and each is optional. A blank
                ' from-value leaves the range open at the bottom, a blank to-value leaves it open
                ' at the top, and both blank means no date limit.
                If g_sDenYmdTo.Trim() <> "" Then
                    SQL = SQL & " SH.DEN_YMD <= '" & Replace(g_sDenYmdTo, "'", "''") & "' AND "
                End If
            Else
                '処理日付が締日付の場合
                If g_sDenYmdFr.Trim() <> "" Then
                    ' In closing-date mode only the from-value is used, passed through
                    ' Com06_DDto99 before an equality test on SIME_YMD. The to-value is ignored
                    ' here, and a blank from-value leaves no date condition at all.
                    SQL = SQL & " SH.SIME_YMD = '" & Replace(Com06_DDto99(g_sDenYmdFr), "'", "''") & "' AND "
                End If
            End If

            ' Picks which C81_YAYOI mapping rows apply. A slip type without a row for this value
            ' is dropped by the INNER join.
            SQL = SQL & " YSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "      '転記対象区分
            ' Restricts output to the current company code. Every join also matches KAISYA_CD, so
            ' all joined master and mapping rows belong to the same company.
            SQL = SQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL発行
            Select Case FK01.gcnnMain.RunSql(SQL, 0)
                ' Each failure branch sets a message ending with the work-table name and exits
                ' with the return value still -255, so the caller can tell which insert failed
                ' from the text.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(弥生仕訳ワーク(仕入))"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(弥生仕訳ワーク(仕入))"
                    Exit Function

                ' Only a 0 result falls through to the success assignment. Any code other than the
                ' two named errors gets the generic failure message.
                Case 0
                    '追加成功

                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の追加に失敗しました。"
                    Exit Function
            End Select

            ' Reached only after RunSql returned 0. An exception skips it, so the catch path also
            ' returns -255.
            Insert_WF21_SIWAKE_SIR_Kuro = 0

        Catch ex As Exception
            ' Frame 0 is this function, so the message names this method and its module after the
            ' exception text.
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod().Name
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' 関数名    : Insert_WF21_SIWAKE_SIR_Aka
    ' 機能      : ワークテーブル（WF21_SIWAKE_SIR）に追加（赤伝）
    ' 返り値    : 0 : 正常
    '           : 0以外 : エラー
    ' 引き数    : PI_DataNo As Integer : データ№(I)
    '           : PI_MntYmd As String : 作成日付(I)
    '           : PI_DataKbn As enmDataKbn : データ区分(I)
    '           : ByRef PO_ErrMsg As String : エラーメッセージ(O)
    '---------------------------------------------------------------------------------------
    Private Function Insert_WF21_SIWAKE_SIR_Aka(PI_DataNo As Integer, PI_MntYmd As String _
                                            , PI_DataKbn As enmDataKbn _
                                            , ByRef PO_ErrMsg As String _
                                            , Optional PI_MntYmd_Del As String = "") As Integer
        ' Same contract as the black-slip insert: 0 only after a successful insert.
        Insert_WF21_SIWAKE_SIR_Aka = -255

        ' Copies the rows of one logged revision, identified by PI_DataNo and PI_MntYmd, from the
        ' purchase log tables into the same work table, tagged with PI_DataKbn. The column list
        ' and SELECT expressions mirror the black-slip insert with SHL/SBL as sources. A change to
        ' one function's columns has to be made in the other too, or the two kinds of work rows
        ' will disagree.
        Try
            PO_ErrMsg = ""  'エラーなし

            Dim SQL As String

            SQL = ""
            SQL = SQL & "INSERT INTO WF21_SIWAKE_SIR ("
            SQL = SQL & " DATA_KBN, "
            SQL = SQL & " DATA_NO, "
            SQL = SQL & " MEI_SEQ,"
            SQL = SQL & " LINE_NO, "
            SQL = SQL & " DEN_YMD, "
            SQL = SQL & " DEN_NO, "
            SQL = SQL & " SIRSK_CD, "
            SQL = SQL & " TAX_PROC_FL, "
            SQL = SQL & " M42_YAYOI_HJO, "
            SQL = SQL & " M28_YAYOI_BMN, "
            SQL = SQL & " TEKI_NM1, "
            SQL = SQL & " TEKI_NM2, "
            SQL = SQL & " KEIJO_FL, "
            SQL = SQL & " TENSO_FL, "
            SQL = SQL & " LOG_FL, "
            SQL = SQL & " MNT_YMD, "
            SQL = SQL & " DENKU_CD, "
            SQL = SQL & " DENKU_RM, "
            SQL = SQL & " ZEIDEN_FL, "
            SQL = SQL & " GENKAKE_FL, "
            SQL = SQL & " SUR_FUGO, "
            SQL = SQL & " TANKA_FUGO, "
            SQL = SQL & " KNG_FUGO, "
            SQL = SQL & " M52_KARI_KMK, "
            SQL = SQL & " M52_KARI_HJO_FL, "
            SQL = SQL & " M52_KARI_HJO, "
            SQL = SQL & " KAZEI_CD, "
            SQL = SQL & " ZEIRIT, "
            SQL = SQL & " KIN, "
            SQL = SQL & " ZEIOFF, "
            SQL = SQL & " ZEI, "
            SQL = SQL & " IKKATUZEI,"
            SQL = SQL & " KARI_KMK, "
            SQL = SQL & " KASI_KMK "
            SQL = SQL & ") "
            SQL = SQL & "SELECT "
            ' The caller's data kind goes into DATA_KBN. The black-slip inserts always write 0.
            SQL = SQL & " " & PI_DataKbn & " AS DATA_KBN, "
            SQL = SQL & " SHL.DATA_NO, "
            SQL = SQL & " SBL.MEI_SEQ,"
            SQL = SQL & " SBL.LINE_NO, "
            SQL = SQL & " SHL.DEN_YMD, "
            SQL = SQL & " SHL.DEN_NO, "
            SQL = SQL & " SHL.SIRSK_CD, "
            SQL = SQL & " SHL.TAX_PROC_FL, "
            SQL = SQL & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            SQL = SQL & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            SQL = SQL & " SHL.TEKI_NM1, "
            SQL = SQL & " SHL.TEKI_NM2, "
            SQL = SQL & " SHL.KEIJO_FL, "

            ' For a deleted-slip entry, TENSO_FL is forced to 2 and LOG_FL to 4. MNT_YMD is taken
            ' from PI_MntYmd_Del, while the log revision is still selected by PI_MntYmd. If
            ' PI_MntYmd_Del is omitted, the row gets an empty MNT_YMD.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                SQL = SQL & " " & 2 & " AS TENSO_FL, "
                SQL = SQL & " " & 4 & " AS LOG_FL, "
                SQL = SQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                ' For every other kind, the flags and date are copied as stored in the log header.
                ' The row therefore carries the log's own LOG_FL instead of the 0 used for current
                ' slips.
                SQL = SQL & " SHL.TENSO_FL, "
                SQL = SQL & " SHL.LOG_FL, "
                SQL = SQL & " SHL.MNT_YMD, "
            End If
            SQL = SQL & " SBL.DENKU_CD, "
            SQL = SQL & " DK.DENKU_RM, "
            SQL = SQL & " DK.ZEIDEN_FL, "
            SQL = SQL & " DK.GENKAKE_FL, "
            SQL = SQL & " DK.SUR_FUGO, "
            SQL = SQL & " DK.TANKA_FUGO, "
            SQL = SQL & " DK.KNG_FUGO, "
            SQL = SQL & " (CASE SBL.DENKU_CD "
            SQL = SQL & "   WHEN '114' THEN HN.YAYOI_KARI_KMK "
            SQL = SQL & "   ELSE '' "
            SQL = SQL & "  END) AS M52_KARI_KMK, "      '仮受金コード
            SQL = SQL & " (CASE SBL.DENKU_CD "
            SQL = SQL & "   WHEN '114' THEN HN.YAYOI_KARI_HJO_FL "
            SQL = SQL & "   ELSE 0 "
            SQL = SQL & "  END) AS M52_KARI_HJO_FL, "     '仮受金補助フラグ
            SQL = SQL & " (CASE SBL.DENKU_CD "
            SQL = SQL & "   WHEN '114' THEN HN.YAYOI_KARI_HJO "
            SQL = SQL & "   ELSE '' "
            SQL = SQL & "  END) AS M52_KARI_HJO, "     '仮受金補助コード
            SQL = SQL & " SBL.KAZEI_CD, "
            SQL = SQL & " SBL.ZEIRIT, "
            SQL = SQL & " SBL.KIN, "
            SQL = SQL & " SBL.ZEIOFF, "
            SQL = SQL & " SBL.ZEI, "
            SQL = SQL & " (CASE SBL.DENKU_CD "
            SQL = SQL & "   WHEN '995' THEN SBL.KAIK_IKKATUZEI "      '貸倒損失額
            SQL = SQL & "   WHEN '997' THEN SBL.MIHA_IKKATUZEI "      '貸倒引当金額
            SQL = SQL & "   ELSE SBL.IKKATUZEI "
            SQL = SQL & "  END) AS IKKATUZEI, "
            SQL = SQL & " YSM.KARI_KMK, "
            SQL = SQL & " YSM.KASI_KMK "
            SQL = SQL & "FROM "
            ' The header log table is the driving table. The body log must have rows with the same
            ' MNT_YMD for anything to be inserted.
            SQL = SQL & " DR31_SIR_HD_LOG AS SHL "
            ' MNT_YMD is part of the join so header and body come from the same logged revision.
            SQL = SQL & " INNER JOIN DR32_SIR_BD_LOG AS SBL ON "
            SQL = SQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            SQL = SQL & "   SHL.DATA_NO = SBL.DATA_NO AND "
            SQL = SQL & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            ' The remaining joins match the black-slip insert. A logged line whose slip type,
            ' mapping, supplier or department row is missing is dropped silently.
            SQL = SQL & " INNER JOIN C06_DENKU AS DK ON "
            SQL = SQL & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            SQL = SQL & "   SBL.DENKU_CD = DK.DENKU_CD) "
            SQL = SQL & " LEFT JOIN M52_HIN AS HN ON "                '仮受金の仕訳コード取得
            SQL = SQL & "  (SBL.KAISYA_CD = HN.KAISYA_CD AND "
            SQL = SQL & "   SBL.HIN_CD = HN.HIN_CD) "
            SQL = SQL & " INNER JOIN C81_YAYOI AS YSM ON "
            SQL = SQL & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            SQL = SQL & "   DK.DENKU_CD = YSM.DENKU_CD) "
            SQL = SQL & " INNER JOIN M42_SIRSK AS SR ON "
            SQL = SQL & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            SQL = SQL & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            SQL = SQL & " INNER JOIN M28_BUKA AS BK ON "
            SQL = SQL & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            SQL = SQL & "   SHL.BUKA_CD = BK.BUKA_CD) "
            SQL = SQL & "WHERE "
            SQL = SQL & " DK.SIWAKE_FL = " & 1 & " AND "
            ' The key alone selects the rows. No status, date or YAYOI_HJO condition applies here,
            ' so the caller decides which revision qualifies.
            SQL = SQL & " SHL.DATA_NO = " & PI_DataNo & " AND "        'キー
            ' The revision key is an exact string match on MNT_YMD. A value that differs in format
            ' from the stored one selects no rows, and the function still returns 0 if RunSql
            ' reports 0.
            SQL = SQL & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "        'キー
            ' Log rows are filtered by the same purchase transfer setting as current rows, so both
            ' kinds of work rows come from the same mapping rows.
            SQL = SQL & " YSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "      '転記対象区分
            SQL = SQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL発行
            Select Case FK01.gcnnMain.RunSql(SQL, 0)
                ' The messages and return values are the same as in the black-slip insert. The
                ' caller cannot tell from the text whether the current or the logged insert
                ' failed.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(弥生仕訳ワーク(仕入))"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(弥生仕訳ワーク(仕入))"
                    Exit Function

                Case 0
                    '追加成功

                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の追加に失敗しました。"
                    Exit Function
            End Select

            ' Set only when RunSql returned 0.
            Insert_WF21_SIWAKE_SIR_Aka = 0

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' As in the other inserts, the message gets this method's type and name from frame 0
            ' and the return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod().Name
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' 関数名    : Insert_WF21_SIWAKE_SHA_Kuro
    ' 機能      : ワークテーブル（WF21_SIWAKE_SHA）に追加（黒伝）
    ' 返り値    : 0 : 正常
    '           : 0以外 : エラー
    ' 引き数    : ByRef PO_ErrMsg As String : エラーメッセージ(O)
    '---------------------------------------------------------------------------------------
    Private Function Insert_WF21_SIWAKE_SHA_Kuro(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only when the insert succeeds. Every other path leaves -255 with PO_ErrMsg
        ' set.
        Insert_WF21_SIWAKE_SHA_Kuro = -255

        ' Copies qualifying payment body lines and their headers into WF21_SIWAKE_SHA in one
        ' INSERT ... SELECT, with DATA_KBN and LOG_FL written as 0. It adds an optional account
        ' lookup that supplies an account sub-code and can switch the debit and credit codes. The
        ' date, company and SIWAKE_FL filters follow the purchase insert, but no tax, posting or
        ' product columns are involved.
        Try
            PO_ErrMsg = ""  'エラーなし

            Dim SQL As String

            SQL = ""
            ' This work table has its own column set, including TEG_NO, TEG_YMD, MIHA_KIN and
            ' M24_YAYOI_HJO and without KEIJO_FL or tax columns. The positional pairing with the
            ' SELECT list below still applies.
            SQL = SQL & "INSERT INTO WF21_SIWAKE_SHA ("
            SQL = SQL & " DATA_KBN, "
            SQL = SQL & " DATA_NO, "
            SQL = SQL & " MEI_SEQ,"
            SQL = SQL & " LINE_NO, "
            SQL = SQL & " DEN_YMD, "
            SQL = SQL & " DEN_NO, "
            SQL = SQL & " SIRSK_CD, "
            SQL = SQL & " M42_YAYOI_HJO, "
            SQL = SQL & " M28_YAYOI_BMN, "
            SQL = SQL & " TEKI_NM1, "
            SQL = SQL & " TEKI_NM2, "
            SQL = SQL & " TENSO_FL, "
            SQL = SQL & " LOG_FL, "
            SQL = SQL & " MNT_YMD, "
            SQL = SQL & " DENKU_CD, "
            SQL = SQL & " DENKU_RM, "
            SQL = SQL & " KNG_FUGO, "
            SQL = SQL & " M24_YAYOI_HJO, "
            SQL = SQL & " TEG_NO, "
            SQL = SQL & " TEG_YMD, "
            SQL = SQL & " KIN, "
            SQL = SQL & " ZEIOFF, "
            SQL = SQL & " ZEI, "
            SQL = SQL & " MIHA_KIN, "
            SQL = SQL & " KARI_KMK, "
            SQL = SQL & " KASI_KMK "
            SQL = SQL & ") "
            SQL = SQL & "SELECT "
            SQL = SQL & " " & 0 & " AS DATA_KBN, "
            SQL = SQL & " SH.DATA_NO, "
            SQL = SQL & " SB.MEI_SEQ,"
            SQL = SQL & " SB.LINE_NO, "
            SQL = SQL & " SH.DEN_YMD, "
            SQL = SQL & " SH.DEN_NO, "
            SQL = SQL & " SH.SIRSK_CD, "
            SQL = SQL & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            SQL = SQL & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            SQL = SQL & " SH.TEKI_NM1, "
            SQL = SQL & " SH.TEKI_NM2, "
            SQL = SQL & " SH.TENSO_FL, "
            SQL = SQL & " " & 0 & " AS LOG_FL, "        'ログなし
            SQL = SQL & " SH.MNT_YMD, "
            SQL = SQL & " SB.DENKU_CD, "
            SQL = SQL & " DK.DENKU_RM, "
            SQL = SQL & " DK.KNG_FUGO, "
            ' ISNULL gives '' when the line has no matching bank account row.
            SQL = SQL & " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            SQL = SQL & " SB.TEG_NO, "
            SQL = SQL & " SB.TEG_YMD, "
            SQL = SQL & " SB.KIN, "
            SQL = SQL & " SB.ZEIOFF, "
            SQL = SQL & " SB.ZEI, "
            SQL = SQL & " SB.MIHA_KIN, "
            '2020.7.31 借方/貸方 コードの種類を変更
            SQL = SQL & " CASE YSM.KARI_BUN_FL "
            ' Worked example: with KARI_BUN_FL 1, an account of KOZA_SYU 2 gives KARI_BUN_KMK1,
            ' and KOZA_SYU 1 gives KARI_BUN_KMK2. Any other KOZA_SYU, or NULL when the account
            ' join found no row, falls to KARI_KMK. When the flag is not 1, KARI_KMK is used
            ' whatever the account.
            SQL = SQL & "  WHEN 1 THEN "
            SQL = SQL & "   CASE KZ.KOZA_SYU "
            SQL = SQL & "    WHEN " & 2 & " THEN YSM.KARI_BUN_KMK1 "
            SQL = SQL & "    WHEN " & 1 & " THEN YSM.KARI_BUN_KMK2 "
            SQL = SQL & "    ELSE YSM.KARI_KMK "
            SQL = SQL & "   END "
            SQL = SQL & "  ELSE YSM.KARI_KMK "
            SQL = SQL & " END AS KARI_KMK, "
            ' Same selection as the debit side, driven by KASI_BUN_FL.
            SQL = SQL & " CASE YSM.KASI_BUN_FL "
            SQL = SQL & "  WHEN 1 THEN "
            SQL = SQL & "   CASE KZ.KOZA_SYU "
            SQL = SQL & "    WHEN " & 2 & " THEN YSM.KASI_BUN_KMK1 "
            SQL = SQL & "    WHEN " & 1 & " THEN YSM.KASI_BUN_KMK2 "
            SQL = SQL & "    ELSE YSM.KASI_KMK "
            SQL = SQL & "   END "
            SQL = SQL & "  ELSE YSM.KASI_KMK "
            SQL = SQL & " END AS KASI_KMK "
            SQL = SQL & "FROM "
            ' One output row per body line. A payment header with no body lines contributes
            ' nothing.
            SQL = SQL & " D81_SHA_HD AS SH "
            SQL = SQL & " INNER JOIN D82_SHA_BD AS SB ON "
            SQL = SQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            SQL = SQL & "   SH.DATA_NO = SB.DATA_NO) "
            SQL = SQL & " INNER JOIN C06_DENKU AS DK ON "
            SQL = SQL & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            SQL = SQL & "   SB.DENKU_CD = DK.DENKU_CD) "
            SQL = SQL & " INNER JOIN C81_YAYOI AS YSM ON "
            SQL = SQL & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            SQL = SQL & "   DK.DENKU_CD = YSM.DENKU_CD) "
            SQL = SQL & " INNER JOIN M42_SIRSK AS SR ON "
            SQL = SQL & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            SQL = SQL & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            SQL = SQL & " INNER JOIN M28_BUKA AS BK ON "
            SQL = SQL & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            SQL = SQL & "   SH.BUKA_CD = BK.BUKA_CD) "
            ' LEFT JOIN keeps lines with no account code or an unknown one. Their account-based
            ' values fall back as above.
            SQL = SQL & " LEFT JOIN M24_KOZA AS KZ ON "
            SQL = SQL & "  (SB.KAISYA_CD = KZ.KAISYA_CD AND "
            SQL = SQL & "   SB.KOZA_CD = KZ.KOZA_CD) "
            SQL = SQL & "WHERE "
            ' Same slip-type gate as the purchase insert: only slip types with SIWAKE_FL 1 are
            ' copied.
            SQL = SQL & " DK.SIWAKE_FL = " & 1 & " AND "
            'ヘッダー取引伝票が登録されている伝票のみ出力
            SQL = SQL & " SR.YAYOI_HJO <> '------------------------' AND "
            ' Payment slips are filtered on TENSO_FL only. KEIJO_FL and the red-slip transfer
            ' setting play no part here.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '処理済のみの時
                SQL = SQL & " SH.TENSO_FL = " & 1 & " AND "         '転送済
            Else
                '未転送の時
                SQL = SQL & " SH.TENSO_FL <> " & 1 & " AND "        '未転送
            End If

            '伝票日付
            If (g_nSyutuKjn = 0) Then
                '処理日付が伝票日付の場合
                If g_sDenYmdFr.Trim() <> "" Then
                    ' Uses the same date globals and rules as the purchase insert. Both inserts in
                    ' one run therefore cover the same inclusive range, or the same closing date
                    ' in closing-date mode.
                    SQL = SQL & " SH.DEN_YMD >= '" & Replace(g_sDenYmdFr, "'", "''") & "' AND "
                End If

                If g_sDenYmdTo.Trim() <> "" Then
                    SQL = SQL & " SH.DEN_YMD <= '" & Replace(g_sDenYmdTo, "'", "''") & "' AND "
                End If
            Else
                '処理日付が締日付の場合
                If g_sDenYmdFr.Trim() <> "" Then
                    ' As in the purchase insert, closing-date mode tests only the converted
                    ' from-value and ignores the to-value.
                    SQL = SQL & " SH.SIME_YMD = '" & Replace(Com06_DDto99(g_sDenYmdFr), "'", "''") & "' AND "
                End If
            End If

            ' Uses the payment transfer setting, not the purchase one.
            SQL = SQL & " YSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "      '転記対象区分
            ' The company clause ends the WHERE text with no trailing AND, so any new condition
            ' must be placed before it.
            SQL = SQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL発行
            Select Case FK01.gcnnMain.RunSql(SQL, 0)
                ' The messages end with the payment work-table name, so they differ from the two
                ' purchase inserts and show which insert failed.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(弥生仕訳ワーク(支払))"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(弥生仕訳ワーク(支払))"
                    Exit Function

                Case 0
                    '追加成功

                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(支払)の追加に失敗しました。"
                    Exit Function
            End Select

            ' Reached only when RunSql returned 0.
            Insert_WF21_SIWAKE_SHA_Kuro = 0

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The exception text is followed by this method's type and name. The return value
            ' stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod().Name
        End Try
    End Function
End Module
