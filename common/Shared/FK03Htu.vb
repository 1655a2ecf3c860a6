' Provides shared entry points for looking up order header records: a cached modal selection
' dialog, and direct reads that combine live order headers with deleted-log headers. ShowSansyo
' builds the dialog once from its initial conditions and keeps it in m_SansyoForm. It then resets
' m_SansyoInfo, shows the dialog modally and takes the selection back out of m_SansyoInfo.
' EndSansyo closes and drops the cached dialog. GetOneDenpyoWithLog and GetDenpyoLstWithLog both
' run the same UNION ALL query from MakeSqlRead on FK01.gcnnMain and turn each row into a
' gtypFK03Htu through SetToStruct. Every read is limited to the company in FK01.gstrKaiCd, and the
' three public functions return 0 on success, a positive code for cancel or no data, and -255 on
' error.
Option Explicit On

''' <summary>
''' FK03発注参照用共通処理群
''' </summary>
Public Module FK03Htu
    ''' <summary>
    ''' Used as the caption of the exclamation message box that ShowSansyo shows when it catches an
    ''' exception.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Htu"

    '呼出元から変更されるであろう初期条件
    Public Enum genmFK03InitialCond_NyuukaFl
        Mi = 0      '未入荷分のみデフォルト選択
        All = 1     '全件デフォルト選択
        ''' <summary>
        ''' Any, value -1, is also the default that ShowSansyo passes when the caller gives no
        ''' checkbox condition.
        ''' </summary>
        Any = -1    '条件等は関係なく、表示されているもの全てデフォルト選択
    End Enum  '入荷チェックボックス初期状態

    ''' <summary>
    ''' Carried into gtypFK03HtuInitialCond.Default_LogData; ShowSansyo uses OutOfUse when the
    ''' caller gives nothing.
    ''' </summary>
    Public Enum genmFK03HtuInitialCond_LogData
        OutOfUse = 0 'LogDataは参照しない
        Include = 1 'サーチバッファの自動選択でなければ一応リスト内にLogDataを含める（Declude優先）
        Declude = 2 'LogDataを必ず除外する
    End Enum

    '発注データの状態をビットで判定する（複数を選択した場合、AND条件で検索します）
    Public Enum genmFK03HtuStateBit
        Htu = &H2 '発注データ
        Yyk = &H4 '予約発注データ
        ''' <summary>
        ''' Any is &amp;H6, the bitwise Or of Htu (&amp;H2) and Yyk (&amp;H4), and is the same value
        ''' ShowSansyo uses by default for PI_InitialCond_HtuState; Lock (&amp;H80) lies outside
        ''' that pair, so Htu Or Lock gives &amp;H82.
        ''' </summary>
        Any = &H6
        Lock = &H80
    End Enum

    '************************************************************************************************
    '* 名称 : 発注参照初期条件構造体                                                              *
    '* 機能 : 発注参照画面の初期条件を保持する構造体                                              *
    '************************************************************************************************
    Public Structure gtypFK03HtuInitialCond
        Public Default_NyuukaFl As genmFK03InitialCond_NyuukaFl								'入荷済みデータをデフォルトでチェックマークしておくか
        ''' <summary>
        ''' Held as Integer, so a combination of flag bits such as &amp;H2 Or &amp;H4 = 6 fits
        ''' without needing a matching enum member.
        ''' </summary>
        Public Default_HtuState As Integer										'発注の状況【genmHtuState】【genmHtuSince】
        Public CanMultiSelect As Boolean										'複数選択を許可する場合true
        Public CanUseDenpyoHyouji As Boolean									'伝票表示をサポートしているならtrue
        Public Default_LogData As genmFK03HtuInitialCond_LogData						'既にLOG_FL<>0（消込み済み伝票等）のデータをデフォルトで選択に含めておくか
    End Structure

    ''' <summary>
    ''' Cached dialog shared by every call: ShowSansyo creates it only while this is Nothing, so the
    ''' initial conditions passed on later calls are not applied to an existing instance until
    ''' EndSansyo or a failed ShowSansyo sets it back to Nothing.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_HTU
    ''' <summary>
    ''' Public result area: ShowSansyo resets it before each showing and reads IsSelected and SelLst
    ''' after ShowDialog returns, and EndSansyo sets LetFormClose before closing the form. As a
    ''' Structure held in a module field, a call such as m_SansyoInfo.Initialize() changes the field
    ''' itself, whereas changes made to a copy in a local variable would not reach it.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03HtuInfo

    ''' <summary>選択結果等を取得する構造体</summary>
    Public Structure gtypFK03HtuInfo
        Public SelLst As List(Of gtypFK03Htu)   '選択されたもの
        Public IsSelected As Boolean            '選択された
        ''' <summary>
        ''' Set True only by EndSansyo, just before it closes the form, and cleared again by
        ''' Initialize at the next ShowSansyo.
        ''' </summary>
        Public LetFormClose As Boolean          '強制終了中


        ''' <summary>
        ''' SelLst gets a new list object rather than having the old one cleared, so a list handed
        ''' to a caller by an earlier ShowSansyo keeps its items after the next call; SelLst is
        ''' Nothing until this has run once.
        ''' </summary>
        Public Sub Initialize()
            SelLst = New List(Of gtypFK03Htu)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    ''' 発注参照
    ''' </summary>
    ''' <param name="PI_OwnerForm">Ownerフォーム</param>
    ''' <param name="PO_SelLst">選択されたものが取得されるリスト</param>
    ''' <param name="PI_InitialCond_NyuukaFl">初期状態の入荷チェックボックス</param>
    ''' <param name="PI_InitialCond_HtuState">初期状態の発注状況　発注データ and 予約発注データ</param>
    ''' <param name="PI_CanMultiSelect">複数選択を許可しない場合false</param>
    ''' <param name="PI_CanUseDenpyoHyouji">伝票表示をサポートしているならtrue</param>
    ''' <param name="PI_InitialCond_LogData">デフォルトでLogData（消込み済等）を選択状態に含める場合true</param>
    ''' <returns>0：正常に処理終了、100：キャンセルを表す正の値、0未満：エラーを表す負の値</returns>
    ''' <remarks>エラー内容は無理にでも表示しています。呼出元での表示は不要です。</remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form _
										, ByRef PO_SelLst As List(Of gtypFK03Htu) _
										, Optional ByVal PI_InitialCond_NyuukaFl As genmFK03InitialCond_NyuukaFl = genmFK03InitialCond_NyuukaFl.Any _
										, Optional ByVal PI_InitialCond_HtuState As Integer = (&H2 Or &H4) _
										, Optional ByVal PI_CanMultiSelect As Boolean = False _
										, Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False _
										, Optional ByVal PI_InitialCond_LogData As genmFK03HtuInitialCond_LogData = genmFK03HtuInitialCond_LogData.OutOfUse _
										) As Integer
        ' -255 is the error result; it is replaced by 0 or 100 only after the dialog has been
        ' shown, so an exception or an aborted build leaves it negative and triggers the form
        ' clean-up in Finally.
        Dim rtn As Integer = -255
        Dim strErrMsg As String = ""

        Try
            strErrMsg = ""

            ' The caller's list is emptied first, so on cancel or error the caller is left with an
            ' empty list; a Nothing list makes this throw, which the Catch reports with result
            ' -255.
            PO_SelLst.Clear()

            ' Resets the shared result before the dialog opens, so an IsSelected left True by an
            ' earlier call cannot be read as a new selection.
            m_SansyoInfo.Initialize()

            ' The form is built only on the first call, or again after EndSansyo or a negative
            ' result has cleared it; a reused form keeps the conditions it was built with.
            If m_SansyoForm Is Nothing Then
                Dim typInitialCondition As gtypFK03HtuInitialCond

                ' Packs the optional arguments into the initial-condition structure that the form
                ' constructor takes.
                typInitialCondition.Default_NyuukaFl = PI_InitialCond_NyuukaFl
                typInitialCondition.Default_HtuState = PI_InitialCond_HtuState
                typInitialCondition.CanMultiSelect = PI_CanMultiSelect
                typInitialCondition.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                typInitialCondition.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_HTU(typInitialCondition)
                ' If the constructor leaves DialogResult as Abort, the build has failed. rtn stays
                ' -255, so the Finally block disposes the form and sets it to Nothing, and the
                ' next call builds it again. No message box appears on this path because strErrMsg is
                ' still empty.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    GoTo ExitShowSansyo
                End If
            End If

            ' Blocks until the dialog closes, with PI_OwnerForm as owner; the outcome is read from
            ' m_SansyoInfo afterward, not from the DialogResult that ShowDialog returns.
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            ' A selection gives 0 and hands the caller the very list object held in
            ' m_SansyoInfo.SelLst instead of copying items into the list that was passed in;
            ' IsSelected False gives 100 however the dialog was closed.
            If m_SansyoInfo.IsSelected Then
                PO_SelLst = m_SansyoInfo.SelLst
                rtn = 0
            Else
                rtn = 100
            End If

' Reached only by the GoTo above; Exit Try leaves the block and goes straight to Finally with rtn
' still -255.
ExitShowSansyo:
            Exit Try

            '例外発生時の処理
        Catch oExcept As Exception
            ' Frame 0 is ShowSansyo itself, so the message ends with this module's type name and
            ' the method name ShowSansyo.
            Dim typStack As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = oExcept.Message & vbCrLf & _
						 vbCrLf & _
						 typStack.GetMethod().ReflectedType.ToString & vbCrLf & _
						 typStack.GetMethod().Name
        Finally
            ' On any negative result the cached form is disposed and cleared so the next call
            ' rebuilds it; the inner Try absorbs the exception raised when m_SansyoForm is still
            ' Nothing, as when the list argument was Nothing before any form existed.
            If rtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If

            ' Only the Catch fills strErrMsg, so only exceptions produce the message box, titled
            ' with C_MODULE_NAME; callers need not show anything themselves.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Closes and forgets the cached dialog, so the next ShowSansyo builds a new one with that
    ''' call's initial conditions. It does nothing when no form is cached; if Close throws, the
    ''' exception is swallowed and m_SansyoForm stays set.
    ''' </summary>
    Public Sub EndSansyo()

        '	m_SansyoInfo：原則としては初期化しない（必要なのは使用直後なので、初期化は次回起動時でよい)

        Try
            If m_SansyoForm Is Nothing = False Then
                ' Set before Close, so the flag already reads True while the form is closing.
                m_SansyoInfo.LetFormClose = True

                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If

            '例外発生時の処理
        Catch ex As Exception
        End Try

    End Sub

    '***************************************************************************************
    '*	機能：選択された1件分の発注データを呼び出し元の構造体にセットする                                                                       
    '*	引数：PI_DataNo：発注データ番号（単独）
    '*            ：PO_Struct：呼び出した発注データのセット先
    '*            ：PO_ErrMsg：エラー発生時のエラーメッセージ
    '*	戻値：0：正常、15:該当データ無し、負の値：エラー
    '*	処理説明：
    '* 		１．新聞発注データを読み込み、指定された構造体にてデータの設定をおこなう
    '***************************************************************************************
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer _
										   , ByRef PO_Struct As gtypFK03Htu _
										   , ByRef PO_ErrMsg As String _
										   ) As Integer
        ' Stays -255 unless a row has been copied; 15 is returned directly when ExecuteAdapter
        ' reports Com01Err.Inv.
        Dim rtn As Integer = -255
        Dim strSQL As String
        Dim err As Com01Def.Com01Err
        Dim oDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' Filters by data number only. With PI_DataNo = 0 the number filter is dropped too, so
            ' the query covers every live and deleted-log header of the company and the first row
            ' of that whole ordered set is returned.
            strSQL = MakeSqlRead(PI_DataNo, "")		'SQL作成

            oDs = New DataSet
            ' Any result other than Ok or Inv gives a fixed read-failure message and -255; a
            ' Return inside Try still runs Finally, which disposes the DataSet.
            err = FK01.gcnnMain.ExecuteAdapter(strSQL, oDs, "")
            If err <> Com01Def.Com01Err.Ok Then
                If err = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Return rtn
                End If
            End If

            ' Rows(0) is the first row in the ORDER BY of MakeSqlRead, so when a live header and
            ' deleted-log copies share the data number, the one with the latest DEN_YMD, then the
            ' latest MNT_YMD, is taken. If the table comes back empty, Rows(0) throws and the
            ' Catch returns -255 with the exception text.
            With oDs.Tables(0)
                ' 2-2.１件データを構造体にセット
                SetToStruct(.Rows(0), PO_Struct)

            End With

            rtn = 0

            '例外発生時の処理
        Catch ex As Exception
            ' Builds the same frame-0 message as ShowSansyo, but hands it back in PO_ErrMsg
            ' instead of showing it.
            Dim typStack As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & _
						vbCrLf & _
						typStack.GetMethod().ReflectedType.ToString & vbCrLf & _
						typStack.GetMethod().Name
            Return rtn
        Finally
            ' Errors from disposal are swallowed so they cannot replace the return code already
            ' chosen.
            Try
                If oDs Is Nothing = False Then
                    oDs.Dispose()
                    oDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn
    End Function

    '***************************************************************************************
    '*	機能：選択された伝票の発注データ（履歴データ含）を呼び出し元の構造体にセットする                                                                       
    '*	引数：PI_HtuNo：発注データ番号
    '*            ：PO_DataList：呼び出した発注データのセット先リスト
    '*            ：PO_ErrMsg：エラー発生時のエラーメッセージ
    '*	戻値：0：正常、15:該当データ無し、負の値：エラー
    '*	処理説明：
    '* 		１．新聞発注データを読み込み、指定された構造体のリストにてデータの設定をおこなう
    '***************************************************************************************
    Public Function GetDenpyoLstWithLog(ByVal PI_HtuNo As String _
										   , ByRef PO_DataList As List(Of gtypFK03Htu) _
										   , ByRef PO_ErrMsg As String _
										   ) As Integer
        Dim rtn As Integer = -255
        Dim strSQL As String
        Dim err As Com01Def.Com01Err
        Dim oDs As DataSet = Nothing
        Dim oFK03Htu As gtypFK03Htu

        ' One structure variable serves every row: SetToStruct re-initializes it each time, and
        ' Add stores a copy because gtypFK03Htu is a Structure, so earlier list entries are not
        ' overwritten by later rows.
        oFK03Htu = New gtypFK03Htu

        Try
            PO_ErrMsg = ""
            ' A Nothing list is reported as an error (-255) with a message, rather than failing on
            ' Clear below.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Return rtn
            End If

            ' Emptied before the read, so after a return of 15 or a failed read the caller's list
            ' holds nothing.
            PO_DataList.Clear()

            ' Data number 0 drops the number filter, so every live and deleted-log header with
            ' this order number is returned, e.g. "123" is compared as six spaces then 123; an
            ' empty PI_HtuNo drops that filter as well and returns all of the company's headers.
            strSQL = MakeSqlRead(0, PI_HtuNo)		'SQL作成
            oDs = New DataSet
            err = FK01.gcnnMain.ExecuteAdapter(strSQL, oDs, "")
            If err <> Com01Def.Com01Err.Ok Then
                If err = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Return rtn
                End If
            End If

            With oDs.Tables(0)
                ' 2-2.各データをリストにセット
                For ii As Integer = 0 To .Rows.Count - 1
                    SetToStruct(.Rows(ii), oFK03Htu)

                    PO_DataList.Add(oFK03Htu)
                Next

            End With

            rtn = 0

            '例外発生時の処理
        Catch ex As Exception
            Dim typStack As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & _
						vbCrLf & _
						typStack.GetMethod().ReflectedType.ToString & vbCrLf & _
						typStack.GetMethod().Name
            Return rtn
        Finally
            Try
                If oDs Is Nothing = False Then
                    oDs.Dispose()
                    oDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn
    End Function

    '************************************************
    '*　機能：発注データ取得用のSQL生成
    '*　引数：PI_DataNo：発注データ番号
    '*　　　：PI_HtuNo：上記がゼロの場合に発注番号を指定
    '*　戻値：SQL
    '************************************************
    Private Function MakeSqlRead(ByVal PI_DataNo As Integer _
								 , ByVal PI_HtuNo As String _
								 ) As String
        ' Builds a UNION ALL of live headers (D21_HTU_HD) and deleted-log headers
        ' (DR21_HTU_HD_LOG), each joined to the same four masters, and wraps the result as HHA so
        ' one ORDER BY sorts both halves. UNION ALL pairs columns by position, so both select
        ' lists must keep the same order and count; SetToStruct then reads them by name through
        ' HHA.*.
        Dim strRtn As String = ""

        strRtn = ""

        strRtn = strRtn & "SELECT "																		'--発注データを読み込む
        strRtn = strRtn & " HHA.* "
        strRtn = strRtn & "FROM "
        strRtn = strRtn & " ("
        strRtn = strRtn & "("
        strRtn = strRtn & "SELECT "																		'--発注データのみ
        strRtn = strRtn & " HH.KAISYA_CD, "                                                    'D21発注データヘッダー
        strRtn = strRtn & " HH.HDATA_NO, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.HTU_NO, "                                                       'D21発注データヘッダー
        strRtn = strRtn & " HH.JDATA_NO, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.JYU_NO, "                                                       'D21発注データヘッダー
        strRtn = strRtn & " HH.SETL_YMD, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.DEN_YMD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.SIYO_NITTEI, "                                                  'D21発注データヘッダー
        strRtn = strRtn & " HH.START_YMD, "                                                    'D21発注データヘッダー
        strRtn = strRtn & " HH.HAIT_YMD, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.HAIT_TIME, "                                                    'D21発注データヘッダー
        strRtn = strRtn & " HH.HAIT_KBN, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.HAIT_JOKEN, "                                                   'D21発注データヘッダー
        strRtn = strRtn & " HH.END_YMD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.HENK_TIME, "                                                    'D21発注データヘッダー
        strRtn = strRtn & " HH.HENK_KBN, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.HENK_JOKEN, "                                                   'D21発注データヘッダー
        strRtn = strRtn & " HH.KIKAN, "                                                        'D21発注データヘッダー
        strRtn = strRtn & " HH.TIKU_CD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.SIHSK_CD, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.SIRSK_CD, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.GOTANTOU, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.GENKAKE_FL, "                                                   'D21発注データヘッダー
        strRtn = strRtn & " HH.TAX_PROC_FL, "                                                  'D21発注データヘッダー
        strRtn = strRtn & " HH.TAN_CD, "                                                       'D21発注データヘッダー
        strRtn = strRtn & " HH.BUKA_CD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.JIGYOU_CD, "                                                    'D21発注データヘッダー
        strRtn = strRtn & " HH.KENMEI, "                                                       'D21発注データヘッダー
        strRtn = strRtn & " HH.CHOKUSO_CD, "                                                   'D21発注データヘッダー
        strRtn = strRtn & " HH.CHOKUSO_NM1, "                                                  'D21発注データヘッダー
        strRtn = strRtn & " HH.CHOKUSO_NM2, "                                                  'D21発注データヘッダー
        strRtn = strRtn & " HH.POST_NO, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.ADR1, "                                                         'D21発注データヘッダー
        strRtn = strRtn & " HH.ADR2, "                                                         'D21発注データヘッダー
        strRtn = strRtn & " HH.TELNO, "                                                        'D21発注データヘッダー
        strRtn = strRtn & " HH.HTU_STATE, "                                                    'D21発注データヘッダー
        strRtn = strRtn & " HH.TEKI_CD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.TEKI_NM1, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.TEKI_NM2, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.MEMO, "                                                         'D21発注データヘッダー
        strRtn = strRtn & " HH.TORIHIKI_HOU, "                                                 'D21発注データヘッダー
        strRtn = strRtn & " HH.CHECK_FL, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.DENHA_FL, "                                                     'D21発注データヘッダー
        strRtn = strRtn & " HH.TRK_YMD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.MNT_YMD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.CHG_YMD, "                                                      'D21発注データヘッダー
        strRtn = strRtn & " HH.INPMAN, "                                                       'D21発注データヘッダー
        strRtn = strRtn & " HH.CNTER, "                                                        'D21発注データヘッダー
        ' Live rows carry a constant LOG_FL of 0 so both halves expose the same column, and a row
        ' read back with 0 is known to come from the live table.
        strRtn = strRtn & " 0 AS LOG_FL, "
        ' LEFT JOIN plus ISNULL keeps a header whose code has no master row and yields '' for the
        ' name; a bare NULL would reach SetToStruct as DBNull and make its CStr conversion throw.
        strRtn = strRtn & " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "                               'M27地区マスタ
        strRtn = strRtn & " ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, "                           'M42仕入先マスタ
        strRtn = strRtn & " ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, "                           'M42仕入先マスタ
        strRtn = strRtn & " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, "                             'M42仕入先マスタ
        strRtn = strRtn & " ISNULL(TN.TAN_RM, '') AS TAN_RM, "                                 'M29担当者マスタ
        strRtn = strRtn & " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "                            'M20事業所マスタ
        strRtn = strRtn & "FROM "
        strRtn = strRtn & " D21_HTU_HD AS HH "                                                 'D21発注データヘッダー
        strRtn = strRtn & " LEFT JOIN M27_TIKU AS TI ON "                                      'M27地区マスタ
        strRtn = strRtn & "  (HH.KAISYA_CD = TI.KAISYA_CD AND "                                'M27地区マスタ
        strRtn = strRtn & "   HH.TIKU_CD = TI.TIKU_CD) "                                       'M27地区マスタ
        strRtn = strRtn & " LEFT JOIN M42_SIRSK AS SR ON "                                     'M42仕入先マスタ
        strRtn = strRtn & "  (HH.KAISYA_CD = SR.KAISYA_CD AND "                                'M42仕入先マスタ
        strRtn = strRtn & "   HH.SIRSK_CD = SR.SIRSK_CD) "                                     'M42仕入先マスタ
        strRtn = strRtn & " LEFT JOIN M29_TANTO AS TN ON "                                     'M29担当者マスタ
        strRtn = strRtn & "  (HH.KAISYA_CD = TN.KAISYA_CD AND "                                'M29担当者マスタ
        strRtn = strRtn & "   HH.TAN_CD = TN.TAN_CD) "                                         'M29担当者マスタ
        strRtn = strRtn & " LEFT JOIN M20_JIGYOUSYO AS JG ON "                                 'M20事業所マスタ
        strRtn = strRtn & "  (HH.KAISYA_CD = JG.KAISYA_CD AND "                                'M20事業所マスタ
        strRtn = strRtn & "   HH.JIGYOU_CD = JG.JIGYOU_CD) "                                   'M20事業所マスタ
        strRtn = strRtn & "WHERE "
        ' Each optional filter ends in AND and the company condition always comes last, so the
        ' WHERE clause is complete for any mix of arguments; e.g. PI_DataNo = 57 with an empty
        ' PI_HtuNo gives WHERE HH.HDATA_NO = 57 AND HH.KAISYA_CD = the quoted company code.
        If PI_DataNo <> 0 Then
            strRtn = strRtn & " HH.HDATA_NO = " & PI_DataNo & " AND "								'--データ番号指定
        End If
        If PI_HtuNo <> "" Then
            ' The order number is trimmed, right-aligned to 9 characters with leading spaces and
            ' has single quotes doubled; " 4567 " becomes five spaces followed by 4567. When both
            ' filters are given, both apply.
            strRtn = strRtn & " HH.HTU_NO = '" & Replace(PI_HtuNo.Trim.PadLeft(9), "'", "''") & "' AND "	'--発注番号指定
        End If
        ' Always limited to the current company code from FK01.gstrKaiCd, with single quotes
        ' doubled.
        strRtn = strRtn & " HH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
        strRtn = strRtn & ")"
        ' UNION ALL keeps every row, so a live header and log rows with the same HDATA_NO all
        ' appear in the result.
        strRtn = strRtn & " UNION ALL "
        strRtn = strRtn & "("
        strRtn = strRtn & "SELECT "																		'--発注履歴データのみ
        strRtn = strRtn & " HHL.KAISYA_CD, "                                                   'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HDATA_NO, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HTU_NO, "                                                      'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.JDATA_NO, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.JYU_NO, "                                                      'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.SETL_YMD, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.DEN_YMD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.SIYO_NITTEI, "                                                 'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.START_YMD, "                                                   'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HAIT_YMD, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HAIT_TIME, "                                                   'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HAIT_KBN, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HAIT_JOKEN, "                                                  'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.END_YMD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HENK_TIME, "                                                   'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HENK_KBN, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HENK_JOKEN, "                                                  'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.KIKAN, "                                                       'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TIKU_CD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.SIHSK_CD, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.SIRSK_CD, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.GOTANTOU, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.GENKAKE_FL, "                                                  'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TAX_PROC_FL, "                                                 'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TAN_CD, "                                                      'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.BUKA_CD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.JIGYOU_CD, "                                                   'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.KENMEI, "                                                      'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.CHOKUSO_CD, "                                                  'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.CHOKUSO_NM1, "                                                 'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.CHOKUSO_NM2, "                                                 'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.POST_NO, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.ADR1, "                                                        'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.ADR2, "                                                        'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TELNO, "                                                       'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.HTU_STATE, "                                                   'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TEKI_CD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TEKI_NM1, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TEKI_NM2, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.MEMO, "                                                        'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TORIHIKI_HOU, "                                                'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.CHECK_FL, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.DENHA_FL, "                                                    'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.TRK_YMD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.MNT_YMD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.CHG_YMD, "                                                     'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.INPMAN, "                                                      'DR21発注データヘッダーログ
        strRtn = strRtn & " HHL.CNTER, "                                                       'DR21発注データヘッダーログ
        ' Here LOG_FL is the log table's own value; the condition below limits it to
        ' genmLogKbn.Delete.
        strRtn = strRtn & " HHL.LOG_FL, "
        strRtn = strRtn & " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "                               'M27地区マスタ
        strRtn = strRtn & " ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, "                           'M42仕入先マスタ
        strRtn = strRtn & " ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, "                           'M42仕入先マスタ
        strRtn = strRtn & " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, "                             'M42仕入先マスタ
        strRtn = strRtn & " ISNULL(TN.TAN_RM, '') AS TAN_RM, "                                 'M29担当者マスタ
        strRtn = strRtn & " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "                            'M20事業所マスタ
        strRtn = strRtn & "FROM "
        strRtn = strRtn & " DR21_HTU_HD_LOG AS HHL "                                           'DR21発注データヘッダーログ
        strRtn = strRtn & " LEFT JOIN M27_TIKU AS TI ON "                                      'M27地区マスタ
        strRtn = strRtn & "  (HHL.KAISYA_CD = TI.KAISYA_CD AND "                               'M27地区マスタ
        strRtn = strRtn & "   HHL.TIKU_CD = TI.TIKU_CD) "                                      'M27地区マスタ
        strRtn = strRtn & " LEFT JOIN M42_SIRSK AS SR ON "                                     'M42仕入先マスタ
        strRtn = strRtn & "  (HHL.KAISYA_CD = SR.KAISYA_CD AND "                               'M42仕入先マスタ
        strRtn = strRtn & "   HHL.SIRSK_CD = SR.SIRSK_CD) "                                    'M42仕入先マスタ
        strRtn = strRtn & " LEFT JOIN M29_TANTO AS TN ON "                                     'M29担当者マスタ
        strRtn = strRtn & "  (HHL.KAISYA_CD = TN.KAISYA_CD AND "                               'M29担当者マスタ
        strRtn = strRtn & "   HHL.TAN_CD = TN.TAN_CD) "                                        'M29担当者マスタ
        strRtn = strRtn & " LEFT JOIN M20_JIGYOUSYO AS JG ON "                                 'M20事業所マスタ
        strRtn = strRtn & "  (HHL.KAISYA_CD = JG.KAISYA_CD AND "                               'M20事業所マスタ
        strRtn = strRtn & "   HHL.JIGYOU_CD = JG.JIGYOU_CD) "                                  'M20事業所マスタ
        strRtn = strRtn & "WHERE "
        ' Same filters as the live half, so both halves select the same data number or order
        ' number.
        If PI_DataNo <> 0 Then
            strRtn = strRtn & " HHL.HDATA_NO = " & PI_DataNo & " AND "								'--データ番号指定
        End If
        If PI_HtuNo <> "" Then
            strRtn = strRtn & " HHL.HTU_NO = '" & Replace(PI_HtuNo.Trim.PadLeft(9), "'", "''") & "' AND "	'--発注番号指定
        End If
        ' Only log rows whose LOG_FL equals genmLogKbn.Delete are included; log rows with any
        ' other reason never come back from reads built here.
        strRtn = strRtn & " HHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
        strRtn = strRtn & " HHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
        strRtn = strRtn & ")"
        strRtn = strRtn & " ) AS HHA "
        strRtn = strRtn & "ORDER BY "
        ' Newest slip date first; within a date, higher data number first; among rows with the
        ' same date and data number, the latest maintenance time first.
        strRtn = strRtn & " HHA.DEN_YMD DESC, HHA.HDATA_NO DESC, HHA.MNT_YMD DESC "
        Return strRtn
    End Function

    '************************************************
    '*　機能：DataRowの値を gtypFK03Htu に転記
    '************************************************
    Public Sub SetToStruct(ByRef PI_dr As DataRow _
						   , ByRef PO_Struct As gtypFK03Htu _
						   )
        ' Used with the same variable for every row by GetDenpyoLstWithLog; after Initialize each
        ' field is taken from the row by column name, so these names must stay in step with the
        ' select list in MakeSqlRead.
        PO_Struct.Initialize()

        ' Strings are trimmed, so the space-padded HTU_NO that the query compares against comes
        ' back as, e.g., 4567. A DBNull in any column not wrapped in ISNULL makes CStr, CInt or
        ' CDate throw, and the calling function's Catch reports that as -255.
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr.Item("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr.Item("HTU_NO")).Trim

        PO_Struct.JDATA_NO = CInt(PI_dr.Item("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_Struct.SIYO_NITTEI = CStr(PI_dr.Item("SIYO_NITTEI")).Trim
        PO_Struct.START_YMD = CStr(PI_dr.Item("START_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
        PO_Struct.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim
        PO_Struct.HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim
        PO_Struct.HAIT_JOKEN = CStr(PI_dr.Item("HAIT_JOKEN")).Trim
        PO_Struct.END_YMD = CStr(PI_dr.Item("END_YMD")).Trim
        PO_Struct.HENK_TIME = CStr(PI_dr.Item("HENK_TIME")).Trim
        PO_Struct.HENK_KBN = CStr(PI_dr.Item("HENK_KBN")).Trim
        PO_Struct.HENK_JOKEN = CStr(PI_dr.Item("HENK_JOKEN")).Trim
        PO_Struct.KIKAN = CStr(PI_dr.Item("KIKAN")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr.Item("TIKU_CD")).Trim
        PO_Struct.SIHSK_CD = CStr(PI_dr.Item("SIHSK_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim
        ' Integers from the row go directly into enum-typed fields such as GENKAKE_FL and
        ' HTU_STATE, with no check that the value is a named member.
        PO_Struct.GENKAKE_FL = CInt(PI_dr.Item("GENKAKE_FL"))
        PO_Struct.TAX_PROC_FL = CInt(PI_dr.Item("TAX_PROC_FL"))
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
        PO_Struct.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim
        PO_Struct.CHOKUSO_CD = CStr(PI_dr.Item("CHOKUSO_CD")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr.Item("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr.Item("CHOKUSO_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim
        PO_Struct.HTU_STATE = CInt(PI_dr.Item("HTU_STATE"))
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim
        PO_Struct.TORIHIKI_HOU = CStr(PI_dr.Item("TORIHIKI_HOU")).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr.Item("CHECK_FL"))
        PO_Struct.DENHA_FL = CInt(PI_dr.Item("DENHA_FL"))
        ' Date columns are formatted with the invariant culture as yyyy/MM/dd HH:mm:ss, with slash
        ' and colon separators and a 24-hour clock, whatever the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))
        ' 0 for a live header, or the log table's value for a deleted-log row, as produced by the
        ' two halves of the query.
        PO_Struct.LOG_FL = CInt(PI_dr.Item("LOG_FL"))
        PO_Struct.TIKU_NM = CStr(PI_dr.Item("TIKU_NM")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr.Item("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr.Item("SIRSK_NM2")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim

    End Sub

    '************************************************************************************************
    '* 名称 : 新聞発注データヘッダー構造体                                                          *
    '* 機能 : 発注データの1レコードをホールドします。                                               *
    '*		                                                                                        *
    '************************************************************************************************
    Public Structure gtypFK03Htu
        Public KAISYA_CD As String    '会社コード 
        Public HDATA_NO As Integer    '発注データ番号 
        Public HTU_NO As String    '発注書番号 
        Public JDATA_NO As Integer    '受注データ番号 
        Public JYU_NO As String    '受注番号 
        Public SETL_YMD As String    '請求年月 
        Public DEN_YMD As String    '伝票年月日 
        Public SIYO_NITTEI As String    '仕様日程 
        Public START_YMD As String    '開始年月日 
        Public HAIT_YMD As String    '配達年月日 
        Public HAIT_TIME As String    '配達時間 
        Public HAIT_KBN As String    '配達区分 
        Public HAIT_JOKEN As String    '配達条件 
        Public END_YMD As String    '終了年月日 
        Public HENK_TIME As String    '変更時間 
        Public HENK_KBN As String    '変更区分 
        Public HENK_JOKEN As String    '変更条件 
        Public KIKAN As String    '期間 
        Public TIKU_CD As String    '地区コード 
        Public SIHSK_CD As String    '仕出先コード 
        Public SIRSK_CD As String    '仕入先コード 
        Public GOTANTOU As String    '御担当名 
        ''' <summary>
        ''' GENKAKE_FL, TAX_PROC_FL, HTU_STATE and LOG_FL are typed with FKDef enums, while
        ''' SetToStruct fills them from integer columns.
        ''' </summary>
        Public GENKAKE_FL As FKDef.genmGenKakeFl    '現掛区分 
        Public TAX_PROC_FL As FKDef.genmTaxProcFl    '課税区分 
        Public TAN_CD As String    '担当者コード 
        Public BUKA_CD As String    '部課コード 
        Public JIGYOU_CD As String    '事業所コード 
        Public KENMEI As String    '件名 
        Public CHOKUSO_CD As String    '直送先コード 
        Public CHOKUSO_NM1 As String    '直送先名１ 
        Public CHOKUSO_NM2 As String    '直送先名２ 
        Public POST_NO As String    '郵便番号 
        Public ADR1 As String    '住所１ 
        Public ADR2 As String    '住所２ 
        Public TELNO As String    '電話番号 
        Public HTU_STATE As FKDef.genmHtuState    '発注の状況 
        Public TEKI_CD As String    '摘要コード 
        Public TEKI_NM1 As String    '摘要名１ 
        Public TEKI_NM2 As String    '摘要名２ 
        Public MEMO As String    'メモ 
        Public TORIHIKI_HOU As String    '取引方法 
        Public CHECK_FL As Integer    'チェック完了区分 
        Public DENHA_FL As Integer    '伝票発行区分 
        ''' <summary>
        ''' The three timestamp fields hold text in the fixed format written by SetToStruct, not
        ''' Date values.
        ''' </summary>
        Public TRK_YMD As String    '登録日時 
        Public MNT_YMD As String    '保守日時 
        Public CHG_YMD As String    '変換日時 
        Public INPMAN As String    '入力者 
        Public CNTER As Integer    'カウンタ 
        Public LOG_FL As FKDef.genmLogKbn    'ログフラグ [0:ログデータではない、1~:消込み等の理由]
        Public TIKU_NM As String    '地区名
        Public SIRSK_NM1 As String    '仕入先名１
        Public SIRSK_NM2 As String    '仕入先名２
        Public SIRSK_RM As String    '仕入先略名
        Public TAN_RM As String    '担当者略名
        Public JIGYOU_RM As String    '事業所略名

        '初期化
        Public Sub Initialize()
            ' Strings are reset to empty rather than Nothing, so string members can be called on a
            ' fresh structure; enum fields get fixed defaults (Kake, SeiqSoto, Hatyu, None).
            KAISYA_CD = ""
            HDATA_NO = 0
            HTU_NO = ""
            JDATA_NO = 0
            JYU_NO = ""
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
            SIHSK_CD = ""
            SIRSK_CD = ""
            GOTANTOU = ""
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            KENMEI = ""
            CHOKUSO_CD = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            HTU_STATE = FKDef.genmHtuState.Hatyu
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            MEMO = ""
            TORIHIKI_HOU = ""
            CHECK_FL = 0
            DENHA_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' CNTER is the only number reset to -1; every other numeric field goes back to 0.
            CNTER = -1
            LOG_FL = FKDef.genmLogKbn.None
            TIKU_NM = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub

    End Structure

End Module
