' Converts shipped order data into sales records and, when DOUJI_SIR is set, into simultaneous
' purchase records, all inside one database transaction. MakeJyuRelayData loads the tax
' classification tables and opens a progress form. MakeUriLst reads the order rows and groups them
' by JDATA_NO into m_UriHdLst. The sales rows are then inserted, the purchase list and rows follow
' if required, and after commit a result file is written. The module-level lists carry data
' between these steps and are cleared at the start of each run. Results are 0 for success, 100 for
' cancel, -100/-150 from the insert routines, and -255 otherwise.
Option Strict On
Option Explicit On

Partial Module PurchaseConversionModule

    '****************************************************************************
    'モジュール　　　：　受注データを売上/仕入へコピーするモジュール
    '
    '　機能　　　　　：　出荷データの作成を行う
    '
    '****************************************************************************

#Region "モジュール内で使う定数宣言"

    Private Const C_DENPYOUZEI_HINMEI As String = "消費税"

    Private Const C_IS_COPY_TEKI_ON_RELAYINPUT As Boolean = True

    Private Const C_AUTOSET_CHOKUSOSAKI_HINDOMAX As Boolean = False

    ''' <summary>
    ''' Progress step captions, passed to FRM_COM09_001 in this order. The two sales steps come
    ''' first and the two purchase steps are appended only when DOUJI_SIR is set, so MakeUriLst
    ''' reports its progress on step 0.
    ''' </summary>
    Private Const C_NOTICE_MAKE_URIDATA_FROM_JYUDATA As String = "受注データの読み込み"
    Private Const C_NOTICE_INSERT_URIDATA As String = "売上データの登録"
    Private Const C_NOTICE_MAKE_DOUJI_SIRDATA As String = "同時仕入処理のためのデータ解析"
    Private Const C_NOTICE_INSERT_SIRDATA As String = "仕入データの登録"

#End Region

#Region "モジュール内で使う独自型宣言"

#End Region

#Region "モジュール内で使うクラスのインスタンス生成"

    Public g_clsUri As CLS_D11_Uri
    Public HtuAccess As CLS_D21_Htu
    Public PurchaseSlipService As CLS_D31_Sir
    Public CollectionRecords As CLS_M23_Kaisyu
    Public g_clsSirsk As CLS_M42_Sirsk

#End Region

#Region "モジュール内で使う構造体・列挙体・クラス定義"

#End Region

#Region "モジュール内で使う変数宣言"

    Public TaxRates() As MDL_FK14.gtypFK14Kazei
    Public g_DenkuUriAll() As FK07.gtypFK07Denku
    Public g_DenkuSirAll() As FK07.gtypFK07Denku

    ''' <summary>
    ''' Tax classification tables for sales (m_KazeiUri) and purchases (TaxClassTable), reloaded by
    ''' FK07_SetKazeiLst on every MakeJyuRelayData run. A negative return from either load ends the
    ''' run before the progress form or transaction exists.
    ''' </summary>
    Private m_KazeiUri() As FK07.gtypFK07Kazei
    Private TaxClassTable() As FK07.gtypFK07Kazei

    '      売上管理マスタ(出荷すべき対象データのみ)を受注SEQ単位に読み込んだ内容を保持
    Private m_UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)
    '      仕入管理マスタを同時仕入SEQ単位に読み込んだ内容を保持
    Private _pendingHeaders As New List(Of CLS_D31_Sir.gtypSirHd)
    '   背景色にて表示するために 即伝の連番(売上管理マスタのインデックス)を保持
    Private m_SokudenIdxLst As New List(Of Integer)

    '2022/12/17 初期値は空文字
    '   警告チェックのための用途（対象料率の消費税品名）保持
    Public TaxItemCategoryCode As String = ""

    Private m_SetMeiSeq As Integer

    '   中継データに紐付いていない伝票番号(及び行番)一覧
    Private m_UnRelayHtuNoLst As New List(Of typUnRelayHtuNo)

#End Region

#Region "モジュール内で使うローカルなサブルーチン・関数機能"
#End Region

    '****************************************************************************
    'サブルーチン名  :   MakeJyuRelayData
    '機能　          :   変換時点の受注データから売上/仕入データを作成する　
    '****************************************************************************
    Public Function MakeJyuRelayData(ByVal PI_OwnerForm As System.Windows.Forms.Form _
                                            , ByVal PI_SijiJoken As gtypSijiJoken _
                                            , ByVal PI_ResultFileFullPath As String _
                                            , ByRef PO_UriTrkHdCnt As Integer _
                                            , ByRef PO_UriSokudenDataNo As List(Of Integer) _
                                            , ByRef PO_SirTrkHdCnt As Integer _
                                            , ByRef PO_ErrMsg As String _
                                            , ByRef PO_SaiWrnMsg As String _
                                            ) As Integer          'Return

        ' -255 is the generic failure code. It remains the result for every early exit except
        ' cancel (100) and the -100/-150 codes passed up from the insert routines, and also when
        ' an exception is caught.
        MakeJyuRelayData = -255
        Dim intRtn As Integer
        Dim strNowDateTime As String
        Dim PW_frmSyori As FRM_COM09_001 = Nothing
        Dim sAddMsgUri As String = ""
        Dim sAddMsgSir As String = ""
        Dim bFlagTrans As Boolean = False
        Dim st As System.IO.StreamWriter = Nothing

        Try
            PO_UriTrkHdCnt = 0
            PO_UriSokudenDataNo.Clear()
            PO_SirTrkHdCnt = 0
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' The lists are cleared here as well as in MakeUriLst, so a run that stops during the
            ' tax-table load holds no headers or indices from an earlier run.
            m_UriHdLst.Clear()
            m_SokudenIdxLst.Clear()
            _pendingHeaders.Clear()
            m_UnRelayHtuNoLst.Clear()

            intRtn = FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Uri, m_KazeiUri, Nothing, PO_ErrMsg, False)
            If (intRtn < 0) Then
                GoTo proc_end
            End If
            intRtn = FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Sir, TaxClassTable, Nothing, PO_ErrMsg, False)
            If (intRtn < 0) Then
                GoTo proc_end
            End If

            If PI_SijiJoken.DOUJI_SIR Then
                '   処理の進行状態表示（同時仕入有りの場合）
                PW_frmSyori = New FRM_COM09_001(PI_OwnerForm, True _
                                                , New String() {C_NOTICE_MAKE_URIDATA_FROM_JYUDATA _
                                                              , C_NOTICE_INSERT_URIDATA _
                                                              , C_NOTICE_MAKE_DOUJI_SIRDATA _
                                                              , C_NOTICE_INSERT_SIRDATA})
            Else
                '   処理の進行状態表示（同時仕入無しの場合）
                PW_frmSyori = New FRM_COM09_001(PI_OwnerForm, True _
                                                , New String() {C_NOTICE_MAKE_URIDATA_FROM_JYUDATA _
                                                              , C_NOTICE_INSERT_URIDATA})
            End If
            ' MakeUriLst runs before the transaction opens, so a read error or cancel here needs
            ' no rollback. 100 means the user cancelled and is passed through; any other non-zero
            ' leaves -255.
            intRtn = MakeUriLst(PW_frmSyori, PI_SijiJoken, PO_ErrMsg)
            If (intRtn <> 0) Then
                If intRtn = 100 Then
                    MakeJyuRelayData = 100
                End If
                GoTo proc_end
            End If

            ' From here bFlagTrans marks an open transaction. Any exit before Commit passes
            ' through Finally and rolls back, so a failure in the purchase step also undoes the
            ' sales rows already inserted in this run.
            If (FK01.gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo proc_end
            Else
                bFlagTrans = True
            End If

            ' One server timestamp is taken and passed to both insert routines, so the sales and
            ' purchase rows of a run share the same time value.
            strNowDateTime = FK01.gcnnMain.GetSvrTime(False)

            '   売上データ追加
            intRtn = InsertUriDataFromList(PW_frmSyori, strNowDateTime, PO_ErrMsg, sAddMsgUri)
            ' Insert result codes: -100 and -150 are returned to the caller unchanged. Other
            ' values at or below -100 and any unrecognised code give -255, 0 continues, and 100 is
            ' a cancel.
            If (intRtn <= -100) Then
                If intRtn = -150 OrElse intRtn = -100 Then
                    MakeJyuRelayData = intRtn
                    GoTo proc_end
                Else
                    GoTo proc_end
                End If
            ElseIf intRtn = 0 Then
                '   処理続行
                PO_UriTrkHdCnt = m_UriHdLst.Count
                '   背景色対象の連番(売上管理マスタのインデックス)リストを作成
                PO_UriSokudenDataNo.Clear()
                ' m_SokudenIdxLst holds positions in m_UriHdLst. For example, indices {0, 2} yield
                ' the DATA_NO of the first and third sales headers, which the caller receives for
                ' background colouring.
                For i As Integer = 0 To m_SokudenIdxLst.Count - 1
                    PO_UriSokudenDataNo.Add(m_UriHdLst(m_SokudenIdxLst(i)).DATA_NO)
                Next

            ElseIf intRtn = 100 Then
                MakeJyuRelayData = intRtn
                GoTo proc_end
            Else
                GoTo proc_end
            End If

            '２０１１／７／２９ 同時仕入は売上の登録した後に作成処理を行う。
            If PI_SijiJoken.DOUJI_SIR Then
                '   仮データ(出荷対象データのみ)を同時仕入SEQ単位の塊に変換
                intRtn = MakeSirLst(PW_frmSyori, PO_ErrMsg)
                If (intRtn <> 0) Then
                    If intRtn = 100 Then
                        MakeJyuRelayData = 100
                    End If
                    GoTo proc_end
                End If

                '   仕入データ追加
                intRtn = InsertSirDataFromList(PW_frmSyori, strNowDateTime, PO_ErrMsg, sAddMsgSir)
                If (intRtn <= -100) Then
                    If intRtn = -150 OrElse intRtn = -100 Then
                        MakeJyuRelayData = intRtn
                        GoTo proc_end
                    Else
                        GoTo proc_end
                    End If
                ElseIf intRtn = 100 Then
                    MakeJyuRelayData = intRtn
                    GoTo proc_end
                ElseIf (intRtn <> 0) Then
                    GoTo proc_end
                End If

                ' The purchase header count is set only after a successful purchase insert;
                ' without simultaneous purchase it stays 0.
                PO_SirTrkHdCnt = _pendingHeaders.Count
            End If

            ' Commit happens before the result file is written, so the rollback in Finally covers
            ' only failures up to this point.
            FK01.gcnnMain.Commit()
            bFlagTrans = False

            '   結果ファイル書込み
            st = My.Computer.FileSystem.OpenTextFileWriter(PI_ResultFileFullPath, False, System.Text.Encoding.Default)
            WriteResultFile(st, PI_SijiJoken.DOUJI_SIR)
            '   画面表示用 警告メッセージの作成
            If (sAddMsgUri.Trim <> "") Then
                If (sAddMsgSir.Trim <> "") Then
                    PO_SaiWrnMsg = sAddMsgUri & vbCrLf & vbCrLf & sAddMsgSir
                Else
                    PO_SaiWrnMsg = sAddMsgUri
                End If
            Else
                If (sAddMsgSir.Trim <> "") Then
                    PO_SaiWrnMsg = sAddMsgSir
                Else
                    '   Nothing To Do
                End If
            End If

            MakeJyuRelayData = 0
            GoTo proc_end

        Catch ex As Exception
            ' StackTrace frame 0 is the current method, so the message names this function and its
            ' declaring type. The return value stays at its last assigned value.
            Dim stMsg As New StackTrace
            Dim sf As StackFrame
            sf = stMsg.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            Exit Function
        Finally
            ' Leaving the Try block by GoTo proc_end, Exit Function or an exception always runs
            ' Finally, so an uncommitted transaction is rolled back on each of these paths.
            If (bFlagTrans) Then
                FK01.gcnnMain.RollBack()
                bFlagTrans = False
            End If
            ' The form and writer are closed in separate guarded blocks, so a failure closing one
            ' neither skips the other nor replaces the function result.
            Try
                If PW_frmSyori IsNot Nothing Then
                    PW_frmSyori.Close()
                    PW_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If st IsNot Nothing Then
                    st.Close()
                    st = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

proc_end:

    End Function

#Region "モジュール内で使うローカルなサブルーチン・関数機能"

    '****************************************************************************
    'サブルーチン名  :   MakeUriLst
    '機能　          :   画面から指定された抽出条件に基づいて
    '　　　　　　　　　　売上管理マスタが出荷すべきデータかどうかを判定し、
    '　　　　　　　　　　出荷すべきデータを受注SEQ単位に集めたリストを作成する
    '****************************************************************************
    Private Function MakeUriLst(ByRef PI_frmSyori As FRM_COM09_001 _
                , ByVal PI_SijiJoken As gtypSijiJoken _
                , ByRef PO_ErrMsg As String _
                ) As Integer          'Return

        ' Rows are expected in JDATA_NO order. Consecutive rows with the same value form one sales
        ' header with its detail lines, and a header is flushed when the value changes and once
        ' more after the loop.
        MakeUriLst = -255
        Dim intRtn As Integer
        Dim strSql As String
        Dim dst As DataSet = Nothing
        Dim intResult As Com01Def.Com01Err

        '   次の受注SEQの塊の売上内容を保持
        Dim stUriHd As New CLS_D11_Uri.gtypUriHd
        '   次の受注SEQの塊の特殊登録情報を保持
        Dim stTokskJyuLast As New typToksk
        '   次の受注SEQの塊の入力順序情報を保持
        Dim stSort As New BillingCustomerInfo
        '   請求締日算出の為の特殊関数呼出しの為のパラメータを保持
        Dim stArgs As New FK01.gtypSimeYmdChkArgs

        '   1売上明細(入力明細)の金額情報を保持
        Dim stBd As New typBdTotal
        '   消費税のある売上単価により複数存在する消費税行がある場合，合算分を保持
        Dim lstTotalByZeirit As New List(Of typTotalByZeirit)
        ' Decides at the end of a group whether that group is kept. It is reset to False when a
        ' new JDATA_NO starts and is passed to MakeUriBd_from_JyuBd for each row; a group is added
        ' to the list only if the flag is True when the group ends.
        Dim bWriteLastHd As Boolean = False


        Try
            m_UriHdLst.Clear()
            m_SokudenIdxLst.Clear()
            PO_ErrMsg = ""

            '   次の受注SEQの塊情報を初期化
            stUriHd.Initialize()
            '   1売上明細(入力明細)内の金額情報を初期化
            stBd.Initialize()
            lstTotalByZeirit.Clear()

            '   売上管理マスタ読み込みのためのSQL文をセット
            strSql = MakeSqlRead(PI_SijiJoken)

            dst = New DataSet
            ' Inv is reported as "no order data to ship", separately from a read failure, but both
            ' return -255.
            intResult = FK01.gcnnMain.ExecuteAdapter(strSql, dst, "")
            If (intResult) <> (Com01Def.Com01Err.Ok) Then
                If (intResult = Com01Def.Com01Err.Inv) Then
                    PO_ErrMsg = "出荷対象となる受注データはありませんでした。"
                    GoTo proc_end
                Else
                    PO_ErrMsg = "受注データの読み込みに失敗しました。"
                    GoTo proc_end
                End If
            Else
                With dst.Tables(0)
                    '   処理の進行状態表示
                    PI_frmSyori.ShowProgress(0, 0, .Rows.Count)

                    For ixRow As Integer = 0 To .Rows.Count - 1
                        Dim drData As DataRow = .Rows(ixRow)

                        ' A change of JDATA_NO closes the current group. Example: for rows with
                        ' JDATA_NO 5, 5, 7, the header for 5 is built from the first row and gets
                        ' two details, then the third row flushes 5 and starts 7.
                        If CType(drData.Item("JDATA_NO"), Integer) <> stUriHd.JDATA_NO Then
                            '   次の売上管理の塊
                            '   ※売上単価別内訳行以外は上位行情報構築済み

                            '   上位行情報はすでに存在している
                            If (stUriHd.Bd.Count > 0) Then

                                '   即伝FLGはmin(次の売上管理の塊単位)を採用するので
                                '   最後の受注明細行を処理する時点で判定を行う。
                                If bWriteLastHd = True Then
                                    '   上位行(消費税行を示す売上明細上は“手入力(単価無し)消費税”)情報追加
                                    intRtn = UpdateUriStruct(stUriHd, stTokskJyuLast, stSort, stArgs, lstTotalByZeirit, PO_ErrMsg)
                                    If (intRtn <> 0) Then
                                        GoTo proc_end
                                    End If
                                    '   売上管理の塊のリストに追加
                                    m_UriHdLst.Add(stUriHd)
                                    '   背景色対象リストに追加
                                    '２０１２／２／９ 途中解約・伝票訂正の場合は即伝とはならないため対象にしない
                                    If (stTokskJyuLast.NHN_PRN_FL <> 0) Then
                                        m_SokudenIdxLst.Add(m_UriHdLst.Count - 1)
                                    End If
                                End If
                            End If

                            '   特殊登録情報読み込み
                            SetTokskStruct(drData, stTokskJyuLast, stSort, stArgs)

                            '   上位行情報構築
                            intRtn = MakeUriHd_from_JyuHd(drData, PI_SijiJoken, stArgs, stUriHd, PO_ErrMsg)
                            If (intRtn <> 0) Then
                                GoTo proc_end
                            End If

                            ' Per-detail amounts and per-rate tax totals are reset for each group,
                            ' so amounts do not carry over between headers.
                            stBd.Initialize()
                            lstTotalByZeirit.Clear()

                            bWriteLastHd = False

                        End If

                        '   売上明細行構築
                        intRtn = MakeUriBd_from_JyuBd(drData, stUriHd, stBd, lstTotalByZeirit, bWriteLastHd, PO_ErrMsg)
                        If (intRtn <> 0) Then
                            GoTo proc_end
                        End If

                        '   処理の進行状態表示
                        PI_frmSyori.ShowProgress(0, ixRow + 1, .Rows.Count)
                        ' DoEvents lets the progress form repaint and register the cancel button
                        ' between rows. A cancel returns 100 and leaves the partly built list in
                        ' place.
                        Application.DoEvents()

                        If (PI_frmSyori.CancelClicked) Then
                            MakeUriLst = 100
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo proc_end
                        End If

                    Next

                    ' The last group has no following JDATA_NO change, so it is flushed here under
                    ' the same rules as inside the loop.
                    If (stUriHd.Bd.Count > 0) Then

                        If bWriteLastHd = True Then
                            '   上位行(消費税行を示す売上明細上は“手入力(単価無し)消費税”)情報追加
                            intRtn = UpdateUriStruct(stUriHd, stTokskJyuLast, stSort, stArgs, lstTotalByZeirit, PO_ErrMsg)
                            If (intRtn <> 0) Then
                                GoTo proc_end
                            End If

                            '   売上管理の塊のリストに追加
                            m_UriHdLst.Add(stUriHd)
                            '２０１２／２／９ 途中解約・伝票訂正の場合は即伝とはならないため対象にしない
                            If (stTokskJyuLast.NHN_PRN_FL <> 0) Then
                                m_SokudenIdxLst.Add(m_UriHdLst.Count - 1)
                            End If
                        End If

                    End If
                End With
            End If

            MakeUriLst = 0
            GoTo proc_end

        Catch ex As Exception
            Dim stMsg As New StackTrace
            Dim sf As StackFrame
            sf = stMsg.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            Exit Function
        Finally
            Try
                If dst IsNot Nothing Then
                    ' The DataSet is disposed on every exit, including GoTo proc_end and caught
                    ' exceptions.
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

proc_end:

    End Function

#End Region

End Module
