' Runs the save of a sales slip on the bgwKousin background worker, then drives the follow-up
' steps on the form: warnings, an optional stock check dialog, the auto-numbered slip message, an
' immediate delivery-note launch and the handling of linked purchase slips. Before the worker
' starts, the caller fills m_BgKousin with the task type, date and message fields, and fills
' m_UriNew or m_UriOld with the slip. DoWork writes the result and m_DataNo back, and the
' completion path reads them. Follow-up launches go through m_BgKick and bgwKick, and the screen
' is reset only when no such launch was started. Two query helpers look up purchase data and open
' order data tied to a sales data number.
Imports GrapeCity.Win.Spreadsheet


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------
    '定数
    '-------------------------------------------------------

    '-------------------------------------------------------
    'プライベート変数
    '-------------------------------------------------------

    '-------------------------------------------------------
    'バックグランドワーカーオブジェクトのプライベート変数
    '-------------------------------------------------------
    '更新系処理用

    '連続起動用

    '-------------------------------------------------------
    'コントロール
    '-------------------------------------------------------

    '=======================================================================================
    '機　能：受注データNoに該当する仕入データを検索する
    '引　数：PI_JDataNo   - (INP)検索条件－受注データNo
    '        PO_ErrMsg    - (OUT)エラー時メッセージ
    '戻り値：0            - 正常終了
    '　　　：15           - 該当データ無し
    '　　　：-255         - 異常終了
    '=======================================================================================
    Private Function SeekSirDataOnJDataNo(PI_JDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Starts as the failure code and is overwritten by ExecuteAdapter's status. Every exit
        ' path returns a literal, so the caller only ever sees 0, 15 or -255.
        Dim Ret As Integer = -255

        Dim strSQL As New System.Text.StringBuilder()
        Dim dstRead As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------------
            'ＳＱＬ文の設定
            '-----------------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D31.DATA_NO ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D31_SIR_HD AS D31 ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            strSQL.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            strSQL.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ( ")
            ' Matches purchase lines linked directly to the sales data. When a line carries 0, the
            ' match falls back to the header's link: for input 12, a header with JDATA_NO 12 and a
            ' line with 0 is found.
            strSQL.AppendLine("  (D32.JDATA_NO = " & PI_JDataNo & ") OR ")
            strSQL.AppendLine("  ((D31.JDATA_NO = " & PI_JDataNo & ") AND (D32.JDATA_NO = 0)) ")
            strSQL.AppendLine(" ) AND ")
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            strSQL.AppendLine(" D31.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            'SQL文の実行
            dstRead = New DataSet
            ' Only the status code is used, with Inv mapped to 15. The rows read into dstRead are
            ' disposed in Finally and never returned, so the result only tells whether matching
            ' purchase data exists.
            Ret = gcnnMain.ExecuteAdapter(strSQL.ToString(), dstRead, "")

            If Ret <> Com01Def.Com01Err.Ok Then
                If Ret = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                    ' Exit Try skips Return 0 and runs Finally, so the method reaches the final
                    ' Return -255 with the message already set.
                    Exit Try
                End If
            End If

            Return 0
        Catch ex As Exception
            ' Frame 0 of a trace built here is this method itself, so the message names this
            ' method and its class rather than the place the exception was thrown.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return value or message
            ' already chosen.
            Try
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                    dstRead = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return -255
    End Function

    '=======================================================================================
    '機　能：受注データNoに該当する未入荷の発注データを検索し、発注データ情報に格納する
    '引　数：PI_JDataNo   - (INP)検索条件－受注データNo
    '　　　：P_DoujiHtuSir(OUT)仕入未入荷で別途入力の発注データ情報
    '        PO_ErrMsg    - (OUT)エラー時メッセージ
    '戻り値：0            - 正常終了
    '　　　：15           - 該当データ無し
    '　　　：-255         - 異常終了
    '=======================================================================================
    Private Function GetMinyuuHtuOnJDataNo(PI_JDataNo As Integer, ByRef P_DoujiHtuSir As typDoujiHtuSir, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255                       'Function戻り値
        Dim strSQL As New System.Text.StringBuilder()
        Dim dstRead As System.Data.DataSet = Nothing

        ' Scratch records reused for every row; each is reset with Initialize before it is filled
        ' and added, so fields from an earlier row do not carry over.
        Dim w_Sirsk As typDoujiHtuSir_Hd = Nothing
        Dim w_Htu As typDoujiHtuSir_Bd = Nothing


        Try
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------------
            'ＳＱＬ文の設定
            '-----------------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D21.HDATA_NO, D21.HTU_NO, D21.SIRSK_CD, ")
            strSQL.AppendLine(" M42.SIRSK_RM, ")
            strSQL.AppendLine(" COUNT(D22.HMEI_SEQ) AS MINYUU_CNT ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D21_HTU_HD AS D21 ")
            strSQL.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
            strSQL.AppendLine("  (D21.KAISYA_CD = M42.KAISYA_CD AND")
            strSQL.AppendLine("   D21.SIRSK_CD = M42.SIRSK_CD) ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
            strSQL.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND")
            strSQL.AppendLine("   D21.HTU_NO = D22.HTU_NO) ")
            strSQL.AppendLine("WHERE ")
            '未入荷のみを検索し、仕入伝票NoはJDATA_NOから検索する
            strSQL.AppendLine(" D21.HTU_STATE = " & FKDef.genmHtuState.Hatyu & " AND ")    '未入荷
            strSQL.AppendLine(" ( ")
            strSQL.AppendLine("  (D22.JDATA_NO = " & PI_JDataNo & ") OR ")
            strSQL.AppendLine("  ((D21.JDATA_NO = " & PI_JDataNo & ") AND (D22.JDATA_NO = 0)) ")
            strSQL.AppendLine(" ) AND ")
            strSQL.AppendLine(" D22.LINE_NO <> " & gunyTAX_LAST_LINE_NO & " AND ")          '消費税行より前
            strSQL.AppendLine(" D22.DENKU_CD <> '090' AND ")
            strSQL.AppendLine(" D22.NYUUKA_FL <> " & FKDef.genmNyuukaFl.All & " AND ")  '同時発注完納したデータを除く
            strSQL.AppendLine(" D21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D21.HDATA_NO, D21.HTU_NO, D21.SIRSK_CD, ")
            strSQL.AppendLine(" M42.SIRSK_RM ")
            strSQL.AppendLine("ORDER BY ")
            ' Rows arrive sorted by supplier and then HDATA_NO, so the merge below usually appends
            ' in order.
            strSQL.AppendLine(" D21.SIRSK_CD, D21.HDATA_NO ")

            'SQL文の実行
            dstRead = New DataSet
            Ret = gcnnMain.ExecuteAdapter(strSQL.ToString(), dstRead, "")

            If Ret <> Com01Def.Com01Err.Ok Then
                If Ret = Com01Def.Com01Err.Inv Then
                    ' Inv is reported as 15 before any merging, so P_DoujiHtuSir is left
                    ' untouched.
                    Return 15
                Else
                    PO_ErrMsg = "発注データヘッダの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' Merges rows into P_DoujiHtuSir without clearing it, so repeated calls accumulate,
            ' and Sirsk must already be a list. If an exception stops the loop, the rows merged so
            ' far stay in place.
            For ii As Integer = 0 To dstRead.Tables(0).Rows.Count - 1
                'データの読み込み
                Dim dwRow As DataRow = dstRead.Tables(0).Rows(ii)

                Dim ixSirsk As Integer = -1
                '同時仕入データ情報から仕入先ＣＤの一致するインデックスを検索
                For jj As Integer = 0 To P_DoujiHtuSir.Sirsk.Count - 1
                    ' Supplier codes are compared after Trim, so padded database values match
                    ' entries stored by earlier rows or earlier calls.
                    If P_DoujiHtuSir.Sirsk(jj).SIRSK_CD = CType(dwRow("SIRSK_CD"), String).Trim() Then
                        ixSirsk = jj
                        Exit For
                    End If
                Next

                ' A supplier not yet present gets a new entry at the end of Sirsk, and ixSirsk
                ' then points at that entry.
                If ixSirsk = -1 Then
                    'P_DoujiHtuSir.Sirskに該当"仕入先CD"が無いため仕入先データ情報を作成
                    w_Sirsk.Initialize()
                    w_Sirsk.SIRSK_CD = CType(dwRow("SIRSK_CD"), String).Trim()
                    w_Sirsk.SIRSK_RM = CType(dwRow("SIRSK_RM"), String).Trim()
                    P_DoujiHtuSir.Sirsk.Add(w_Sirsk)
                    ixSirsk = P_DoujiHtuSir.Sirsk.Count - 1
                End If

                '発注データがすでに当該"発注データNo"の登録があるか
                Dim bFound_Htu As Boolean = False
                ' Keeps each supplier's HtuLst ascending by HDATA_NO and free of duplicates. With
                ' [3, 7], row 5 is inserted before 7 to give [3, 5, 7]; row 7 is ignored; row 9
                ' falls through to the append below.
                For jj As Integer = 0 To P_DoujiHtuSir.Sirsk(ixSirsk).HtuLst.Count - 1
                    Dim iHdataNo As Integer = P_DoujiHtuSir.Sirsk(ixSirsk).HtuLst(jj).HDATA_NO
                    If iHdataNo > CType(dwRow("HDATA_NO"), Integer) Then
                        '新しく発注データNoが挿入される位置に来る
                        w_Htu.Initialize()
                        w_Htu.HDATA_NO = CType(dwRow("HDATA_NO"), Integer)
                        w_Htu.HTU_NO = CType(dwRow("HTU_NO"), String).Trim()
                        w_Htu.MinyuuCnt = CType(dwRow("MINYUU_CNT"), Integer)
                        P_DoujiHtuSir.Sirsk(ixSirsk).HtuLst.Insert(jj, w_Htu)
                        ' TotalCnt_HtuLst counts only entries actually added, summed across all
                        ' suppliers; duplicates skipped here leave it unchanged.
                        P_DoujiHtuSir.TotalCnt_HtuLst += 1
                        bFound_Htu = True
                        Exit For
                    ElseIf iHdataNo = CType(dwRow("HDATA_NO"), Integer) Then
                        bFound_Htu = True
                        Exit For
                    End If
                Next

                If bFound_Htu = False Then
                    'P_DoujiHtuSirに該当"発注データNo"無いため発注データ情報を作成
                    w_Htu.Initialize()
                    w_Htu.HDATA_NO = CType(dwRow("HDATA_NO"), Integer)
                    w_Htu.HTU_NO = CType(dwRow("HTU_NO"), String).Trim()
                    w_Htu.MinyuuCnt = CType(dwRow("MINYUU_CNT"), Integer)
                    P_DoujiHtuSir.Sirsk(ixSirsk).HtuLst.Add(w_Htu)
                    P_DoujiHtuSir.TotalCnt_HtuLst += 1
                End If
            Next

            Return 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                    dstRead = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return -255
    End Function

    '========================================================================================
    'ワーカー処理イベント
    '========================================================================================
#Region "bgwKousin_DoWork（更新系BG処理）"
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        ' Cleared first so that only a successful insert or plain update leaves a nonzero data
        ' number for the stock check after completion.
        m_DataNo = 0
        '売上更新処理
        Select Case m_BgKousin.TaskType
            ' Runs on the worker thread. Each branch maps the slip routine's return to
            ' m_BgKousin.Result: -150 and -100 become Warikomi, Ok becomes Ok, and anything else
            ' becomes Err. An unmatched TaskType leaves Result as it was.
            Case bgKousinType.DataInsert
                '新規登録処理
                Dim Ret As Integer = m_clsUri.InsertOneDenpyo(m_UriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg, True)
                Select Case Ret
                    Case -150, -100
                        '削除行が権限以上であるか警告割込
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Com01Def.Com01Err.Ok
                        m_BgKousin.Result = bgKousinResult.Ok

                        '伝票No自動採番時のメッセージ
                        If MDL_Main.g_Settei.Kinou_ItemValue(SettingRegistration.Kino_DenpyouNo_Auto) Then
                            ' The slip number shown is the one held in m_UriNew after the insert;
                            ' the message is built only when automatic numbering is enabled.
                            m_BgKousin.DenNoMsg = "伝票No[" & m_UriNew.DEN_NO & "]で登録しました。"
                        Else
                            m_BgKousin.DenNoMsg = ""
                        End If

                        ' Only insert and plain update pass DATA_NO on. The tax-total update and
                        ' both deletes leave m_DataNo at 0, which skips the stock check.
                        m_DataNo = m_UriNew.DATA_NO '連続起動用データ受け渡し
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

            Case bgKousinType.DataUpdate
                '修正処理
                Select Case m_clsUri.UpdateOneDenpyo(m_UriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                    Case -150, -100
                        '削除行が権限以上であるか警告割込
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Com01Def.Com01Err.Ok
                        m_BgKousin.Result = bgKousinResult.Ok
                        '連続起動用データ受け渡し
                        m_DataNo = m_UriNew.DATA_NO
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

            Case bgKousinType.DataUpdate_IkkatuZei
                '修正処理（一括税）
                Select Case m_clsUri.UpdateOneDenpyo_IkkatuZei(m_UriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                    Case -150, -100
                        '削除行が権限以上であるか警告割込
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Com01Def.Com01Err.Ok
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

            Case bgKousinType.DataDelete
                '削除処理
                Select Case m_clsUri.DeleteOneDenpyo(m_UriOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                    Case -150, -100
                        '削除行が権限以上であるか警告割込
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Com01Def.Com01Err.Ok
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

            Case bgKousinType.DataDelete_IkkatuZei
                '削除処理（一括税）
                Select Case m_clsUri.DeleteOneDenpyo_IkkatuZei(m_UriOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                    Case -150, -100
                        '削除行が権限以上であるか警告割込
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Com01Def.Com01Err.Ok
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

        End Select
    End Sub
#End Region

#Region "bgwKousin_ProgressChanged（更新系BG処理の進捗報告）"
    ''' <summary>
    ''' Left empty, so any progress report has no visible effect.
    ''' </summary>
    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
        'iProgress関数で報告された、進捗率やメッセージはここで画面上に表示する
    End Sub
#End Region

#Region "bgwKousin_RunWorkerCompleted（更新系BG処理の完了）"
    ''' <summary>
    ''' For a worker started from the UI thread, this event runs back on that thread, so the
    ''' follow-up handler can show dialogs and touch controls.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        '完了イベント
        RaiseEvent_AfterBgwKousin()
    End Sub
#End Region

#Region "FRM_D11_001_AfterBgwKousin（更新完了後の処理）"
    '=========================================================================
    '機能：更新完了後の処理
    '引数：sender 　 - (INP) (未使用)
    '戻値：(無し)
    '=========================================================================
    Private Sub FRM_D11_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        ' swErr_Msg collects failures of follow-up launches for m_BgKick.ErrMsg. swDoKousinFlg
        ' becomes True when a chained program was started, which stops the screen reset in
        ' Finally.
        Dim swErr_Msg As String = ""
        Dim swDoKousinFlg As Boolean = False

        Try
            ' The Do ... Loop runs once and acts as a block that Exit Do can leave early; the
            ' final Exit Do ends it.
            Do
                'ワーニングメッセージ表示
                If m_BgKousin.SaiWrnMsg <> "" Then
                    ' The warning is shown before the result check, so it appears even when the
                    ' save failed.
                    MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                If m_BgKousin.Result <> bgKousinResult.Ok Then
                    ' A failed save keeps its text in m_BgKousin.ErrMsg, with a generic message
                    ' filled in if it was empty, and skips every follow-up step. Finally still
                    ' resets the screen in that case.
                    If m_BgKousin.ErrMsg = "" Then
                        m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
                    Exit Do
                End If

                ' And evaluates both tests, but neither has side effects, so it behaves like
                ' AndAlso.
                If m_DataNo <> 0 And gunyCHECK_ZAIKO <> FKDef.genmKyokaKbn.Nasi Then
                    '在庫確認
                    Dim frmF23 As New FRM_FK23("5", m_DataNo, txtHaitYmd.Text.Trim(), txtEndYmd.Text.Trim())
                    ' DialogResult is read before the dialog is shown, so a Cancel already present
                    ' after construction means the dialog is never displayed.
                    If frmF23.DialogResult = DialogResult.Cancel Then
                        'キャンセル
                    Else
                        'OK・×
                        frmF23.ShowDialog(Me)
                    End If
                    frmF23.Dispose()
                    frmF23 = Nothing
                End If

                '自動採番した伝票Noの表示
                If m_BgKousin.DenNoMsg <> "" Then
                    MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                '納品書の即時発行
                If m_bLetSokudenNhn Then
                    ' A launched delivery note ends the block here, so linked purchase slips are
                    ' not offered and the screen is not reset in this pass.
                    swDoKousinFlg = Sokuden_Nouhin(swErr_Msg)
                    If swDoKousinFlg Then
                        Exit Do
                    End If
                End If

                '同時計上:仕入を行うか否か
                If FK01.gunyURI_USE_DOJISIR = FKDef.genmKyokaKbn.Ari Then
                    ' Linked purchase slips are counted as Length - 1: Length 3 is reported as 2
                    ' slips, and Length 1 means none. Deletion is offered only with delete
                    ' permission; otherwise the add, edit and relay path below runs.
                    If FK01_Kengen_CanDelete(m_nKyokaKbn_SirInp) AndAlso m_DoujiDeleteSirDataNo.Length > 1 Then
                        If MessageBox.Show("削除した売上伝票には" & m_DoujiDeleteSirDataNo.Length - 1 & "件の同時仕入伝票が存在します。" & ControlChars.CrLf & "同時仕入伝票の削除も行いますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            swDoKousinFlg = DoujiDeleteSir(swErr_Msg)
                            If swDoKousinFlg Then
                                Exit Do
                            End If
                        End If
                    Else
                        Dim swMsgHtuRelay As String = ""
                        Dim swMsgNew As String = ""
                        Dim swMsgEdt As String = ""
                        ' The prompt joins the edit, new and open-order relay messages in that
                        ' order, one per line, and ends with the question. Any empty message is
                        ' left out without a blank line.
                        Call Make_DoujiSirMeg(swMsgHtuRelay, swMsgNew, swMsgEdt)
                        If swMsgHtuRelay <> "" OrElse swMsgNew <> "" OrElse swMsgEdt <> "" Then
                            Dim swAllMsg As String = ""
                            If swMsgEdt <> "" Then
                                swAllMsg &= swMsgEdt
                            End If
                            If swMsgNew <> "" Then
                                swAllMsg &= If(swAllMsg <> "", ControlChars.CrLf, "") & swMsgNew
                            End If
                            If swMsgHtuRelay <> "" Then
                                swAllMsg &= If(swAllMsg <> "", ControlChars.CrLf, "") & swMsgHtuRelay
                            End If
                            swAllMsg &= ControlChars.CrLf & "を行いますか？"
                            If MessageBox.Show(swAllMsg, C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' The return value of DoujiSir_AddEdtRelay decides whether the
                                ' screen reset in Finally is skipped.
                                swDoKousinFlg = DoujiSir_AddEdtRelay(swErr_Msg)
                            End If
                        End If
                    End If
                End If
                Exit Do
            Loop

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            swErr_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Follow-up errors are not shown here; they are appended to m_BgKick.ErrMsg, separated
            ' by a blank line when text is already present.
            If swErr_Msg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf
                End If
                m_BgKick.ErrMsg &= swErr_Msg
            End If
            '後続の画面を起動しない場合
            If Not swDoKousinFlg Then
                '画面クリア・初期化
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub
#End Region

#Region "Make_DoujiSirMeg(メッセージ作成処理)"
    '***************************************************************
    'メソッド名     Make_DoujiSirMeg(メッセージ作成処理)
    '機能           同時仕入の確認メッセージを作成する
    '引数           I/O 変数名          内容
    '               O   PO_MsgHtuRelay  未入荷の同時発注伝票の仕入入力メッセージ
    '               O   PO_MsgNew       同時仕入（新規）メッセージ
    '               O   PO_MsgEdt       同時仕入（修正）メッセージ
    '****************************************************************/
    Private Sub Make_DoujiSirMeg(ByRef PO_MsgHtuRelay As String, ByRef PO_MsgNew As String, ByRef PO_MsgEdt As String)
        ' Outputs are cleared first, so an empty string means there is nothing of that kind to ask
        ' about.
        PO_MsgHtuRelay = ""
        PO_MsgNew = ""
        PO_MsgEdt = ""
        ' The Sumi flags are set before the permission checks, so they reflect only whether work
        ' is pending: Length 1, or a relay total of 0 or less, counts as done.
        m_BgKick.DoujiSir_Sumi = m_DoujiSir_New.Length <= 1
        m_BgKick.DoujiHtuSir_Sumi = (m_DoujiSir_New_HtuRelay.TotalCnt_HtuLst <= 0)
        m_BgKick.DoujiEditSir_Sumi = m_DoujiSir_Edit.Length <= 1
        ' Each message needs its own permission: add permission for relayed orders and new slips,
        ' edit permission for changed slips. For example, m_DoujiSir_New with Length 3 produces a
        ' count of 2.
        If FK01_Kengen_CanAdd(m_nKyokaKbn_SirInp) Then
            If m_DoujiSir_New_HtuRelay.TotalCnt_HtuLst <> 0 Then
                PO_MsgHtuRelay = m_DoujiSir_New_HtuRelay.TotalCnt_HtuLst.ToString() & "件の未入荷の同時発注伝票の仕入入力"
            End If
        End If
        If FK01_Kengen_CanAdd(m_nKyokaKbn_SirInp) Then
            If m_DoujiSir_New.Length - 1 <> 0 Then
                PO_MsgNew = (m_DoujiSir_New.Length - 1).ToString() & "件の同時仕入（新規）"
            End If
        End If
        If FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Then
            If m_DoujiSir_Edit.Length - 1 <> 0 Then
                PO_MsgEdt = (m_DoujiSir_Edit.Length - 1).ToString() & "件の同時仕入（修正）"
            End If
        End If
    End Sub
#End Region

#Region "Sokuden_Nouhin(納品書即時発行処理)"
    '***************************************************************
    'メソッド名     Sokuden_Nouhin(納品書即時発行処理)
    '機能           納品書を連続起動用のBG処理から起動する。
    '戻り値         内容
    '               True/False      起動した/起動しなかった
    '引数           I/O 変数名      内容
    '               O   PO_ErrMsg   エラーメッセージ
    '****************************************************************/
    Private Function Sokuden_Nouhin(ByRef PO_ErrMsg As String) As Boolean
        Dim Ret As Boolean = False
        Dim FncRtn As Integer
        Dim swNowTanmatu As String = ""
        Dim swDispGemn As String = ""

        Try
            PO_ErrMsg = ""

            With m_BgKick
                ' m_BgKick is reinitialized before any check, so a failed check still leaves it
                ' set up for this delivery-note task.
                .Initialize()           'BG起動情報を初期化
                .TaskType = bgKickType.KickNhn
                .TargetPgId = C_NHNLST_PGID

                'ＢＧ処理に渡すための会社ＣＤ等の情報をセット
                FK01.FK01_FncToTopGamenEx(Me.Handle, "")
                MyBase.Show()       'ＢＧ処理に渡すための情報をセットした後にオーナー画面を表示
                Com05.Com05_PathBuild(gstrExeDirNm, C_NHNLST_EXENAME, .ExeFullPath)
                ' The delivery note receives space-separated arguments: company, input person,
                ' terminal, terminal name, this window's handle as an integer, a fixed label and
                ' the saved slip's DATA_NO.
                .ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CInt(Me.Handle) & " 売上即伝 " & m_UriNew.DATA_NO

                '起動予約する納品書の実行可能チェック
                Dim Swu_RetHyoji As Integer = CheckHyojiPG(C_NHNLST_PGID, "納品書", "納品書の即時発行", PO_ErrMsg)
                ' A nonzero result from CheckHyojiPG returns False with the message that call set,
                ' before any lock is taken.
                If Swu_RetHyoji <> 0 Then
                    Exit Try
                End If

                '連続起動項目にロックをかける
                FncRtn = FK01.FK01_FncEntry_PGID(.TargetPgId, swNowTanmatu, swDispGemn, PO_ErrMsg, False)
                ' A positive result means the program is already open and is named by swDispGemn;
                ' that case replaces the message. Other nonzero results keep the message the call
                ' set. Both cases then add advice to run the program later from the menu.
                If FncRtn <> 0 Then
                    If FncRtn > 0 Then
                        PO_ErrMsg = "他端末もしくは自端末で 『" & swDispGemn & "』 が起動されているため、" & ControlChars.CrLf &
                                    "この端末で 『納品書』 を起動することはできません。"
                    End If
                    PO_ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "即時発行できませんので、後で[メニュー]→[納品書]で処理して下さい。"
                    Exit Try
                End If
                ' Records that the entry lock was taken; it is set only after FncEntry_PGID
                ' succeeds.
                .IsEntryOk = True

                'ログ書き込み（売上•請求）
                Call FK01_WriteOpeLog("発行", "納品書, 売上No: " & txtDenNo.Text)

                ' The launch runs on bgwKick. If that worker is still busy, RunWorkerAsync throws,
                ' and the Catch turns the exception into a message with a False result.
                bgwKick.RunWorkerAsync()

                Ret = True
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return Ret
    End Function
#End Region

#Region "DoujiDeleteSir(仕入削除処理)"
    '***************************************************************
    'メソッド名     DoujiDeleteSir(仕入削除処理)
    '機能           仕入入力処理を連続起動からBG起動する
    '戻り値         True/False      起動した/起動しなかった
    '引数           O   PO_ErrMsg   エラーメッセージ
    '****************************************************************/
    Private Function DoujiDeleteSir(ByRef PO_ErrMsg As String) As Boolean
        Dim Ret As Boolean = False
        Dim FncRtn As Integer
        Dim swNowTanmatu As String = ""
        Dim swDispGemn As String = ""

        Try
            PO_ErrMsg = ""
            ' Called once per linked purchase slip. An index of 0 or below starts a new chain and
            ' sets up m_BgKick; later calls reuse that setup and only advance the index.
            If m_BgKick.DoujiDeleteSirIdx <= 0 Then
                '初回起動
                With m_BgKick
                    'ＢＧ処理に渡すための情報を初期化
                    .Initialize()
                    .TaskType = bgKickType.KickDeleteSir
                    .TargetPgId = C_SIRINP_PGID
                    .DoujiDeleteSirIdx = 0

                    Com05.Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, .ExeFullPath)
                    ' Unlike the delivery-note launch, no data number is put on this command line.
                    m_BgKick.ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CInt(Me.Handle) & " 即時限定削除"
                End With
            Else
                ' Stops once every slip has been launched. With Length 3 the index goes from 0 to
                ' 1, then from 1 to 2, and the third call finds 2 > 1 and returns False.
                If m_BgKick.DoujiDeleteSirIdx > m_DoujiDeleteSirDataNo.Length - 2 Then
                    Exit Try
                End If
            End If

            ' The index runs from 1 to Length - 1 and never launches 0, which matches the slip
            ' count shown in the prompt.
            m_BgKick.DoujiDeleteSirIdx += 1

            'ＢＧ処理に渡すための会社ＣＤ等の情報をセット
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()       'ＢＧ処理に渡すための情報をセットした後にオーナー画面を表示

            '起動予約する仕入入力の実行可能チェック
            Dim Swu_RetHyoji As Integer = CheckHyojiPG(C_SIRINP_PGID, "仕入入力", "同時仕入削除処理", PO_ErrMsg)
            If Swu_RetHyoji <> 0 Then
                ' The value 256 makes later calls stop at the bound check above whenever the array
                ' holds fewer than 258 entries, and it keeps them out of the first-call branch.
                m_BgKick.DoujiDeleteSirIdx = 256
                Exit Try
            End If

            FncRtn = FK01.FK01_FncEntry_PGID(m_BgKick.TargetPgId, swNowTanmatu, swDispGemn, PO_ErrMsg, False)
            If FncRtn <> 0 Then
                If FncRtn > 0 Then
                    PO_ErrMsg = "他端末もしくは自端末で 『" & swDispGemn & "』 が起動されているため、" & ControlChars.CrLf &
                                "この端末で 『仕入入力』 を起動することはできません。"
                End If
                PO_ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "同時仕入削除できませんので、後で[メニュー]→[仕入入力]で処理して下さい。"
                m_BgKick.DoujiDeleteSirIdx = 256
                Exit Try
            End If
            m_BgKick.IsEntryOk = True

            bgwKick.RunWorkerAsync()

            Ret = True
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            ' An exception ends the chain through the same index value as a failed check.
            m_BgKick.DoujiDeleteSirIdx = 256
        End Try

        Return Ret
    End Function
#End Region
End Class
