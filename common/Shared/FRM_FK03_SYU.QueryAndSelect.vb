' Backs a search-and-pick screen over repair records: MakeSqlRead turns the form's filter controls
' into one SQL Server SELECT over D61_SYURI joined to customer, item, staff and office masters,
' and bgwKnsk_DoWork runs the SQL held in m_sSql into the shared DataSet m_ds on a background
' thread. SelectData and DenpyoHyouji both index m_ds.Tables(0) with the grid's row numbers, so
' they rely on spd1_Main showing that table's rows in the same order. SelectData copies the chosen
' rows into FK03Syu.m_SansyoInfo.SelLst and closes the form. DenpyoHyouji registers the target
' program as in use, starts it as a separate process with the active row's DATA_NO and then starts
' bgwKick. Errors come back as text through ByRef parameters or the m_sBgErrMsg field rather than
' being thrown, and each Catch adds the type and method name from the current stack frame.
Imports LornefenCommon01.Com01Def
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_FK03_SYU
    Inherits System.Windows.Forms.Form

    '==============================================[定数]
    '呼出し先プログラムＩＤと実行ファイル名

    '==============================================[変数]

    '==============================================[コントロール]

    '設定した条件でSQL文を生成
    Private Function MakeSqlRead(ByRef PO_Sql As String, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' The statement is built in this local and handed to PO_Sql only once the whole text is
        ' complete, so a caller never gets a partial statement.
        Dim strSql As String = ""
        ' Return code: it stays -255 if anything throws and is set to 0 only after the full
        ' statement has been built.
        Dim nRes As Integer = -255

        Try
            ' Both outputs are cleared first. On failure PO_Sql is therefore empty and PO_ErrMsg
            ' holds the message, and on success PO_ErrMsg is empty.
            PO_Sql = ""
            PO_ErrMsg = ""
            ' A gunyDEN_SEARCH_TOP of 0 means no row limit, and any other value caps the outer
            ' query: 500 gives "SELECT TOP 500 ". The cap is applied together with the ORDER BY
            ' below, so it keeps the first rows in the chosen sort order.
            strSql = ""

            '取得件数の設定
            If FK01.gunyDEN_SEARCH_TOP = 0 Then
                '件数指定なし
                strSql = strSql & "SELECT "
            Else
                '件数指定あり
                strSql = strSql & "SELECT TOP " & CStr(FK01.gunyDEN_SEARCH_TOP) & " "
            End If

            '取得項目
            strSql = strSql & " HIT.KAISYA_CD, " & vbCrLf
            ' The outer query reads every column from the derived table HIT. Each name listed here
            ' must also appear in the inner SELECT and in the GROUP BY list, or SQL Server rejects
            ' the statement, so a new column has to be added in all three places.
            strSql = strSql & " HIT.DATA_NO, " & vbCrLf
            strSql = strSql & " HIT.SETL_YMD, " & vbCrLf
            strSql = strSql & " HIT.MON_SIMYMD, " & vbCrLf
            strSql = strSql & " HIT.DEN_YMD, " & vbCrLf
            strSql = strSql & " HIT.DEN_YMD_Dsp, " & vbCrLf
            strSql = strSql & " HIT.DEN_NO, " & vbCrLf
            strSql = strSql & " HIT.URI_DATA_NO, " & vbCrLf
            strSql = strSql & " HIT.URI_DEN_NO, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_CD, " & vbCrLf
            strSql = strSql & " HIT.NOUNYU_CD, " & vbCrLf
            strSql = strSql & " HIT.NOUNYU_NM1, " & vbCrLf
            strSql = strSql & " HIT.NOUNYU_NM2, " & vbCrLf
            strSql = strSql & " HIT.POST_NO, " & vbCrLf
            strSql = strSql & " HIT.ADR1, " & vbCrLf
            strSql = strSql & " HIT.ADR2, " & vbCrLf
            strSql = strSql & " HIT.TELNO, " & vbCrLf
            strSql = strSql & " HIT.FAXNO, " & vbCrLf
            strSql = strSql & " HIT.GOTANTOU, " & vbCrLf
            strSql = strSql & " HIT.DENKU_CD, " & vbCrLf
            strSql = strSql & " HIT.SYURI_STATE, " & vbCrLf
            strSql = strSql & " HIT.SYURI_STATE_NM, " & vbCrLf
            strSql = strSql & " HIT.HIN_CD, " & vbCrLf
            strSql = strSql & " HIT.HIN_NM1, " & vbCrLf
            strSql = strSql & " HIT.KIKAKU, " & vbCrLf
            strSql = strSql & " HIT.TAN_CD, " & vbCrLf
            strSql = strSql & " HIT.BUKA_CD, " & vbCrLf
            strSql = strSql & " HIT.JIGYOU_CD, " & vbCrLf
            strSql = strSql & " HIT.SUR, " & vbCrLf
            strSql = strSql & " HIT.KIN, " & vbCrLf
            strSql = strSql & " HIT.SOUKO_CD, " & vbCrLf
            strSql = strSql & " HIT.START_YMD, " & vbCrLf
            strSql = strSql & " HIT.START_YMD_Dsp, " & vbCrLf
            strSql = strSql & " HIT.END_YMD, " & vbCrLf
            strSql = strSql & " HIT.END_YMD_Dsp, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_NM1, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_NM2, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_POST_NO, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_ADR1, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_ADR2, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_TELNO, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_FAXNO, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_GOTANTOU, " & vbCrLf
            strSql = strSql & " HIT.NAIYOU, " & vbCrLf
            strSql = strSql & " HIT.KEKKA, " & vbCrLf
            strSql = strSql & " HIT.DEN_FL, " & vbCrLf
            strSql = strSql & " HIT.TRK_YMD, " & vbCrLf
            strSql = strSql & " HIT.MNT_YMD, " & vbCrLf
            strSql = strSql & " HIT.CHG_YMD, " & vbCrLf
            strSql = strSql & " HIT.INPMAN, " & vbCrLf
            strSql = strSql & " HIT.CNTER, " & vbCrLf
            strSql = strSql & " HIT.LOG_FL, " & vbCrLf
            strSql = strSql & " HIT.LOG_FL_Dsp, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_NM1, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_NM2, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_RM, " & vbCrLf
            strSql = strSql & " HIT.TAN_RM, " & vbCrLf
            strSql = strSql & " HIT.JIGYOU_RM, " & vbCrLf
            strSql = strSql & " HIT.ZAIKO_YOUHI, " & vbCrLf
            strSql = strSql & " HIT.HIN_JIGYOU_CD, " & vbCrLf
            ' The last column has no trailing comma because FROM follows directly.
            strSql = strSql & " HIT.INPMAN_RM " & vbCrLf
            '検索元テーブルと条件
            strSql = strSql & "FROM " & vbCrLf
            ' The inner query HIT does all filtering and joining; the outer query only limits,
            ' groups and sorts its result.
            strSql = strSql & " ( " & vbCrLf
            ' DISTINCT drops rows that are identical in every output column before the outer query
            ' sees them.
            strSql = strSql & "SELECT DISTINCT " & vbCrLf
            strSql = strSql & " SR.KAISYA_CD, " & vbCrLf
            strSql = strSql & " SR.DATA_NO, " & vbCrLf
            strSql = strSql & " SR.SETL_YMD, " & vbCrLf
            strSql = strSql & " SR.MON_SIMYMD, " & vbCrLf
            strSql = strSql & " SR.DEN_YMD, " & vbCrLf
            ' DEN_YMD is handled as an eight-character yyyyMMdd string: characters 1-4, 5-6 and
            ' 7-8 are joined with slashes to give yyyy/MM/dd for display. The raw column is kept
            ' alongside for filtering and sorting.
            strSql = strSql & " (SUBSTRING(SR.DEN_YMD, 1, 4) + '/' + " & vbCrLf
            strSql = strSql & "  SUBSTRING(SR.DEN_YMD, 5, 2) + '/' + " & vbCrLf
            strSql = strSql & "  SUBSTRING(SR.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, " & vbCrLf
            strSql = strSql & " SR.DEN_NO, " & vbCrLf
            strSql = strSql & " SR.URI_DATA_NO, " & vbCrLf
            strSql = strSql & " SR.URI_DEN_NO, " & vbCrLf
            strSql = strSql & " SR.TOKSK_CD, " & vbCrLf
            strSql = strSql & " SR.NOUNYU_CD, " & vbCrLf
            strSql = strSql & " SR.NOUNYU_NM1, " & vbCrLf
            strSql = strSql & " SR.NOUNYU_NM2, " & vbCrLf
            strSql = strSql & " SR.POST_NO, " & vbCrLf
            strSql = strSql & " SR.ADR1, " & vbCrLf
            strSql = strSql & " SR.ADR2, " & vbCrLf
            strSql = strSql & " SR.TELNO, " & vbCrLf
            strSql = strSql & " SR.FAXNO, " & vbCrLf
            strSql = strSql & " SR.GOTANTOU, " & vbCrLf
            strSql = strSql & " SR.DENKU_CD, " & vbCrLf
            strSql = strSql & " SR.SYURI_STATE, " & vbCrLf
            ' Maps the numeric status to a display label using the same FKDef.genmSyuriState
            ' members as the status filter below. The members are written into the SQL as their
            ' numeric values, and any status outside the four gives an empty label.
            strSql = strSql & " (CASE SR.SYURI_STATE " & vbCrLf
            strSql = strSql & "   WHEN " & FKDef.genmSyuriState.Yoyaku & " " & "THEN '予約' " & vbCrLf
            strSql = strSql & "   WHEN " & FKDef.genmSyuriState.Syuri & " " & "THEN '修理中' " & vbCrLf
            strSql = strSql & "   WHEN " & FKDef.genmSyuriState.Maintenance & " " & "THEN 'ﾒﾝﾃ中' " & vbCrLf
            strSql = strSql & "   WHEN " & FKDef.genmSyuriState.Sumi & " " & "THEN '修理・ﾒﾝﾃ済' " & vbCrLf
            strSql = strSql & "   ELSE '' " & vbCrLf
            strSql = strSql & "  END) AS SYURI_STATE_NM, " & vbCrLf
            strSql = strSql & " SR.HIN_CD, " & vbCrLf
            strSql = strSql & " SR.HIN_NM1, " & vbCrLf
            strSql = strSql & " SR.KIKAKU, " & vbCrLf
            strSql = strSql & " SR.TAN_CD, " & vbCrLf
            strSql = strSql & " SR.BUKA_CD, " & vbCrLf
            strSql = strSql & " SR.JIGYOU_CD, " & vbCrLf
            strSql = strSql & " SR.SUR, " & vbCrLf
            strSql = strSql & " SR.KIN, " & vbCrLf
            strSql = strSql & " SR.SOUKO_CD, " & vbCrLf
            strSql = strSql & " SR.START_YMD, " & vbCrLf
            strSql = strSql & " (SUBSTRING(SR.START_YMD, 1, 4) + '/' + " & vbCrLf
            strSql = strSql & "  SUBSTRING(SR.START_YMD, 5, 2) + '/' + " & vbCrLf
            strSql = strSql & "  SUBSTRING(SR.START_YMD, 7, 2)) AS START_YMD_Dsp, " & vbCrLf
            strSql = strSql & " SR.END_YMD, " & vbCrLf
            ' An empty END_YMD displays as an empty string. Without this guard the SUBSTRING form
            ' would turn '' into '//'.
            strSql = strSql & " CASE WHEN SR.END_YMD='' THEN " & vbCrLf
            strSql = strSql & " '' " & vbCrLf
            strSql = strSql & " ELSE " & vbCrLf
            strSql = strSql & " (SUBSTRING(SR.END_YMD, 1, 4) + '/' + " & vbCrLf
            strSql = strSql & "  SUBSTRING(SR.END_YMD, 5, 2) + '/' + " & vbCrLf
            strSql = strSql & "  SUBSTRING(SR.END_YMD, 7, 2)) " & vbCrLf
            strSql = strSql & " END END_YMD_Dsp,  " & vbCrLf
            strSql = strSql & " SR.SYRSK_NM1, " & vbCrLf
            strSql = strSql & " SR.SYRSK_NM2, " & vbCrLf
            strSql = strSql & " SR.SYRSK_POST_NO, " & vbCrLf
            strSql = strSql & " SR.SYRSK_ADR1, " & vbCrLf
            strSql = strSql & " SR.SYRSK_ADR2, " & vbCrLf
            strSql = strSql & " SR.SYRSK_TELNO, " & vbCrLf
            strSql = strSql & " SR.SYRSK_FAXNO, " & vbCrLf
            strSql = strSql & " SR.SYRSK_GOTANTOU, " & vbCrLf
            strSql = strSql & " SR.NAIYOU, " & vbCrLf
            strSql = strSql & " SR.KEKKA, " & vbCrLf
            strSql = strSql & " SR.DEN_FL, " & vbCrLf
            strSql = strSql & " SR.TRK_YMD, " & vbCrLf
            strSql = strSql & " SR.MNT_YMD, " & vbCrLf
            strSql = strSql & " SR.CHG_YMD, " & vbCrLf
            strSql = strSql & " SR.INPMAN, " & vbCrLf
            strSql = strSql & " SR.CNTER, " & vbCrLf
            ' Every row starts with LOG_FL 0 and the unchecked-box character as its display text;
            ' this query reads no such flag from the database.
            strSql = strSql & " 0 AS LOG_FL, " & vbCrLf
            strSql = strSql & " '□' AS LOG_FL_Dsp, " & vbCrLf
            ' Names from the left-joined masters are wrapped in ISNULL, so a repair row with no
            ' matching master row still returns empty text rather than NULL.
            strSql = strSql & " ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, " & vbCrLf
            strSql = strSql & " ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, " & vbCrLf
            strSql = strSql & " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, " & vbCrLf
            strSql = strSql & " ISNULL(TN1.TAN_RM, '') AS TAN_RM, " & vbCrLf
            strSql = strSql & " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, " & vbCrLf
            ' ZAIKO_YOUHI is not wrapped in ISNULL, so it is NULL when HIN_CD has no M52_HIN row.
            strSql = strSql & " HN.ZAIKO_YOUHI, " & vbCrLf
            strSql = strSql & " ISNULL(HN.JIGYOU_CD, '') AS HIN_JIGYOU_CD, " & vbCrLf
            strSql = strSql & " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM " & vbCrLf
            strSql = strSql & "FROM " & vbCrLf
            ' D61_SYURI is the driving table. Every join is a LEFT JOIN keyed on KAISYA_CD plus
            ' one code, so no repair row is dropped for a missing master entry.
            strSql = strSql & " D61_SYURI AS SR " & vbCrLf
            strSql = strSql & " LEFT JOIN M32_TOKSK AS TK ON " & vbCrLf
            strSql = strSql & "  (SR.KAISYA_CD = TK.KAISYA_CD AND " & vbCrLf
            strSql = strSql & "   SR.TOKSK_CD = TK.TOKSK_CD) " & vbCrLf
            strSql = strSql & " LEFT JOIN M52_HIN AS HN ON " & vbCrLf
            strSql = strSql & "  (SR.KAISYA_CD = HN.KAISYA_CD AND " & vbCrLf
            strSql = strSql & "   SR.HIN_CD = HN.HIN_CD) " & vbCrLf
            ' M29_TANTO is joined twice under different aliases: TN1 by TAN_CD gives TAN_RM, and
            ' TN2 below by INPMAN gives INPMAN_RM.
            strSql = strSql & " LEFT JOIN M29_TANTO AS TN1 ON " & vbCrLf
            strSql = strSql & "  (SR.KAISYA_CD = TN1.KAISYA_CD AND " & vbCrLf
            strSql = strSql & "   SR.TAN_CD = TN1.TAN_CD) " & vbCrLf
            strSql = strSql & " LEFT JOIN M20_JIGYOUSYO AS JG ON " & vbCrLf
            strSql = strSql & "  (SR.KAISYA_CD = JG.KAISYA_CD AND " & vbCrLf
            strSql = strSql & "   SR.JIGYOU_CD = JG.JIGYOU_CD) " & vbCrLf
            strSql = strSql & " LEFT JOIN M29_TANTO AS TN2 ON " & vbCrLf
            strSql = strSql & "  (SR.KAISYA_CD = TN2.KAISYA_CD AND " & vbCrLf
            strSql = strSql & "   SR.INPMAN = TN2.TAN_CD) " & vbCrLf
            ' Every optional condition below ends with " AND ". The company-code condition,
            ' appended last and unconditionally, closes that chain with no AND and keeps WHERE
            ' from ever being empty, so any new condition must be appended before it.
            strSql = strSql & "WHERE " & vbCrLf

            '機種コード
            If Trim(Me.txtHinCd.Text) <> "" Then
                ' Text filters are trimmed, and single quotes are doubled before the text goes
                ' inside the literal, so O'K becomes 'O''K'.
                strSql = strSql & " SR.HIN_CD = '" & Replace(Trim(Me.txtHinCd.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '伝票№
            If Me.txtDenNo_Fr.Text <> "" Then
                ' Document numbers are compared as integers. CInt throws on text that is not a
                ' number, which lands in the Catch, so the method returns -255 with the conversion
                ' message.
                strSql = strSql & " SR.DEN_NO >= " & CInt(Me.txtDenNo_Fr.Text) & " AND " & vbCrLf
            End If
            If Me.txtDenNo_To.Text <> "" Then
                strSql = strSql & " SR.DEN_NO <= " & CInt(Me.txtDenNo_To.Text) & " AND " & vbCrLf
            End If

            '伝票日付
            If Trim(Me.txtDenYmd_Fr.Text) <> "" Then
                ' Dates are compared as text, so a bound orders correctly only in the same
                ' fixed-width yyyyMMdd form as the column. Either bound may be given alone for an
                ' open range.
                strSql = strSql & " SR.DEN_YMD >= '" & Replace(Me.txtDenYmd_Fr.Text, "'", "''") & "' AND " & vbCrLf
            End If
            If Trim(Me.txtDenYmd_To.Text) <> "" Then
                strSql = strSql & " SR.DEN_YMD <= '" & Replace(Me.txtDenYmd_To.Text, "'", "''") & "' AND " & vbCrLf
            End If

            '開始日
            If Trim(Me.txtStartYmd_Fr.Text) <> "" Then
                strSql = strSql & " SR.START_YMD >= '" & Replace(Me.txtStartYmd_Fr.Text, "'", "''") & "' AND " & vbCrLf
            End If
            If Trim(Me.txtStartYmd_To.Text) <> "" Then
                strSql = strSql & " SR.START_YMD <= '" & Replace(Me.txtStartYmd_To.Text, "'", "''") & "' AND " & vbCrLf
            End If

            '完了日
            If Trim(Me.txtEndYmd_Fr.Text) <> "" Then
                ' When only the upper completion-date bound is given, rows with an empty END_YMD
                ' also match, because the empty string sorts before any date text.
                strSql = strSql & " SR.END_YMD >= '" & Replace(Me.txtEndYmd_Fr.Text, "'", "''") & "' AND " & vbCrLf
            End If
            If Trim(Me.txtEndYmd_To.Text) <> "" Then
                strSql = strSql & " SR.END_YMD <= '" & Replace(Me.txtEndYmd_To.Text, "'", "''") & "' AND " & vbCrLf
            End If

            '修理ステータス
            If (Me.chkSyuState_Res.Checked = False OrElse _
                Me.chkSyuState_Rep.Checked = False OrElse _
                Me.chkSyuState_Maint.Checked = False OrElse _
                Me.chkSyuState_RepMaint.Checked = False) Then
                ' The IN filter is written only when at least one of the four status boxes is
                ' cleared. With all four checked no status condition is added, so every status is
                ' returned, including values outside the four.
                Dim sSyuState As String = ""
                ' Each checked box appends its enum value, with a comma only after the first. With
                ' the reservation and maintenance boxes checked, the clause becomes IN (Yoyaku,
                ' Maintenance) as numbers.
                If Me.chkSyuState_Res.Checked = True Then
                    If sSyuState <> "" Then
                        sSyuState = sSyuState & ", "
                    End If
                    sSyuState = sSyuState & CStr(FKDef.genmSyuriState.Yoyaku)
                End If
                If Me.chkSyuState_Rep.Checked = True Then
                    If sSyuState <> "" Then
                        sSyuState = sSyuState & ", "
                    End If
                    sSyuState = sSyuState & CStr(FKDef.genmSyuriState.Syuri)
                End If
                If Me.chkSyuState_Maint.Checked = True Then
                    If sSyuState <> "" Then
                        sSyuState = sSyuState & ", "
                    End If
                    sSyuState = sSyuState & CStr(FKDef.genmSyuriState.Maintenance)
                End If
                If Me.chkSyuState_RepMaint.Checked = True Then
                    If sSyuState <> "" Then
                        sSyuState = sSyuState & ", "
                    End If
                    sSyuState = sSyuState & CStr(FKDef.genmSyuriState.Sumi)
                End If
                strSql = strSql & " SR.SYURI_STATE IN (" & sSyuState & ") AND " & vbCrLf
            End If

            '事業所コード
            If Me.cboJigyou.SelectedIndex > 0 Then
                ' Index 0 of cboJigyou means no office filter. Any later item filters on the
                ' trimmed Tag of the selected item.
                strSql = strSql & " SR.JIGYOU_CD = '" & Trim(CStr(Me.cboJigyou.SelectedItem.Tag)) & "' AND " & vbCrLf
            End If

            '部課コード
            If Trim(Me.txtBukaCd.Text) <> "" Then
                strSql = strSql & " SR.BUKA_CD = '" & Replace(Trim(Me.txtBukaCd.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '担当者コード
            If Trim(Me.txtTanCd.Text) <> "" Then
                strSql = strSql & " SR.TAN_CD = '" & Replace(Trim(Me.txtTanCd.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '売上伝票№
            If Trim(Me.txtUriDenNo.Text) <> "" Then
                ' Unlike DEN_NO above, the sales document number is matched exactly as quoted text
                ' after trimming.
                strSql = strSql & " SR.URI_DEN_NO = '" & Replace(Trim(Me.txtUriDenNo.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '得意先コード
            If Trim(Me.txtTokskCd.Text) <> "" Then
                strSql = strSql & " SR.TOKSK_CD = '" & Replace(Trim(Me.txtTokskCd.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '納入先コード
            If Trim(Me.txtNounyuCd.Text) <> "" Then
                strSql = strSql & " SR.NOUNYU_CD = '" & Replace(Trim(Me.txtNounyuCd.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '品名(規格)に類似データを含む
            If Trim(Me.txtHinNm_Like.Text) <> "" Then
                ' The same substring is matched against both HIN_NM1 and KIKAKU, and the OR is
                ' parenthesised so it does not bind across the surrounding AND chain. The N prefix
                ' makes the pattern a Unicode literal for Japanese text.
                strSql = strSql & " (SR.HIN_NM1 LIKE N'%" & Replace(Trim(Me.txtHinNm_Like.Text), "'", "''") & "%' " & _
                                 "OR SR.KIKAKU LIKE N'%" & Replace(Trim(Me.txtHinNm_Like.Text), "'", "''") & "%') AND " & vbCrLf
            End If

            '修理先名に類似データを含む
            If Trim(Me.txtSyuNm_Like.Text) <> "" Then
                ' Same two-column substring pattern, applied to the two repair-destination name
                ' columns.
                strSql = strSql & " (SR.SYRSK_NM1 LIKE N'%" & Replace(Trim(Me.txtSyuNm_Like.Text), "'", "''") & "%' " & _
                                 "OR SR.SYRSK_NM2 LIKE N'%" & Replace(Trim(Me.txtSyuNm_Like.Text), "'", "''") & "%') AND " & vbCrLf
            End If

            '内容に類似データを含む
            If Trim(Me.txtNaiyou_Like.Text) <> "" Then
                strSql = strSql & " (SR.NAIYOU LIKE N'%" & Replace(Trim(Me.txtNaiyou_Like.Text), "'", "''") & "%') AND " & vbCrLf
            End If

            '結果に類似データを含む
            If Trim(Me.txtKekka_Like.Text) <> "" Then
                strSql = strSql & " (SR.KEKKA LIKE N'%" & Replace(Trim(Me.txtKekka_Like.Text), "'", "''") & "%') AND " & vbCrLf
            End If

            '入力者
            If Trim(Me.txtInpmanCd.Text) <> "" Then
                strSql = strSql & " SR.INPMAN = '" & Replace(Trim(Me.txtInpmanCd.Text), "'", "''") & "' AND " & vbCrLf
            End If

            '会社コード
            strSql = strSql & " SR.KAISYA_CD = '" & FK01.gstrKaiCd & "' " & vbCrLf
            ' Closes the derived table. The company-code condition just before it always applies,
            ' so every search is limited to the company in FK01.gstrKaiCd.
            strSql = strSql & " ) AS HIT " & vbCrLf
            ' GROUP BY lists every output column of HIT and uses no aggregates, so it only merges
            ' rows that are identical in all columns. The list must stay in step with the SELECT
            ' list above.
            strSql = strSql & "GROUP BY " & vbCrLf
            strSql = strSql & " HIT.KAISYA_CD, " & vbCrLf
            strSql = strSql & " HIT.DATA_NO, " & vbCrLf
            strSql = strSql & " HIT.SETL_YMD, " & vbCrLf
            strSql = strSql & " HIT.MON_SIMYMD, " & vbCrLf
            strSql = strSql & " HIT.DEN_YMD, " & vbCrLf
            strSql = strSql & " HIT.DEN_YMD_Dsp, " & vbCrLf
            strSql = strSql & " HIT.DEN_NO, " & vbCrLf
            strSql = strSql & " HIT.URI_DATA_NO, " & vbCrLf
            strSql = strSql & " HIT.URI_DEN_NO, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_CD, " & vbCrLf
            strSql = strSql & " HIT.NOUNYU_CD, " & vbCrLf
            strSql = strSql & " HIT.NOUNYU_NM1, " & vbCrLf
            strSql = strSql & " HIT.NOUNYU_NM2, " & vbCrLf
            strSql = strSql & " HIT.POST_NO, " & vbCrLf
            strSql = strSql & " HIT.ADR1, " & vbCrLf
            strSql = strSql & " HIT.ADR2, " & vbCrLf
            strSql = strSql & " HIT.TELNO, " & vbCrLf
            strSql = strSql & " HIT.FAXNO, " & vbCrLf
            strSql = strSql & " HIT.GOTANTOU, " & vbCrLf
            strSql = strSql & " HIT.DENKU_CD, " & vbCrLf
            strSql = strSql & " HIT.SYURI_STATE, " & vbCrLf
            strSql = strSql & " HIT.SYURI_STATE_NM, " & vbCrLf
            strSql = strSql & " HIT.HIN_CD, " & vbCrLf
            strSql = strSql & " HIT.HIN_NM1, " & vbCrLf
            strSql = strSql & " HIT.KIKAKU, " & vbCrLf
            strSql = strSql & " HIT.TAN_CD, " & vbCrLf
            strSql = strSql & " HIT.BUKA_CD, " & vbCrLf
            strSql = strSql & " HIT.JIGYOU_CD, " & vbCrLf
            strSql = strSql & " HIT.SUR, " & vbCrLf
            strSql = strSql & " HIT.KIN, " & vbCrLf
            strSql = strSql & " HIT.SOUKO_CD, " & vbCrLf
            strSql = strSql & " HIT.START_YMD, " & vbCrLf
            strSql = strSql & " HIT.START_YMD_Dsp, " & vbCrLf
            strSql = strSql & " HIT.END_YMD, " & vbCrLf
            strSql = strSql & " HIT.END_YMD_Dsp, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_NM1, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_NM2, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_POST_NO, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_ADR1, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_ADR2, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_TELNO, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_FAXNO, " & vbCrLf
            strSql = strSql & " HIT.SYRSK_GOTANTOU, " & vbCrLf
            strSql = strSql & " HIT.NAIYOU, " & vbCrLf
            strSql = strSql & " HIT.KEKKA, " & vbCrLf
            strSql = strSql & " HIT.DEN_FL, " & vbCrLf
            strSql = strSql & " HIT.TRK_YMD, " & vbCrLf
            strSql = strSql & " HIT.MNT_YMD, " & vbCrLf
            strSql = strSql & " HIT.CHG_YMD, " & vbCrLf
            strSql = strSql & " HIT.INPMAN, " & vbCrLf
            strSql = strSql & " HIT.CNTER, " & vbCrLf
            strSql = strSql & " HIT.LOG_FL, " & vbCrLf
            strSql = strSql & " HIT.LOG_FL_Dsp, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_NM1, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_NM2, " & vbCrLf
            strSql = strSql & " HIT.TOKSK_RM, " & vbCrLf
            strSql = strSql & " HIT.TAN_RM, " & vbCrLf
            strSql = strSql & " HIT.JIGYOU_RM, " & vbCrLf
            strSql = strSql & " HIT.ZAIKO_YOUHI, " & vbCrLf
            strSql = strSql & " HIT.HIN_JIGYOU_CD, " & vbCrLf
            strSql = strSql & " HIT.INPMAN_RM " & vbCrLf

            strSql = strSql

            '並び順
            strSql = strSql & "ORDER BY " & vbCrLf
            ' Sorts by document date and then document number, or by number alone.
            ' radSortOrder_Desc sets the direction for both keys together.
            If Me.radSortField_DenYmd.Checked = True Then
                If Me.radSortOrder_Desc.Checked = True Then
                    strSql = strSql & " HIT.DEN_YMD DESC, HIT.DEN_NO DESC " & vbCrLf
                Else
                    strSql = strSql & " HIT.DEN_YMD ASC, HIT.DEN_NO ASC " & vbCrLf
                End If
            Else
                If Me.radSortOrder_Desc.Checked = True Then
                    strSql = strSql & " HIT.DEN_NO DESC " & vbCrLf
                Else
                    strSql = strSql & " HIT.DEN_NO ASC " & vbCrLf
                End If

            End If

            ' PO_Sql is assigned only here, after every piece has been appended without error.
            PO_Sql = strSql

            nRes = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' MakeSqlRead.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

        ' Returns 0 on success and -255 after a caught exception.
        MakeSqlRead = nRes

    End Function

    '選択処理
    Private Sub SelectData()

        ' Set only when an exception is caught. The Finally shows it, so the early Exit Sub paths
        ' leave the form open and show nothing.
        Dim ErrMsg As String = ""   'エラーメッセージ編集エリア
        ' Filled by FK03Syu.SetToStruct from one DataRow before each Add; the same variable is
        ' reused for every row.
        Dim Struct_sansyoInf As FK03Syu.gtypFK03Syu

        Try

            ' Earlier selections are cleared first, so SelLst holds only the rows chosen in this
            ' call.
            FK03Syu.m_SansyoInfo.SelLst.Clear()

            ' m_InitialCond.CanMultiSelect decides whether every selected range is collected or
            ' only the active row.
            If m_InitialCond.CanMultiSelect = True Then   '複数選択可能な時

                ' With no loaded data or no selection there is nothing to return, and IsSelected
                ' is left as it was.
                If m_ds Is Nothing Then Exit Sub
                If m_ds.Tables.Count = 0 Then Exit Sub
                If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub
                If spd1_Main.SelectionCount = 0 Then Exit Sub

                ' GetSelections returns cell ranges, and each range contributes rows Row through
                ' Row + RowCount - 1: Row 3 with RowCount 2 yields rows 3 and 4. These grid
                ' indices are used directly as indices into m_ds.Tables(0).
                Dim rngSels() As FarPoint.Win.Spread.Model.CellRange = spd1_Main.GetSelections()
                For rsi As Integer = 0 To rngSels.Length - 1
                    Dim rng As FarPoint.Win.Spread.Model.CellRange = rngSels(rsi)
                    For ri As Integer = rng.Row To rng.Row + rng.RowCount - 1
                        Dim drTmp As DataRow = m_ds.Tables(0).Rows(ri)
                        FK03Syu.SetToStruct(drTmp, Struct_sansyoInf)
                        FK03Syu.m_SansyoInfo.SelLst.Add(Struct_sansyoInf)
                    Next
                    rng = Nothing
                Next

            Else        '単数選択

                If m_ds Is Nothing Then Exit Sub
                If m_ds.Tables.Count = 0 Then Exit Sub
                If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub
                ' An ActiveRowIndex below 0 means the grid has no active row.
                If spd1_Main.ActiveRowIndex < 0 Then Exit Sub

                Dim drTmp As DataRow = m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)
                FK03Syu.SetToStruct(drTmp, Struct_sansyoInf)
                FK03Syu.m_SansyoInfo.SelLst.Add(Struct_sansyoInf)

            End If

            ' IsSelected is set and the form closed only when at least one row was collected;
            ' otherwise the form stays open.
            If FK03Syu.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Syu.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If
            ' Exit Sub still runs the Finally, where the empty ErrMsg shows nothing.
            Exit Sub

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '伝票表示 
    Private Sub DenpyoHyouji()
        'ローカル変数
        Dim prmErrMsg As String = ""   'エラーメッセージ編集エリア
        ' Holds the result of each call below; each step checks it before the next one runs.
        Dim nRes As Integer

        Dim strDataNo As String = ""
        Dim strExePath As String = ""        '実行ファイルパス
        Dim strCmdLine As String = ""        'コマンドライン

        Dim strHisGamenNo As String = ""     '画面番号
        Dim strHisGamenNm As String = ""     '表示中の画面名称

        ' Set once the program has been registered as in use, so the Finally knows whether that
        ' registration must be released.
        Dim blnTouroku As Boolean = False    '参照中で起動済登録

        ' Set once the external process has started. From then on, the registration is kept even
        ' if a later step fails.
        Dim blnPGEntryExec As Boolean = False   '参照中で起動済バッチ実行するかのフラグ

        ' True only when every step succeeded; the Finally does its cleanup only while this is
        ' False.
        Dim blnPGHyoujiFlg As Boolean = False  '表示成功フラグ

        Dim hWndActiveForm As IntPtr
        ' Takes the message of the FK01_FncToTopGamen call in the Finally, so that call cannot
        ' overwrite prmErrMsg before it is shown.
        Dim strDammy As String = ""

        ' The form is disabled first. Because Exit Sub inside Try still runs the Finally, every
        ' early exit below re-enables the form and shows prmErrMsg if it is set.
        Try

            '--Myフォーム操作不可
            Me.Enabled = False

            If IsNothing(m_ds) Then
                Exit Sub
            Else
                If m_ds.Tables.Count = 0 Then
                    Exit Sub
                End If
                If m_ds.Tables(0).Rows.Count = 0 Then
                    Exit Sub
                End If
                If Me.spd1_Main.ActiveRowIndex < 0 Then
                    Exit Sub
                End If
                ' The command line built from this value is company code, input person, terminal,
                ' terminal name, a literal 0 and this DATA_NO, separated by single spaces.
                strDataNo = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("DATA_NO"))
            End If

            'パス編集処理
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NYKDSP_EXENAME, strExePath)

            'コマンドライン編集
            strCmdLine = FK01.gstrKaiCd & " " & _
                         FK01.gstrInpMan & " " & _
                         FK01.gstrTanmatu & " " & _
                         FK01.gstrTanmatuName & " " & _
                         CStr(0) & " " & _
                         strDataNo

            'プログラム起動
            'プログラムＩＤ表示マスタからプログラムＩＤの表示許可チェック
            nRes = CheckHyojiPG(C_NYKDSP_PGID, _
                                "修理参照", "詳細表示", _
                                prmErrMsg)
            ' Only a result of 0 from CheckHyojiPG allows the launch. Any other value exits, and
            ' whatever message the check put in prmErrMsg is shown by the Finally.
            Select Case nRes
                Case 0      '許可ＯＫ
                    '許可ＯＫ時の処理は以下を継続
                Case Else   '表示・追加・更新・削除 不許可
                    Exit Sub
            End Select

            'ガイダンスを先頭画面へ
            hWndActiveForm = Me.Handle

            ' Negative results are failures; zero or positive results let the launch continue.
            nRes = FK01.FK01_FncToTopGamen(hWndActiveForm, _
                                           prmErrMsg)

            Select Case nRes
                Case Is < 0
                    '異常終了
                    Exit Sub
                Case Else
                    '正常終了
                    '処理を継続
            End Select

            '参照中登録の呼び出し
            '引数は起動画面のプログラムIDで
            nRes = FK01.FK01_FncEntry_PGID(C_NYKDSP_PGID, _
                                           strHisGamenNo, _
                                           strHisGamenNm, _
                                           prmErrMsg, _
                                           False)

            ' 0 means the program was registered and the launch can continue. A positive value
            ' means the program is already running on another terminal, and that screen's name is
            ' put into the message. A negative value is a failure. In both exit cases blnTouroku
            ' is still False, so nothing is released.
            Select Case nRes
                Case 0
                    '継続するので以下の処理へ
                Case Is > 0
                    '他の端末で参照されているので
                    'ERRMSG設定
                    '下記エラーメッセージで終了
                    prmErrMsg = "他の端末で 『" & strHisGamenNm & "』 が起動されているため、" & _
                                  vbCrLf & _
                                  "この端末で 『修理参照』 を起動することはできません。"
                    Exit Sub
                Case Else  '異常終了
                    Exit Sub
            End Select

            '参照中登録
            blnTouroku = True

            '他システムの起動
            If System.Diagnostics.Process.Start(strExePath, strCmdLine) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started. Exiting here with
                ' blnTouroku True and blnPGEntryExec False makes the Finally release the in-use
                ' registration.
                prmErrMsg = "『修理参照』の起動に失敗しました。"
                Exit Sub
            End If

            '起動フラグ
            blnPGEntryExec = True

            'KICK_PGのセット
            bgwKick.RunWorkerAsync()

            ' With this flag set the Finally skips all cleanup, so on success the form stays
            ' disabled and the in-use registration stays in place.
            blnPGHyoujiFlg = True

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            prmErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name

        Finally

            ' Cleanup runs for every early exit and exception. If an exception occurs after the
            ' process has started, the form is re-enabled but the registration is kept.
            If blnPGHyoujiFlg = False Then

                hWndActiveForm = Me.Handle

                ' Brings the form back to the front before it is re-enabled; the result and
                ' message of this call are not used.
                nRes = FK01.FK01_FncToTopGamen(hWndActiveForm, _
                                               strDammy)
                '--Myフォーム操作許可
                Me.Enabled = True

                'エラーが発生している場合、エラーメッセージを表示
                If prmErrMsg <> "" Then
                    MessageBox.Show(prmErrMsg, C_GAMEN_NAME, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End If

                '参照中データの登録解除
                If blnTouroku = True AndAlso blnPGEntryExec = False Then
                    '起動キャンセル
                    nRes = FK01.FK01_FncClear_PGID(C_NYKDSP_PGID, _
                                                   prmErrMsg)
                    ' A failed release is reported in its own message box, after any earlier
                    ' message has been shown.
                    If nRes <> 0 Then
                        MessageBox.Show(prmErrMsg, C_GAMEN_NAME, _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Exclamation)
                    End If
                End If

            End If

        End Try

    End Sub

    ' ************************************************** 
    '  処理名  ：起動中処理
    ' ************************************************** 
    Private Sub bgwKnsk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try

            ' Defaults to Ers, so an exception, which leaves e.Result unchanged, reports failure
            ' when the worker completes.
            e.Result = Com01Def.Com01Err.Ers

            'エラーメッセージ初期化(一応)
            m_sBgErrMsg = ""

            ' Runs the SQL in m_sSql and fills the shared m_ds on the worker thread, so m_ds is
            ' complete only once the worker has finished.
            Dim retStatus As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
            ' Ok and Inv are passed through as the result with no message. Every other status
            ' keeps Ers and sets a generic read-failure message in m_sBgErrMsg.
            Select Case retStatus
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Errors come back through m_sBgErrMsg rather than being rethrown, so the completion
            ' side has to check that field as well as e.Result.
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name
        End Try

    End Sub

    ' ************************************************** 
    '  処理名  ：進捗中処理
    ' ************************************************** 
    Private Sub bgwKnsk_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

End Class
