''' <summary>
''' Opens a shared order lookup dialog and collects the rows picked there, and reads order header
''' rows (current and deleted history) from the database into structures. ShowSansyo resets the
''' module-level m_SansyoInfo, builds FRM_FK03_JYU from the initial conditions only when no form
''' instance exists yet, shows it modally, and then copies back SelLst if IsSelected was set.
''' EndSansyo closes and drops that instance, so the next call builds a new one. GetOneDenpyoWithLog
''' and GetDenpyoLstWithLog both run the UNION query from MakeSqlRead through gcnnMain and turn rows
''' into gtypFK03Jyu values with SetToStruct. Results come back as integer codes, with error text
''' either shown in a message box or returned through PO_ErrMsg.
''' </summary>
Public Module FK03Jyu
    ''' <summary>
    ''' Used as the caption of the warning box that ShowSansyo shows on an exception.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Jyu"

    '参照（コール）フォーム（自動生成）のコピー
    Public m_SansyoForm As FRM_FK03_JYU

    '参照（コール）フォームの処理情報構造体（自動生成）のコピー
    Public m_SansyoInfo As gtypFK03JyuInfo
#Region "受注参照QuarySB(請求)参照関連"
    '参照（コール）フォーム（自動生成）のコード
    '機能：開始処理
    '引数：O PO_SelLst            -O:選択したレコードのリスト
    '    ：I PI_InitialCond_SyukkaFl -I:参照フォーム表示時の出荷フラグの初期値
    '    ：I PI_CanMultiSelect    -I:複数選択を許すか否か
    '    ：I PI_InitialCond_LogData -I:参照フォーム表示時の履歴データの表示状態の初期値
    '備考：

    Public Function ShowSansyo(ByRef PI_OwnerForm As Form _
    , ByRef PO_SelLst As List(Of gtypFK03Jyu) _
    , Optional PI_InitialCond_SyukkaFl As genmFK03InitialCond_SyukkaFl = genmFK03InitialCond_SyukkaFl.Any _
    , Optional PI_CanMultiSelect As Boolean = False _
    , Optional PI_CanUseDenpyoHyouji As Boolean = False _
    , Optional PI_InitialCond_LogData As genmFK03JyuInitialCond_LogData = genmFK03JyuInitialCond_LogData.OutOfUse) As Integer


        Dim strErrMsg As String = ""
        ' -255 stays as the result whenever the Try exits early or throws; 0 means a selection was
        ' returned and 100 means the dialog closed without one. A negative result also makes the
        ' Finally block dispose the form.
        Dim intRetCD As Integer = -255
        Dim typInitialCond As gtypFK03JyuInitialCond
        Try
            strErrMsg = ""
            ' The caller's list is emptied first, so on 100 or -255 it comes back empty. The
            ' Initialize that follows gives m_SansyoInfo a new SelLst and clears IsSelected and
            ' LetFormClose, so no result from an earlier display carries into this one.
            PO_SelLst.Clear()

            '初期化
            m_SansyoInfo.Initialize()

            '画面の生成
            If m_SansyoForm Is Nothing Then
                '画面作成
                typInitialCond.Default_SyukkaFl = PI_InitialCond_SyukkaFl
                ' The initial conditions are applied only when a new form is built. While
                ' m_SansyoForm still holds an instance from an earlier call, that instance is
                ' shown again and these parameters are ignored; call EndSansyo first to make new
                ' conditions take effect.
                typInitialCond.CanMultiSelect = PI_CanMultiSelect
                typInitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                typInitialCond.Default_LogData = PI_InitialCond_LogData
                ' If the new form's DialogResult is already Abort right after construction, Exit
                ' Try leaves the result at -255, so Finally disposes it and clears m_SansyoForm.
                m_SansyoForm = New FRM_FK03_JYU(typInitialCond)
                '画面が閉じている時は終了
                If m_SansyoForm.DialogResult = DialogResult.Abort Then Exit Try
            End If
            '画面を表示
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            '終了処理
            If m_SansyoInfo.IsSelected Then
                ' PO_SelLst is ByRef, so the caller's variable now refers to the same list object
                ' as m_SansyoInfo.SelLst rather than to the list it passed in, which was cleared
                ' above.
                PO_SelLst = m_SansyoInfo.SelLst
                intRetCD = 0
            Else
                intRetCD = 100
            End If

        Catch oExcept As Exception
            ' Frame 0 is this method, so the message ends with the module type and ShowSansyo as
            ' the place of failure.
            Dim st As New StackTrace()
            Dim f As StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message _
            & vbCrLf & vbCrLf _
            & f.GetMethod.ReflectedType.ToString() & vbCrLf _
            & f.GetMethod.Name
        Finally
            ' Only the -255 path drops the form. After a normal close it stays in m_SansyoForm and
            ' is reused by the next call. An exception during disposal is swallowed so that it
            ' cannot replace the original message.
            If intRetCD < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch oExcept As Exception
                End Try
            End If
            'エラーメッセージが設定されている時は表示する
            If strErrMsg <> "" Then
                ' This box is the only error report ShowSansyo gives, because it returns no
                ' message text to the caller.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return intRetCD
    End Function

    '参照フォーム（自動生成）の終了指令
    Public Sub EndSansyo()
        ' Does nothing when no form exists, and any exception from closing is swallowed, so the
        ' caller never sees a failure here.
        Try
            If Not m_SansyoForm Is Nothing Then
                ' LetFormClose is raised before Close so that it is already set while the form
                ' handles its own closing; the next ShowSansyo resets it to False through
                ' Initialize.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                ' Clearing the reference forces the next ShowSansyo to build a new form with
                ' whatever initial conditions it is then given.
                m_SansyoForm = Nothing
            End If
        Catch oExcept As Exception
        End Try
    End Sub

    '参照フォーム（自動生成）用関数
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypFK03Jyu, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 with PO_Struct filled, or 15 when ExecuteAdapter reports Com01Err.Inv, with
        ' PO_ErrMsg left empty. Any other read failure or exception returns -255 with PO_ErrMsg
        ' set.
        Dim intRetCd As Integer = -255
        Dim intSqlRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim dst As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '受注データ読み込みのSQL文作成
            strSql = MakeSqlRead(PI_DataNo, "")
            ' The SQL built above filters only by PI_DataNo, because the empty order number adds
            ' no JYU_NO condition. With PI_DataNo = 0 no data number condition is added either, so
            ' every current and deleted row of the company is read.
            dst = New DataSet
            '受注データの読み込み
            intSqlRtn = gcnnMain.ExecuteAdapter(strSql, dst, "")
            If intSqlRtn <> Com01Def.Com01Err.Ok Then
                If intSqlRtn = Com01Def.Com01Err.Inv Then
                    intRetCd = 15
                    Exit Try
                End If
                PO_ErrMsg = "受注データ、受注履歴データの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first row is used. Since MakeSqlRead sorts by DEN_YMD, JDATA_NO and MNT_YMD
            ' descending, this picks whichever current or deleted history row with that data
            ' number sorts first. With no rows at all, Rows(0) throws and the Catch turns it into
            ' -255 with the exception text.
            SetToStruct(dst.Tables(0).Rows(0), PO_Struct)
            intRetCd = 0

        Catch oExcept As Exception
            Dim st As New StackTrace()
            ' As in ShowSansyo, frame 0 is this method, but here the text goes back to the caller
            ' through PO_ErrMsg instead of a message box.
            Dim f As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message _
            & vbCrLf & vbCrLf _
            & f.GetMethod.ReflectedType.ToString() & vbCrLf _
            & f.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every path, including the early exits through Exit
                ' Try.
                If Not dst Is Nothing Then
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch oExcept As Exception
            End Try
        End Try
        Return intRetCd
    End Function
    '参照フォーム（自動生成）用関数
    '読み込みデータを受注番号で取得
    Public Function GetDenpyoLstWithLog(ByVal PI_JyuNo As String, ByRef PO_DataList As List(Of gtypFK03Jyu), ByRef PO_ErrMsg As String) As Integer
        ' Uses the same codes as GetOneDenpyoWithLog: 0, then 15 for Com01Err.Inv, and -255
        ' otherwise. A Nothing list also gives -255 with a message, and nothing is read in that
        ' case.
        Dim intRetCd As Integer = -255
        Dim intSqlRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim dst As DataSet = Nothing
        Dim SRRow As DataRow

        ' One structure is reused for every row. Because gtypFK03Jyu is a value type, each Add
        ' stores a separate copy, and SetToStruct re-initializes it before filling.
        Dim typOneData As New gtypFK03Jyu

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "受注データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            '受注データ読み込みのSQL文作成
            strSql = MakeSqlRead(0, PI_JyuNo)
            ' The SQL built above filters by order number only, since PI_DataNo 0 adds no data
            ' number condition. The list can therefore hold the current header plus deleted
            ' history rows for that number, in the query's descending order.
            dst = New DataSet
            '受注データの読み込み
            intSqlRtn = gcnnMain.ExecuteAdapter(strSql, dst, "")
            If intSqlRtn <> Com01Def.Com01Err.Ok Then
                If intSqlRtn = Com01Def.Com01Err.Inv Then
                    intRetCd = 15
                    Exit Try
                End If
                PO_ErrMsg = "受注データ、受注履歴データの読み込みに失敗しました。"
                Exit Try
            End If

            With dst.Tables(0)
                ' An empty result leaves the list empty and still returns 0.
                For intI As Integer = 0 To .Rows.Count - 1
                    SRRow = .Rows(intI)
                    SetToStruct(SRRow, typOneData)
                    PO_DataList.Add(typOneData)
                Next
            End With

            intRetCd = 0

        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim f As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message _
            & vbCrLf & vbCrLf _
            & f.GetMethod.ReflectedType.ToString() & vbCrLf _
            & f.GetMethod.Name
        Finally
            Try
                If Not dst Is Nothing Then
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch oExcept As Exception
            End Try
        End Try
        Return intRetCd
    End Function
    '伝票情報取得用SQL文の作成
    Private Function MakeSqlRead(ByVal PI_DataNo As Integer, ByVal PI_JyuNo As String) As String
        ' Builds one SELECT over a derived table JHA. It takes the current headers from D06_JYU_HD
        ' with a literal LOG_FL of 0, UNION ALL the rows of DR06_JYU_HD_LOG whose LOG_FL equals
        ' genmLogKbn.Delete. Both branches must list the same columns in the same order, because
        ' UNION ALL matches them by position and the result takes the first branch's column names,
        ' which SetToStruct reads.
        Dim strSqlTxt As String = ""

        strSqlTxt = ""
        strSqlTxt = strSqlTxt & "SELECT "
        strSqlTxt = strSqlTxt & " JHA.* "
        strSqlTxt = strSqlTxt & "FROM "
        strSqlTxt = strSqlTxt & " ("

        'D06_JYU_HD
        strSqlTxt = strSqlTxt & "("
        strSqlTxt = strSqlTxt & "SELECT "
        strSqlTxt = strSqlTxt & " JH.KAISYA_CD, "
        strSqlTxt = strSqlTxt & " JH.JDATA_NO, "
        strSqlTxt = strSqlTxt & " JH.JYU_NO, "
        strSqlTxt = strSqlTxt & " JH.SETL_YMD, "
        strSqlTxt = strSqlTxt & " JH.DEN_YMD, "
        strSqlTxt = strSqlTxt & " JH.SIYO_NITTEI, "
        strSqlTxt = strSqlTxt & " JH.START_YMD, "
        strSqlTxt = strSqlTxt & " JH.HAIT_YMD, "
        strSqlTxt = strSqlTxt & " JH.HAIT_TIME, "
        strSqlTxt = strSqlTxt & " JH.HAIT_KBN, "
        strSqlTxt = strSqlTxt & " JH.HAIT_JOKEN, "
        strSqlTxt = strSqlTxt & " JH.END_YMD, "
        strSqlTxt = strSqlTxt & " JH.HENK_TIME, "
        strSqlTxt = strSqlTxt & " JH.HENK_KBN, "
        strSqlTxt = strSqlTxt & " JH.HENK_JOKEN, "
        strSqlTxt = strSqlTxt & " JH.KIKAN, "
        strSqlTxt = strSqlTxt & " JH.TIKU_CD, "
        strSqlTxt = strSqlTxt & " JH.TOKSK_TNO, "
        strSqlTxt = strSqlTxt & " JH.SEQSK_CD, "
        strSqlTxt = strSqlTxt & " JH.TOKSK_CD, "
        strSqlTxt = strSqlTxt & " JH.TOKSK_NM1, "
        strSqlTxt = strSqlTxt & " JH.TOKSK_NM2, "
        strSqlTxt = strSqlTxt & " JH.GOTANTOU, "
        strSqlTxt = strSqlTxt & " JH.SIME_TYPE, "
        strSqlTxt = strSqlTxt & " JH.GENKAKE_FL, "
        strSqlTxt = strSqlTxt & " JH.TAX_PROC_FL, "
        strSqlTxt = strSqlTxt & " JH.TAN_CD, "
        strSqlTxt = strSqlTxt & " JH.BUKA_CD, "
        strSqlTxt = strSqlTxt & " JH.JIGYOU_CD, "
        strSqlTxt = strSqlTxt & " JH.KENMEI, "
        strSqlTxt = strSqlTxt & " JH.NOUNYU_CD, "
        strSqlTxt = strSqlTxt & " JH.NOUNYU_NM1, "
        strSqlTxt = strSqlTxt & " JH.NOUNYU_NM2, "
        strSqlTxt = strSqlTxt & " JH.POST_NO, "
        strSqlTxt = strSqlTxt & " JH.ADR1, "
        strSqlTxt = strSqlTxt & " JH.ADR2, "
        strSqlTxt = strSqlTxt & " JH.TELNO, "
        strSqlTxt = strSqlTxt & " JH.TEKI_CD, "
        strSqlTxt = strSqlTxt & " JH.TEKI_NM1, "
        strSqlTxt = strSqlTxt & " JH.TEKI_NM2, "
        strSqlTxt = strSqlTxt & " JH.MEMO, "
        strSqlTxt = strSqlTxt & " JH.CHECK_FL, "
        strSqlTxt = strSqlTxt & " JH.DENHA_FL, "
        strSqlTxt = strSqlTxt & " JH.TRK_YMD, "
        strSqlTxt = strSqlTxt & " JH.MNT_YMD, "
        strSqlTxt = strSqlTxt & " JH.CHG_YMD, "
        strSqlTxt = strSqlTxt & " JH.INPMAN, "
        strSqlTxt = strSqlTxt & " JH.CNTER, "
        ' The current table has no such column here, so a constant 0 is supplied to keep both
        ' branches the same width.
        strSqlTxt = strSqlTxt & " 0 AS LOG_FL, "    '履歴区分
        ' LEFT JOIN with ISNULL keeps headers whose code has no master row and gives an empty name
        ' instead of NULL, which CStr in SetToStruct could not convert.
        strSqlTxt = strSqlTxt & " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        strSqlTxt = strSqlTxt & " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, "
        strSqlTxt = strSqlTxt & " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        strSqlTxt = strSqlTxt & " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "

        strSqlTxt = strSqlTxt & "FROM "
        strSqlTxt = strSqlTxt & " D06_JYU_HD AS JH "
        ' Each master join also matches KAISYA_CD, so names come only from master rows of the same
        ' company.
        strSqlTxt = strSqlTxt & " LEFT JOIN M27_TIKU AS TI ON "
        strSqlTxt = strSqlTxt & "  (JH.KAISYA_CD = TI.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JH.TIKU_CD = TI.TIKU_CD) "
        strSqlTxt = strSqlTxt & " LEFT JOIN M32_TOKSK AS TK ON "
        strSqlTxt = strSqlTxt & "  (JH.KAISYA_CD = TK.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JH.TOKSK_CD = TK.TOKSK_CD) "
        strSqlTxt = strSqlTxt & " LEFT JOIN M29_TANTO AS TN ON "
        strSqlTxt = strSqlTxt & "  (JH.KAISYA_CD = TN.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JH.TAN_CD = TN.TAN_CD) "
        strSqlTxt = strSqlTxt & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        strSqlTxt = strSqlTxt & "  (JH.KAISYA_CD = JG.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JH.JIGYOU_CD = JG.JIGYOU_CD) "
        strSqlTxt = strSqlTxt & "WHERE "
        ' Every optional condition ends in AND and relies on the company condition after it to
        ' close the WHERE clause, so that condition must stay last. For example, PI_DataNo = 5
        ' with an empty order number gives WHERE JH.JDATA_NO = 5 AND JH.KAISYA_CD = gstrKaiCd in
        ' quotes.
        If PI_DataNo <> 0 Then
            ' PI_DataNo is an Integer, so it is concatenated as plain digits without quotes.
            strSqlTxt = strSqlTxt & " JH.JDATA_NO = " & PI_DataNo & " AND "
        End If
        If PI_JyuNo <> "" Then
            ' The order number is trimmed, left-padded with spaces to 9 characters, and its single
            ' quotes are doubled. For example, "123" becomes six spaces followed by 123. PadLeft
            ' never shortens, so longer input is used in full.
            strSqlTxt = strSqlTxt & " JH.JYU_NO = '" & Replace(PI_JyuNo.Trim.PadLeft(9), "'", "''") & "' AND "
        End If
        ' Restricts both branches to the company code in gstrKaiCd.
        strSqlTxt = strSqlTxt & " JH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
        strSqlTxt = strSqlTxt & ")"

        ' UNION ALL keeps every row from both branches, so a current row and a history row with
        ' equal values both appear.
        strSqlTxt = strSqlTxt & " UNION ALL "

        'DR06_JYU_HD_LOG
        strSqlTxt = strSqlTxt & "("
        strSqlTxt = strSqlTxt & "SELECT "
        strSqlTxt = strSqlTxt & " JHL.KAISYA_CD, "
        strSqlTxt = strSqlTxt & " JHL.JDATA_NO, "
        strSqlTxt = strSqlTxt & " JHL.JYU_NO, "
        strSqlTxt = strSqlTxt & " JHL.SETL_YMD, "
        strSqlTxt = strSqlTxt & " JHL.DEN_YMD, "
        strSqlTxt = strSqlTxt & " JHL.SIYO_NITTEI, "
        strSqlTxt = strSqlTxt & " JHL.START_YMD, "
        strSqlTxt = strSqlTxt & " JHL.HAIT_YMD, "
        strSqlTxt = strSqlTxt & " JHL.HAIT_TIME, "
        strSqlTxt = strSqlTxt & " JHL.HAIT_KBN, "
        strSqlTxt = strSqlTxt & " JHL.HAIT_JOKEN, "
        strSqlTxt = strSqlTxt & " JHL.END_YMD, "
        strSqlTxt = strSqlTxt & " JHL.HENK_TIME, "
        strSqlTxt = strSqlTxt & " JHL.HENK_KBN, "
        strSqlTxt = strSqlTxt & " JHL.HENK_JOKEN, "
        strSqlTxt = strSqlTxt & " JHL.KIKAN, "
        strSqlTxt = strSqlTxt & " JHL.TIKU_CD, "
        strSqlTxt = strSqlTxt & " JHL.TOKSK_TNO, "
        strSqlTxt = strSqlTxt & " JHL.SEQSK_CD, "
        strSqlTxt = strSqlTxt & " JHL.TOKSK_CD, "
        strSqlTxt = strSqlTxt & " JHL.TOKSK_NM1, "
        strSqlTxt = strSqlTxt & " JHL.TOKSK_NM2, "
        strSqlTxt = strSqlTxt & " JHL.GOTANTOU, "
        strSqlTxt = strSqlTxt & " JHL.SIME_TYPE, "
        strSqlTxt = strSqlTxt & " JHL.GENKAKE_FL, "
        strSqlTxt = strSqlTxt & " JHL.TAX_PROC_FL, "
        strSqlTxt = strSqlTxt & " JHL.TAN_CD, "
        strSqlTxt = strSqlTxt & " JHL.BUKA_CD, "
        strSqlTxt = strSqlTxt & " JHL.JIGYOU_CD, "
        strSqlTxt = strSqlTxt & " JHL.KENMEI, "
        strSqlTxt = strSqlTxt & " JHL.NOUNYU_CD, "
        strSqlTxt = strSqlTxt & " JHL.NOUNYU_NM1, "
        strSqlTxt = strSqlTxt & " JHL.NOUNYU_NM2, "
        strSqlTxt = strSqlTxt & " JHL.POST_NO, "
        strSqlTxt = strSqlTxt & " JHL.ADR1, "
        strSqlTxt = strSqlTxt & " JHL.ADR2, "
        strSqlTxt = strSqlTxt & " JHL.TELNO, "
        strSqlTxt = strSqlTxt & " JHL.TEKI_CD, "
        strSqlTxt = strSqlTxt & " JHL.TEKI_NM1, "
        strSqlTxt = strSqlTxt & " JHL.TEKI_NM2, "
        strSqlTxt = strSqlTxt & " JHL.MEMO, "
        strSqlTxt = strSqlTxt & " JHL.CHECK_FL, "
        strSqlTxt = strSqlTxt & " JHL.DENHA_FL, "
        strSqlTxt = strSqlTxt & " JHL.TRK_YMD, "
        strSqlTxt = strSqlTxt & " JHL.MNT_YMD, "
        strSqlTxt = strSqlTxt & " JHL.CHG_YMD, "
        strSqlTxt = strSqlTxt & " JHL.INPMAN, "
        strSqlTxt = strSqlTxt & " JHL.CNTER, "
        strSqlTxt = strSqlTxt & " JHL.LOG_FL, "     '履歴区分
        strSqlTxt = strSqlTxt & " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        strSqlTxt = strSqlTxt & " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, "
        strSqlTxt = strSqlTxt & " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        strSqlTxt = strSqlTxt & " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "

        strSqlTxt = strSqlTxt & "FROM "
        strSqlTxt = strSqlTxt & " DR06_JYU_HD_LOG AS JHL "
        strSqlTxt = strSqlTxt & " LEFT JOIN M27_TIKU AS TI ON "
        strSqlTxt = strSqlTxt & "  (JHL.KAISYA_CD = TI.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JHL.TIKU_CD = TI.TIKU_CD) "
        strSqlTxt = strSqlTxt & " LEFT JOIN M32_TOKSK AS TK ON "
        strSqlTxt = strSqlTxt & "  (JHL.KAISYA_CD = TK.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JHL.TOKSK_CD = TK.TOKSK_CD) "
        strSqlTxt = strSqlTxt & " LEFT JOIN M29_TANTO AS TN ON "
        strSqlTxt = strSqlTxt & "  (JHL.KAISYA_CD = TN.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JHL.TAN_CD = TN.TAN_CD) "
        strSqlTxt = strSqlTxt & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        strSqlTxt = strSqlTxt & "  (JHL.KAISYA_CD = JG.KAISYA_CD AND "
        strSqlTxt = strSqlTxt & "   JHL.JIGYOU_CD = JG.JIGYOU_CD) "
        strSqlTxt = strSqlTxt & "WHERE "
        If PI_DataNo <> 0 Then
            strSqlTxt = strSqlTxt & " JHL.JDATA_NO = " & PI_DataNo & " AND "
        End If
        If PI_JyuNo <> "" Then
            strSqlTxt = strSqlTxt & " JHL.JYU_NO = '" & Replace(PI_JyuNo.Trim.PadLeft(9), "'", "''") & "' AND "
        End If
        ' Only history rows marked genmLogKbn.Delete are included; concatenating the enum inserts
        ' its numeric value. Other history kinds never reach the result.
        strSqlTxt = strSqlTxt & " JHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
        strSqlTxt = strSqlTxt & " JHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
        strSqlTxt = strSqlTxt & ")"

        ' Wrapping both branches in JHA lets one ORDER BY sort the combined rows.
        strSqlTxt = strSqlTxt & " ) AS JHA "

        '取得順：伝票年月日の降順,変更後FINE伝票番号の降順,データ操作日時(現在時間)の降順の順で取得
        strSqlTxt = strSqlTxt & "ORDER BY "
        strSqlTxt = strSqlTxt & " JHA.DEN_YMD DESC, JHA.JDATA_NO DESC, JHA.MNT_YMD DESC "

        Return strSqlTxt
    End Function
    ''' <summary>
    ''' Copies one row produced by MakeSqlRead into PO_Struct by column name. Initialize runs first,
    ''' so MDATA_NO and MIT_NO, which the query does not return, come out as 0 and an empty string.
    ''' A missing column, or DBNull in a column passed to CStr, CInt or CDate, throws to the caller;
    ''' both Get functions turn that into -255.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Jyu)

        PO_Struct.Initialize()
        ' String columns are trimmed, so the space-padded order number described in MakeSqlRead,
        ' six spaces followed by 123, comes back as "123".
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.SIYO_NITTEI = CStr(PI_dr("SIYO_NITTEI")).Trim
        PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim
        PO_Struct.HAIT_TIME = CStr(PI_dr("HAIT_TIME")).Trim
        PO_Struct.HAIT_KBN = CStr(PI_dr("HAIT_KBN")).Trim
        PO_Struct.HAIT_JOKEN = CStr(PI_dr("HAIT_JOKEN")).Trim
        PO_Struct.END_YMD = CStr(PI_dr("END_YMD")).Trim
        PO_Struct.HENK_TIME = CStr(PI_dr("HENK_TIME")).Trim
        PO_Struct.HENK_KBN = CStr(PI_dr("HENK_KBN")).Trim
        PO_Struct.HENK_JOKEN = CStr(PI_dr("HENK_JOKEN")).Trim
        PO_Struct.KIKAN = CStr(PI_dr("KIKAN")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.TOKSK_TNO = CStr(PI_dr("TOKSK_TNO")).Trim
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        ' The value is read as Integer and cast to its enum. VB does not check the cast, so a
        ' number with no matching member is stored as it is.
        PO_Struct.SIME_TYPE = CType(CInt(PI_dr("SIME_TYPE")), genmSimeType)
        PO_Struct.GENKAKE_FL = CType(CInt(PI_dr("GENKAKE_FL")), genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), genmTaxProcFl)
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        ' Timestamps become text in the fixed pattern yyyy/MM/dd HH:mm:ss with the invariant
        ' culture, so separators do not depend on the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' Given the query's filters, this holds 0 for current rows and the value of
        ' genmLogKbn.Delete for history rows.
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), genmLogKbn)
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim

    End Sub
#End Region

    '受注データ構造体
    Public Structure gtypFK03Jyu
        ''' <summary>
        ''' Holds one order header row as filled by SetToStruct, plus the joined master names.
        ''' MDATA_NO and MIT_NO are not filled by the query in this module.
        ''' </summary>
        Public KAISYA_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public SETL_YMD As String
        Public DEN_YMD As String
        Public SIYO_NITTEI As String
        Public START_YMD As String
        Public HAIT_YMD As String
        Public HAIT_TIME As String
        Public HAIT_KBN As String
        Public HAIT_JOKEN As String
        Public END_YMD As String
        Public HENK_TIME As String
        Public HENK_KBN As String
        Public HENK_JOKEN As String
        Public KIKAN As String
        Public TIKU_CD As String
        Public TOKSK_TNO As String
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GOTANTOU As String
        Public SIME_TYPE As genmSimeType
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public KENMEI As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public CHECK_FL As Integer
        Public DENHA_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public LOG_FL As genmLogKbn
        Public TIKU_NM As String
        Public TOKSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String

        ''' <summary>
        ''' Resets every field. Besides empty strings and zeros, it sets the enum defaults shown and
        ''' puts -1 in CNTER, so a structure that was initialized but never filled carries -1 there
        ''' rather than 0.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            JDATA_NO = 0
            JYU_NO = ""
            MDATA_NO = 0
            MIT_NO = ""
            SETL_YMD = ""
            DEN_YMD = ""
            SIYO_NITTEI = ""
            START_YMD = ""
            HAIT_YMD = ""
            HAIT_TIME = ""
            HAIT_KBN = ""
            HAIT_JOKEN = ""
            END_YMD = ""
            HENK_TIME = ""
            HENK_KBN = ""
            HENK_JOKEN = ""
            KIKAN = ""
            TIKU_CD = ""
            TOKSK_TNO = ""
            SEQSK_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            GOTANTOU = ""
            SIME_TYPE = genmSimeType.Tuki
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            KENMEI = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            MEMO = ""
            CHECK_FL = 0
            DENHA_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1
            LOG_FL = genmLogKbn.None
            TIKU_NM = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub
    End Structure

    '参照フォームの処理情報構造体
    Public Structure gtypFK03JyuInfo
        ''' <summary>
        ''' ShowSansyo reads SelLst and IsSelected after the dialog closes, and EndSansyo sets
        ''' LetFormClose, all through m_SansyoInfo.
        ''' </summary>
        Public SelLst As List(Of gtypFK03Jyu)
        Public IsSelected As Boolean
        Public LetFormClose As Boolean

        Public Sub Initialize()
            ' A new list is created on each Initialize, so a list handed to a caller by an earlier
            ' ShowSansyo is not emptied by this reset. It is cleared only if the caller passes it
            ' back in as PO_SelLst.
            SelLst = New List(Of gtypFK03Jyu)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    '参照フォーム表示時の出荷フラグの初期値
    Public Enum genmFK03InitialCond_SyukkaFl As Integer
        ''' <summary>
        ''' Passed unchanged into gtypFK03JyuInitialCond.Default_SyukkaFl when ShowSansyo builds the
        ''' form; the ShowSansyo default is Any.
        ''' </summary>
        Mi = 0
        All = 1
        Any = -1
    End Enum

    '参照フォーム表示時の履歴データの表示状態の初期値
    Public Enum genmFK03JyuInitialCond_LogData As Integer
        ''' <summary>
        ''' Passed unchanged into gtypFK03JyuInitialCond.Default_LogData; the ShowSansyo default is
        ''' OutOfUse.
        ''' </summary>
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum

    '参照フォームの初期条件
    Public Structure gtypFK03JyuInitialCond
        ''' <summary>
        ''' Read only when ShowSansyo builds a new FRM_FK03_JYU, so changing these values has no
        ''' effect on a form instance that already exists.
        ''' </summary>
        Public Default_SyukkaFl As genmFK03InitialCond_SyukkaFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03JyuInitialCond_LogData
    End Structure

End Module
