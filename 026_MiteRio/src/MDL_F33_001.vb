''' <summary>
''' Posts, in one batch, the sales slips of a single slip date that match the customer-code range,
''' office and staff conditions and are read with a KeijoFl condition of 0, together with the
''' purchase slips linked to them. BatchKeijoProc drives the whole run: MakeUriLst loads the sales
''' slips, registers each billing customer once, marks each slip Sumi in memory and records one
''' closing-date check per customer and closing date, and MakeSirLst does the same for the linked
''' purchase slips and their payees. Any recorded check error stops the run, while all warnings are
''' shown together in one Yes/No prompt. After confirmation every slip is written through
''' UpdateOneDenpyo inside one database transaction that is rolled back on any failure or cancel,
''' and a fixed-width list of the written slips goes to the result file. The module-level lists are
''' shared state that each run clears first, so the steps depend on running in this order.
''' </summary>
Module MDL_F33_001

    '----------------------------------------------------------------------
    '一括計上処理機能
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    '引数の定義
    '----------------------------------------------------------------------
    '指示条件
    Public Structure gtypSijiJoken

        ''' <summary>
        ''' Lower bound of the customer-code range, copied into TokskCd_Fr of the sales search
        ''' condition in MakeUriLst.
        ''' </summary>
        Dim TOKSK_CD_Fr As String '得意先コード（From）
        Dim TOKSK_CD_To As String '得意先コード（To）
        ''' <summary>
        ''' Used as both DenYmd_Fr and DenYmd_To of the sales search, so only slips of this one date
        ''' are selected.
        ''' </summary>
        Dim DEN_YMD As String     '対象伝票日付
        Dim JIGYOU_CD As String   '事業所コード
        Dim TAN_CD As String      '担当者コード

        ''' <summary>
        ''' Resets every condition to an empty string; callers fill the fields they need afterwards.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD_Fr = ""
            TOKSK_CD_To = ""
            DEN_YMD = ""
            JIGYOU_CD = ""
            TAN_CD = ""
        End Sub

    End Structure

#Region "内部変数"

    '計上処理対象と伝票データのリストの定義
    '計上処理対象の請求先コードのリスト
    Private Structure typSeqsk

        ''' <summary>
        ''' Key for the per-run lookup in AddToSeqskLst, compared after trimming both sides.
        ''' </summary>
        Dim SEQSK_CD As String '請求先コード
        Dim SEQSK_NM1 As String '請求先名１
        Dim SEQSK_NM2 As String '請求先名２
        Dim SEQSK_RM As String '請求先略称
        ''' <summary>
        ''' CheckSeiqSimeZumi compares this to 0 only to choose the wording of its warning; it does
        ''' not change the return value.
        ''' </summary>
        Dim SEK_PRN_FL As FKDef.genmSekPrnFl '請求書発行区分
        ''' <summary>
        ''' Empty means the closing check is skipped and CheckSeiqSimeZumi returns 0.
        ''' </summary>
        Dim SEIQ_SIM_YMD As String        '最終請求締め年月日
        Dim SIME_TIME As String         '請求締め時刻（2020/08/06 追加）
        ''' <summary>
        ''' When not empty and on or after the slip's closing date, CheckSeiqSimeZumi stops there
        ''' and returns 0 with a message.
        ''' </summary>
        Dim SEIQ_KAKUTEI_YMD As String    '最終請求確定年月日
        Dim KAKUTEI_TIME As String      '請求確定時刻（2020/08/06 追加）
        ''' <summary>
        ''' Chooses between the "issued" and "not issued" warning texts when the customer's last
        ''' closing date equals the slip's closing date.
        ''' </summary>
        Dim SEIQ_FL As FKDef.genmSeiqFl  '請求済フラグ
        ''' <summary>
        ''' Filled from the customer master in AddToSeqskLst and handed to UpdateUriStruct, where
        ''' its SIME_TYPE decides whether collection data is rebuilt and FK01_CheckSimeYmd reads the
        ''' rest.
        ''' </summary>
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

        ''' <summary>
        ''' Resets the names, dates and flags and also resets the nested check arguments, so a fresh
        ''' entry carries nothing from a previous customer.
        ''' </summary>
        Public Sub Initialize()
            SEQSK_CD = ""
            SEQSK_NM1 = ""
            SEQSK_NM2 = ""
            SEQSK_RM = ""
            SEK_PRN_FL = FKDef.genmSekPrnFl.Nasi
            SEIQ_SIM_YMD = ""
            SIME_TIME = ""
            SEIQ_KAKUTEI_YMD = ""
            KAKUTEI_TIME = ""
            SEIQ_FL = FKDef.genmSeiqFl.Mi
            SimeYmdChkArgs.Initialize()
        End Sub

    End Structure

    '計上処理対象の支払先コードのリスト
    Private Structure typSihsk

        ''' <summary>
        ''' Key for the per-run lookup in AddToSihskLst, compared after trimming both sides.
        ''' </summary>
        Dim SIHSK_CD As String '支払先コード
        Dim SIHSK_NM1 As String '支払先名１
        Dim SIHSK_NM2 As String '支払先名２
        Dim SIHSK_RM As String '支払先略称
        ''' <summary>
        ''' CheckSihaSimeZumi compares this to 0 only to choose the wording of its message.
        ''' </summary>
        Dim CHU_PRN_FL As FKDef.genmChuPrnFL   '仲4/5区分，1＝有り  2＝無し   (2023/05/26 追加)
        ''' <summary>
        ''' Empty means the payment closing check is skipped and CheckSihaSimeZumi returns 0.
        ''' </summary>
        Dim SHA_SIM_YMD As String  '最終支払締め日付
        Dim SHA_FL As FKDef.genmSeiqFl        '支払済フラグ
        ''' <summary>
        ''' Filled from the supplier master in AddToSihskLst; unlike the customer side, all KET_*
        ''' slots are left empty.
        ''' </summary>
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

        Public Sub Initialize()
            SIHSK_CD = ""
            SIHSK_NM1 = ""
            SIHSK_NM2 = ""
            SIHSK_RM = ""
            CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi
            SHA_SIM_YMD = ""
            SHA_FL = FKDef.genmSeiqFl.Mi
            SimeYmdChkArgs.Initialize()
        End Sub

    End Structure

    '請求の計上対象として抽出した売上伝票の請求締め年月日のリスト
    '計上対象の請求先１件に対し、重複なし
    Private Structure typSimeYmdChk
        ''' <summary>
        ''' Lookup key within one customer or payee, compared exactly without trimming, so each
        ''' closing date is checked only once per run.
        ''' </summary>
        Dim SIME_YMD As String
        Dim WrnMsg As String '請求・支払が確定済、締切済・・・などエラー以外のメッセージ
        ''' <summary>
        ''' Filled with the message text that a check function returns alongside -100.
        ''' </summary>
        Dim ErrMsg As String 'システムエラーのエラーメッセージ
        Public Sub Initialize()
            SIME_YMD = ""
            WrnMsg = ""
            ErrMsg = ""
        End Sub
    End Structure

    '計上対象の請求先コード単位のリスト
    Private Structure typSeqskChk
        Dim SEQSK_CD As String
        Dim SEQSK_RM As String
        ''' <summary>
        ''' A List is a reference type, so entries added through a copy of this structure land in
        ''' the same list; the counters below are not shared that way.
        ''' </summary>
        Dim SimeYmdLst As List(Of typSimeYmdChk)
        ''' <summary>
        ''' Value fields: AddToSeiqSimChkLst must write the modified copy back into SeqskLst, or
        ''' these counts are lost.
        ''' </summary>
        Dim ErrCnt As Integer
        Dim WrnCnt As Integer
        Public Sub Initialize()
            SEQSK_CD = ""
            SEQSK_RM = ""
            SimeYmdLst = New List(Of typSimeYmdChk)
            SimeYmdLst.Clear()
            ErrCnt = 0
            WrnCnt = 0
        End Sub
    End Structure

    '計上対象の支払先コード単位のリスト
    Private Structure typSihskChk
        Dim SIHSK_CD As String
        Dim SIHSK_RM As String
        ''' <summary>
        ''' Shared by reference in the same way as the customer-side list, while ErrCnt and WrnCnt
        ''' need the write-back in AddToSihaSimChkLst.
        ''' </summary>
        Dim SimeYmdLst As List(Of typSimeYmdChk)
        Dim ErrCnt As Integer
        Dim WrnCnt As Integer
        Public Sub Initialize()
            SIHSK_CD = ""
            SIHSK_RM = ""
            SimeYmdLst = New List(Of typSimeYmdChk)
            SimeYmdLst.Clear()
            ErrCnt = 0
            WrnCnt = 0
        End Sub
    End Structure

    '請求締め回収予定データの作成に使用
    '請求の計上対象の売上伝票に対する得意先マスタの請求締め情報チェック結果の格納場所
    Private Structure typSeiqSimChk
        ''' <summary>
        ''' One entry per billing customer, in the order the customers are first met among the sales
        ''' slips.
        ''' </summary>
        Dim SeqskLst As List(Of typSeqskChk)
        ''' <summary>
        ''' Run-wide totals; BatchKeijoProc only tests them for being above zero to decide whether
        ''' to stop or to prompt.
        ''' </summary>
        Dim ErrCnt As Integer
        Dim WrnCnt As Integer
        Public Sub Initialize()
            SeqskLst = New List(Of typSeqskChk)
            SeqskLst.Clear()
            ErrCnt = 0
            WrnCnt = 0
        End Sub
    End Structure

    '支払締め決済予定データの作成に使用
    '仕入の計上対象の売上伝票に対する仕入先マスタの支払締め情報チェック結果の格納場所
    Private Structure typSihaSimChk
        ''' <summary>
        ''' One entry per payee, in the order the payees are first met among the purchase slips.
        ''' </summary>
        Dim SihskLst As List(Of typSihskChk)
        Dim ErrCnt As Integer
        Dim WrnCnt As Integer
        Public Sub Initialize()
            SihskLst = New List(Of typSihskChk)
            SihskLst.Clear()
            ErrCnt = 0
            WrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Values 0 to 3 follow the order of the four step labels passed to the progress form, and each
    ''' ShowProgress call passes one of them as its step.
    ''' </summary>
    Private Enum enmStepNo
        ReadUriData = 0
        ReadSirData = 1
        UpdateUriData = 2
        UpdateSirData = 3
    End Enum

    ''' <summary>
    ''' Step labels shown on the progress form, passed in the same order as enmStepNo.
    ''' </summary>
    Private Const C_NOTICE_READ_URIDATA As String = "売上データの読み込み"
    Private Const C_NOTICE_READ_SIRDATA As String = "仕入データの読み込み"
    Private Const C_NOTICE_UPDATE_URIDATA As String = "売上データの更新"
    Private Const C_NOTICE_UPDATE_SIRDATA As String = "仕入データの更新"

    ''' <summary>
    ''' This module never creates these instances, so they must be assigned before BatchKeijoProc
    ''' runs; the methods below use them directly, including their m_Joken and myData members.
    ''' </summary>
    Public g_clsUri As CLS_D11_Uri
    Public g_clsSir As CLS_D31_Sir
    Public g_clsKaisyu As CLS_M23_Kaisyu
    Public g_clsToksk As CLS_M32_Toksk
    Public g_clsSirsk As CLS_M42_Sirsk

    '計上処理対象の売上伝票と仕入伝票のリスト
    Private m_UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)
    ''' <summary>
    ''' Filled by MakeSirLst only; it stays empty when no sales slip yields a purchase data number,
    ''' so the purchase update step then writes nothing.
    ''' </summary>
    Private m_SirHdLst As New List(Of CLS_D31_Sir.gtypSirHd)
    '計上処理対象の請求先コードのリスト
    Private m_SeqskLst As New List(Of typSeqsk)  '計上処理対象を格納している場所
    '計上処理対象の支払先コードのリスト
    Private m_SihskLst As New List(Of typSihsk)  '計上処理対象を格納している場所

    ''' <summary>
    ''' Rebuilt by MakeUriLst through AddToSeiqSimChkLst and read by BatchKeijoProc to build the
    ''' error text or the warning prompt.
    ''' </summary>
    Private m_SeiqSimChk As typSeiqSimChk    '得意先マスタの請求締め情報チェック結果の格納場所
    '仕入の計上対象の売上伝票に対する仕入先マスタの支払締め情報チェック結果の格納場所
    Private m_SihaSimChk As typSihaSimChk
    ''' <summary>
    ''' Purchase data numbers gathered from the sales slips without duplicates; MakeSirLst passes
    ''' this list as the DataNoLst search condition.
    ''' </summary>
    Private m_SirDataNoLst As New List(Of Integer)  '計上対象の売上伝票の仕入データの伝票No

#End Region

    '一括計上処理
    Public Function BatchKeijoProc(ByVal PI_OwnerForm As Form,
                            ByVal PI_SijiJoken As gtypSijiJoken,
                            ByVal PI_ResultFileFullPath As String,
                            ByRef PO_UpdHdCnt_Uri As Integer,
                            ByRef PO_UpdHdCnt_Sir As Integer,
                            ByRef PO_ErrMsg As String
                            ) As Integer

        ' Stays -255 unless set explicitly, so any exit not marked as success, cancel or a
        ' passed-through update code reports failure with PO_ErrMsg.
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim MsgString As String = ""
        Dim ServerTime As String
        ' Set only between a successful BeginTrans and Commit, so the Finally block rolls back
        ' exactly when a transaction is still open.
        Dim TransActive As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim swResultFile As System.IO.StreamWriter = Nothing

        Try

            ' PO_UpdHdCnt_Uri is set only after the sales update succeeds, so it reads 0 on any
            ' earlier exit.
            PO_UpdHdCnt_Uri = 0
            PO_ErrMsg = ""

            ' Clears the shared state of any previous run before anything reads it; MakeUriLst and
            ' MakeSirLst also clear their own parts.
            m_UriHdLst.Clear()
            m_SeqskLst.Clear()
            m_SeiqSimChk.Initialize()
            m_SirDataNoLst.Clear()

            '仕入用，　計上対象となった仕入データ
            m_SirHdLst.Clear()
            m_SihskLst.Clear()
            m_SihaSimChk.Initialize()

            '処理状況画面を開く
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, {C_NOTICE_READ_URIDATA, C_NOTICE_READ_SIRDATA, C_NOTICE_UPDATE_URIDATA, C_NOTICE_UPDATE_SIRDATA})

            'm_UriHdLst と m_SeiqSimChkをセット
            WkVal = MakeUriLst(frmSyori, PI_SijiJoken, PO_ErrMsg)
            ' 100 means the user cancelled while slips were being read; any other non-zero result,
            ' including "no sales data", leaves RtnVal at -255 with the message from MakeUriLst.
            If WkVal = 0 Then
                '正常終了
                '処理続行
            ElseIf WkVal = 100 Then
                RtnVal = 100
                Exit Try
            Else
                Exit Try
            End If

            ' Purchase slips are read only when at least one sales slip yielded a purchase data
            ' number; otherwise m_SirHdLst stays empty.
            If m_SirDataNoLst.Count > 0 Then

                'm_SirHdLst と m_SihaSimChk をセット
                WkVal = MakeSirLst(frmSyori, PO_ErrMsg)
                '正常
                If WkVal = 0 Then
                    '処理続行
                ElseIf WkVal = 100 Then
                    RtnVal = 100
                    Exit Try
                Else
                    Exit Try
                End If

            End If

            ' Sales-side errors are checked first, so when both sides have errors only the
            ' customer errors are reported.
            If m_SeiqSimChk.ErrCnt > 0 Then
                ' Discards any earlier message so the reply lists only the check errors.
                PO_ErrMsg = ""
                '得意先マスタの請求締め年月日が伝票の請求締め年月日より経過している場合
                For i As Integer = 0 To m_SeiqSimChk.SeqskLst.Count - 1
                    If m_SeiqSimChk.SeqskLst(i).ErrCnt > 0 Then
                        With m_SeiqSimChk.SeqskLst(i)
                            ' Each customer with errors appears as a bracketed header of code and
                            ' short name, followed by one line per failing closing date.
                            PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                        "【請求先 : " & .SEQSK_CD & " " & .SEQSK_RM & "】" &
                                        vbCrLf
                            For ii As Integer = 0 To .SimeYmdLst.Count - 1
                                With .SimeYmdLst(ii)
                                    If .ErrMsg.Trim <> "" Then
                                        PO_ErrMsg = PO_ErrMsg & .ErrMsg & vbCrLf
                                    End If
                                End With
                            Next
                        End With
                    End If
                Next
                ' Ends before the transaction, so nothing has been written yet.
                Exit Try
            End If

            ' Warnings are only collected here; they are shown together with the purchase warnings
            ' in one prompt further on.
            If m_SeiqSimChk.WrnCnt > 0 Then
                For i As Integer = 0 To m_SeiqSimChk.SeqskLst.Count - 1
                    If m_SeiqSimChk.SeqskLst(i).WrnCnt > 0 Then
                        With m_SeiqSimChk.SeqskLst(i)
                            MsgString = MsgString & vbCrLf &
                                        "【請求先 : " & .SEQSK_CD & " " & .SEQSK_RM & "】" &
                                        vbCrLf
                            For ii As Integer = 0 To .SimeYmdLst.Count - 1
                                With .SimeYmdLst(ii)
                                    If .WrnMsg.Trim <> "" Then
                                        MsgString = MsgString & .WrnMsg & vbCrLf
                                    End If
                                End With
                            Next
                        End With
                    End If
                Next
            End If

            ' Payee errors also stop the run before any write, and any sales warnings gathered so
            ' far are then dropped.
            If m_SihaSimChk.ErrCnt > 0 Then
                PO_ErrMsg = ""
                '仕入先マスタの支払締め年月日が伝票の支払締め年月日より経過している場合
                For i As Integer = 0 To m_SihaSimChk.SihskLst.Count - 1
                    If m_SihaSimChk.SihskLst(i).ErrCnt > 0 Then
                        With m_SihaSimChk.SihskLst(i)
                            PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                        "【支払先 : " & .SIHSK_CD & " " & .SIHSK_RM & "】" &
                                        vbCrLf
                            For ii As Integer = 0 To .SimeYmdLst.Count - 1
                                With .SimeYmdLst(ii)
                                    If .ErrMsg.Trim <> "" Then
                                        PO_ErrMsg = PO_ErrMsg & .ErrMsg & vbCrLf
                                    End If
                                End With
                            Next
                        End With
                    End If
                Next
                Exit Try
            End If

            If m_SihaSimChk.WrnCnt > 0 Then
                ' The extra blank line separates the payee warnings from the customer warnings in
                ' the prompt text.
                MsgString = MsgString & vbCrLf
                For i As Integer = 0 To m_SihaSimChk.SihskLst.Count - 1
                    If m_SihaSimChk.SihskLst(i).WrnCnt > 0 Then
                        With m_SihaSimChk.SihskLst(i)
                            MsgString = MsgString & vbCrLf &
                                        "【支払先 : " & .SIHSK_CD & " " & .SIHSK_RM & "】" &
                                        vbCrLf
                            For ii As Integer = 0 To .SimeYmdLst.Count - 1
                                With .SimeYmdLst(ii)
                                    If .WrnMsg.Trim <> "" Then
                                        MsgString = MsgString & .WrnMsg & vbCrLf
                                    End If
                                End With
                            Next
                        End With
                    End If
                Next
            End If

            ' A prompt appears only when at least one warning was recorded; No is the default
            ' button, and any answer other than Yes returns 100.
            If MsgString <> "" Then
                If MessageBox.Show(MsgString & vbCrLf & "処理を続行しますか？",
                                   "一括計上処理",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                    RtnVal = 100
                    Exit Try
                End If
            End If

            'メンテ年月日の作成

            ServerTime = gcnnMain.GetSvrTime(False)

            'トランザクションの開始
            If gcnnMain.BeginTrans <> 0 Then
                ' Returns -255 with this message; TransActive is still False, so the Finally block
                ' does not roll back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' From here on every exit before Commit rolls back all slip updates of this run.
            TransActive = True

            'm_UriHdLstの更新
            WkVal = UpdateUriDataFromList(frmSyori, ServerTime, PO_ErrMsg)
            ' -150 and -100 from the update are passed to the caller unchanged; other negative
            ' codes and unexpected values return -255; 100 is a cancel. The Finally block rolls
            ' back in every case.
            Select Case WkVal
                Case Is <= -100
                    If WkVal = -150 Or WkVal = -100 Then
                        RtnVal = WkVal
                        Exit Try
                    Else
                        '↑以外はシステムエラーも含まれているので、ロールバックして終了
                        Exit Try
                    End If
                Case 0
                    '処理続行
                Case 100
                    '処理中止
                    RtnVal = WkVal
                    Exit Try
                Case Else
                    Exit Try
            End Select
            ' Counts the headers in the list, which after a successful update equals the number
            ' written.
            PO_UpdHdCnt_Uri = m_UriHdLst.Count

            ' Runs even when m_SirHdLst is empty; the update loop then does nothing and returns 0.
            WkVal = UpdateSirDataFromList(frmSyori, ServerTime, PO_ErrMsg)
            Select Case WkVal
                Case Is <= -100
                    If WkVal = -150 Or WkVal = -100 Then
                        RtnVal = WkVal
                        Exit Try
                    Else
                        '↑以外はシステムエラーも含まれているので、ロールバックして終了
                        Exit Try
                    End If
                Case 0
                    '処理続行
                Case 100
                    '処理中止
                    RtnVal = WkVal
                    Exit Try
                Case Else
                    Exit Try
            End Select
            ' Set only on success; on earlier exits this output is left unchanged here.
            PO_UpdHdCnt_Sir = m_SirHdLst.Count

            ' After this point sales and purchase updates are permanent together, and TransActive
            ' is cleared so the Finally block does not roll back.
            gcnnMain.Commit()
            TransActive = False

            ' Opened only after Commit, overwriting any existing file; if opening or writing fails
            ' the caller gets -255 while the slip updates stay committed.
            swResultFile = My.Computer.FileSystem.OpenTextFileWriter(PI_ResultFileFullPath, False, System.Text.Encoding.Default)

            ' Lists the contents of m_UriHdLst and m_SirHdLst, which after the update step hold
            ' the slips just written.
            WriteResultFile(swResultFile)

            RtnVal = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the module's type name and this
            ' method's name after the exception text.
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        Finally
            ' Runs on every path, so an open transaction is undone whether the exit came from an
            ' error code, a cancel, a declined prompt or an exception.
            If TransActive = True Then
                gcnnMain.RollBack()
                TransActive = False
            End If
            ' Closing the form and the writer are each wrapped in their own Try, so a failure in
            ' one does not stop the other or replace the return value.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If swResultFile IsNot Nothing Then
                    swResultFile.Close()
                    swResultFile = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        ' 0 success; 100 cancel or declined prompt; -100 or -150 passed from UpdateOneDenpyo; -255
        ' any other failure.
        Return RtnVal


    End Function

    'm_UriHdLstをセット
    '計上対象となる売上伝票データのリストと売上伝票に紐づく仕入伝票のデータ№のリストを作成
    Private Function MakeUriLst(ByRef PI_frmSyori As FRM_COM09_001,
                            ByVal PI_SijiJoken As gtypSijiJoken,
                            ByRef PO_ErrMsg As String
                            ) As Integer
        ' Returns 0 when every slip was read and prepared, 100 on cancel, and -255 or the inner
        ' code on failure, with PO_ErrMsg set.
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim TmpSeqskLstIdx As Integer
        Dim TmpUriHd As New CLS_D11_Uri.gtypUriHd

        Try

            PO_ErrMsg = ""

            ' Clears the lists this method fills, so it does not depend on the caller having
            ' cleared them.
            m_UriHdLst.Clear()
            m_SeiqSimChk.Initialize()
            m_SirDataNoLst.Clear()

            ' Replaces the shared search condition of g_clsUri; any condition left from an earlier
            ' search is removed by Initialize first.
            With g_clsUri.m_Joken
                .Initialize()
                .TokskCd_Fr = PI_SijiJoken.TOKSK_CD_Fr
                .TokskCd_To = PI_SijiJoken.TOKSK_CD_To
                ' The single slip date from the instruction is both bounds, giving a one-day
                ' range.
                .DenYmd_Fr = PI_SijiJoken.DEN_YMD
                .DenYmd_To = PI_SijiJoken.DEN_YMD
                .TanCd = PI_SijiJoken.TAN_CD
                .JigyouCd = PI_SijiJoken.JIGYOU_CD
                ' Restricts the search to slips with KeijoFl 0; UpdateUriStruct later sets
                ' KEIJO_FL to Sumi on each one read.
                .KeijoFl = 0
            End With

            '計上処理対象の売上伝票の読み込み
            WkVal = g_clsUri.GetDenpyoLst(m_UriHdLst, PO_ErrMsg, False)
            ' 15 from GetDenpyoLst is treated as "no rows"; this method then leaves RtnVal at -255
            ' and sets a message, so the caller ends the run.
            If WkVal = 0 Then
                'Continue
            ElseIf WkVal = 15 Then
                ' Shown as the run result although the method returns -255, so BatchKeijoProc
                ' stops without writing anything.
                PO_ErrMsg = "計上対象となる売上データはありませんでした。"
                Exit Try
            Else
                Exit Try
            End If

            '読み込んだ件数をプログレスバーに設定します
            PI_frmSyori.ShowProgress(enmStepNo.ReadUriData, 0, m_UriHdLst.Count)

            '計上対象売上伝票について、
            '請求締め情報チェックを行い、不正があれば、計上処理はしない
            '計上対象の支払先、仕入先への追加
            '一括計上処理にて使用する対象項目への値設定
            For i As Integer = 0 To m_UriHdLst.Count - 1
                ' Works on a local copy of the header and writes it back once all three
                ' preparation steps have succeeded.
                TmpUriHd = m_UriHdLst(i)

                'm_SeqskListのセット
                WkVal = AddToSeqskLst(TmpUriHd.SEQSK_CD, TmpSeqskLstIdx, PO_ErrMsg)
                If WkVal <> 0 Then
                    Exit Try
                End If

                '請求先コードの繰り返し判定パラメータを変数に設定
                WkVal = UpdateUriStruct(TmpUriHd, m_SeqskLst(TmpSeqskLstIdx).SimeYmdChkArgs, PO_ErrMsg)
                If WkVal <> 0 Then
                    Exit Try
                End If

                'm_SeiqSimChkのセット
                WkVal = AddToSeiqSimChkLst(m_SeqskLst(TmpSeqskLstIdx), TmpUriHd.SIME_YMD, PO_ErrMsg)
                If WkVal <> 0 Then
                    Exit Try
                End If

                ' Writes the prepared header back so the update step later sees the flags and
                ' totals set above.
                m_UriHdLst(i) = TmpUriHd

                '仕入データがある場合
                If m_UriHdLst(i).HAIT_KBN = "4000" Then
                    WkVal = AddToSirDataNoLst(m_UriHdLst(i), PO_ErrMsg)
                    If WkVal <> 0 Then
                        Exit Try
                    End If
                End If

                'progress バー表示
                PI_frmSyori.ShowProgress(enmStepNo.ReadUriData, i + 1, m_UriHdLst.Count)
                ' Lets the progress form process a Cancel click before CancelClicked is read;
                ' without it the click would not be seen during the loop.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    RtnVal = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Reached only when every slip passed all steps; check errors and warnings are not
            ' failures here, they are left in m_SeiqSimChk.
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Returns 0 with PO_SeqskLstIdx pointing at the customer's entry in m_SeqskLst, loading the
    ''' customer master only on the first slip for that code.
    ''' </summary>
    Private Function AddToSeqskLst(ByVal PI_SeqskCd As String,
                       ByRef PO_SeqskLstIdx As Integer,
                       ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim TmpSeqsk As New typSeqsk

        Try

            PO_ErrMsg = ""

            ' Linear search on trimmed codes; for slips A, B, A the master is read twice and the
            ' third slip reuses index 0.
            For i As Integer = 0 To m_SeqskLst.Count - 1
                If m_SeqskLst(i).SEQSK_CD.Trim = PI_SeqskCd.Trim Then
                    PO_SeqskLstIdx = i
                    RtnVal = 0
                    Exit Try
                End If
            Next

            ' Reads the customer with defFindSiyoKbn.All and leaves the result in
            ' g_clsToksk.myData, which the lines below copy from.
            WkVal = g_clsToksk.GetOneToksk(PI_SeqskCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If WkVal <> 0 Then
                ' 15 is treated as "customer not found" and given a specific message; any other
                ' non-zero code keeps the message from GetOneToksk. Both return -255.
                If WkVal = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "計上対象の売上伝票の請求先コード（" & PI_SeqskCd.Trim & "）" & _
                                "が得意先マスタから削除されています。"
                End If
                Exit Try
            End If

            ' Every field is trimmed on copy, so later comparisons on these values do not depend
            ' on padding in the master.
            TmpSeqsk.Initialize()
            With g_clsToksk.myData
                TmpSeqsk.SEQSK_CD = .CD.Trim
                TmpSeqsk.SEQSK_NM1 = .NM1.Trim
                TmpSeqsk.SEQSK_NM2 = .NM2.Trim
                TmpSeqsk.SEQSK_RM = .RM.Trim
                TmpSeqsk.SEK_PRN_FL = .SEK_PRN_FL
                TmpSeqsk.SEIQ_SIM_YMD = .SEIQ_SIM_YMD.Trim
                TmpSeqsk.SIME_TIME = .SIME_TIME.Trim
                TmpSeqsk.SEIQ_KAKUTEI_YMD = .SEIQ_KAKUTEI_YMD.Trim
                TmpSeqsk.KAKUTEI_TIME = .KAKUTEI_TIME.Trim
                TmpSeqsk.SEIQ_FL = CType(.SEIQ_FL, FKDef.genmSeiqFl)
            End With

            ' Builds the closing settings that FK01_CheckSimeYmd later reads; slot 0 takes the
            ' per-occasion (TUDO) collection code and slot 1 the regular closing day and
            ' collection code.
            With TmpSeqsk.SimeYmdChkArgs
                .Initialize()
                .SIME_TYPE = g_clsToksk.myData.SIME_TYPE
                .KAISYU_CD(0) = g_clsToksk.myData.KAISYU_CD_TUDO.Trim
                .KAISYU_NM(0) = g_clsToksk.myData.KAISYU_NM_TUDO.Trim
                ' The closing day is turned into two digits, for example 5 becomes "05" and 25
                ' stays "25".
                .SIME_YMD(1) = CStr(g_clsToksk.myData.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = g_clsToksk.myData.KAISYU_CD1.Trim
                .KAISYU_NM(1) = g_clsToksk.myData.KAISYU_NM1.Trim
                ' Slots 2 and 3 are always set to "00" with empty codes, so only one regular
                ' closing day is ever used from this master.
                .SIME_YMD(2) = "00"
                .KAISYU_CD(2) = ""
                .KAISYU_NM(2) = ""
                .SIME_YMD(3) = "00"
                .KAISYU_CD(3) = ""
                .KAISYU_NM(3) = ""
                ' KET slot 0 is filled from the CHUKET_* fields and slot 1 from the HONKET_*
                ' fields of the customer.
                .KET_MD(0) = g_clsToksk.myData.CHUKET_MD.Trim
                .KET_KAISYU_CD(0) = g_clsToksk.myData.CHUKET_KAISYU_CD.Trim
                .KET_KAISYU_NM(0) = g_clsToksk.myData.CHUKET_KAISYU_NM.Trim
                .KET_MD(1) = g_clsToksk.myData.HONKET_MD.Trim
                .KET_KAISYU_CD(1) = g_clsToksk.myData.HONKET_KAISYU_CD.Trim
                .KET_KAISYU_NM(1) = g_clsToksk.myData.HONKET_KAISYU_NM.Trim
            End With
            ' Appended at the end, so the new entry's index is Count - 1.
            m_SeqskLst.Add(TmpSeqsk)

            ' Index of the entry just appended; it stays valid for the run because entries are
            ' never removed from m_SeqskLst while slips are processed.
            PO_SeqskLstIdx = m_SeqskLst.Count - 1
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    '売上構造体をアップデート
    Private Function UpdateUriStruct(ByRef P_UriHd As CLS_D11_Uri.gtypUriHd, ByVal PI_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs,
                  ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the header is prepared; a failed closing check or a missing collection
        ' method leaves -255 with PO_ErrMsg set.
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim Bd As CLS_D11_Uri.gtypUriBd
        Bd = New CLS_D11_Uri.gtypUriBd
        Dim TmpGokei As Decimal
        TmpGokei = 0
        Dim WkTaxGokei As Decimal
        WkTaxGokei = 0

        Try

            PO_ErrMsg = ""

            ' Marks the slip as posted in memory; the database is changed only later through
            ' UpdateOneDenpyo.
            P_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi
            P_UriHd.INPMAN = FK01.gstrInpMan
            P_UriHd.CNTER_Jyu = -1
            P_UriHd.CNTER_Tok = -1
            P_UriHd.SEIQ_FL = 0

            '一括計上処理、売上伝票の計上処理対象の売上明細データの計上項目を更新
            P_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
            ' Every detail line is marked Skip while the header is marked Upd, and the loop also
            ' totals the amounts used for collection data.
            For i As Integer = 0 To P_UriHd.Bd.Count - 1
                Bd = P_UriHd.Bd(i)
                Bd.CNTER_Jyu = -1
                Bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                ' A line whose LINE_NO equals gunyTAX_LAST_LINE_NO supplies the lump-sum tax; if
                ' several match, the last one wins since it is assigned, not added.
                If Bd.LINE_NO = FK01.gunyTAX_LAST_LINE_NO Then
                    WkTaxGokei = Bd.IKKATUZEI
                Else
                    TmpGokei += Bd.KIN
                End If
                P_UriHd.Bd(i) = Bd
            Next

            '都度の場合に限り回収予定データの作成
            If P_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso
               PI_SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso
               P_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then

                ' Receives the collection method code chosen by FK01_CheckSimeYmd; its warning
                ' output is not used here.
                Dim SeiqKaisyuHoho As String = ""
                Dim WrnMsg As String = ""
                ' Reached only for credit (Kake) slips of customers whose closing type is Tudo;
                ' KEIJO_FL was set to Sumi above, so that part of the condition always holds.
                WkVal = FK01.FK01_CheckSimeYmd(P_UriHd.SIME_YMD, PI_SimeYmdChkArgs, SeiqKaisyuHoho, WrnMsg, PO_ErrMsg)
                If WkVal <> 0 Then Exit Try

                '回収予定データ作成に使用する情報の準備
                P_UriHd.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake
                ' Worked example: lines with KIN 1000 and 2500 plus a tax line with IKKATUZEI 350
                ' give a total of 3500 here.
                P_UriHd.GokeiKin_for_KaisyuYoteiData = TmpGokei
                ' Tax is added only for the DenSoto and DenMeisaiSoto tax modes; in the example
                ' above the total becomes 3850 for those, and stays 3500 for any other mode.
                If P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    P_UriHd.GokeiKin_for_KaisyuYoteiData += WkTaxGokei
                End If

                ' Cleared first so a failed lookup does not leave a previous slip's record in
                ' place.
                P_UriHd.KaisyuMstRec.Initialize()
                ' Looks up the collection-method master row for this method code and amount,
                ' writing it into KaisyuMstRec.
                WkVal = g_clsKaisyu.GetOneKaisyu(SeiqKaisyuHoho, P_UriHd.GokeiKin_for_KaisyuYoteiData, P_UriHd.KaisyuMstRec, PO_ErrMsg)
                If WkVal = 0 Then
                    'Continue
                ElseIf WkVal = 15 Then
                    ' 15 means no master row covers this method and amount; the message names both
                    ' values and tells the user where to register a matching range.
                    PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf &
                       "都度締切の回収予定データを作成できません。" & vbCrLf &
                       "（回収方法コード[" & SeiqKaisyuHoho & "]　対象金額[" & P_UriHd.GokeiKin_for_KaisyuYoteiData & "]）" & vbCrLf
                    PO_ErrMsg &= vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf &
                        "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf &
                        "範囲内になるデータが登録されているか確認して下さい。"
                    Exit Try
                Else
                    Exit Try
                End If
            Else
                '回収予定データを削除のみ
                P_UriHd.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                ' For cash slips or non-Tudo customers the collection data is only deleted, so the
                ' total and master record are cleared.
                P_UriHd.GokeiKin_for_KaisyuYoteiData = 0
                P_UriHd.KaisyuMstRec.Initialize()
            End If

            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Records one closing-date check result per billing customer and closing date in m_SeiqSimChk;
    ''' returns 0 on success, including the already-recorded case.
    ''' </summary>
    Private Function AddToSeiqSimChkLst(ByVal PI_Seqsk As typSeqsk,
                                 ByVal PI_SimeYmd As String,
                                 ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255
        Dim WkVal As Integer

        Dim SeqskIdx As Integer = -1
        Dim TmpSeqskChk As New typSeqskChk
        Dim SimeYmdIdx As Integer = -1
        Dim TmpSimeYmdChk As New typSimeYmdChk
        Dim WrnMsg As String = ""

        Try

            PO_ErrMsg = ""

            ' Finds the customer's entry by trimmed code or appends a new one with zero counts.
            With m_SeiqSimChk
                '請求先コードのあるなしチェック
                For i As Integer = 0 To .SeqskLst.Count - 1
                    If .SeqskLst(i).SEQSK_CD.Trim = PI_Seqsk.SEQSK_CD.Trim Then
                        SeqskIdx = i
                        Exit For
                    End If
                Next

                '請求先ないとき追加
                If SeqskIdx = -1 Then
                    ' The new entry gets its own empty SimeYmdLst from Initialize.
                    TmpSeqskChk.Initialize()
                    TmpSeqskChk.SEQSK_CD = PI_Seqsk.SEQSK_CD.Trim
                    TmpSeqskChk.SEQSK_RM = PI_Seqsk.SEQSK_RM.Trim
                    m_SeiqSimChk.SeqskLst.Add(TmpSeqskChk)
                    SeqskIdx = m_SeiqSimChk.SeqskLst.Count - 1
                End If

                '請求先はあるが、請求締めデータのあるなしチェック
                With m_SeiqSimChk.SeqskLst(SeqskIdx)
                    ' Dates are compared exactly as given, so the same date with different padding
                    ' would be checked again.
                    For i As Integer = 0 To .SimeYmdLst.Count - 1
                        If .SimeYmdLst(i).SIME_YMD = PI_SimeYmd Then
                            'データあり
                            SimeYmdIdx = i
                            Exit For
                        End If
                    Next
                End With

                ' This customer and date were checked by an earlier slip, so counts are not raised
                ' twice.
                If SimeYmdIdx > -1 Then
                    'データあり（更新不要）
                    RtnVal = 0
                    Exit Try
                End If

                ' Takes a copy of the entry; its counters must be written back below, while its
                ' list is shared with the stored entry.
                TmpSeqskChk = m_SeiqSimChk.SeqskLst(SeqskIdx)
                TmpSimeYmdChk.Initialize()
                TmpSimeYmdChk.SIME_YMD = PI_SimeYmd
                ' Returns 0 (no note), 100 (warning) or -100 (error); WrnMsg carries the text in
                ' both non-zero cases.
                WkVal = CheckSeiqSimeZumi(PI_Seqsk, PI_SimeYmd, WrnMsg, PO_ErrMsg)
                ' On -100 the returned text is stored as ErrMsg, and both the customer count and
                ' the run-wide count are raised, which makes BatchKeijoProc stop.
                If WkVal = -100 Then
                    'データが伝票請求締めより経過している場合
                    'エラー
                    TmpSimeYmdChk.ErrMsg = WrnMsg
                    TmpSeqskChk.ErrCnt += 1
                    m_SeiqSimChk.ErrCnt += 1
                ElseIf WkVal = 0 Then
                    'Continue
                ElseIf WkVal = 100 Then
                    ' A warning raises both counters, so the customer appears in the confirmation
                    ' prompt under its code and short name.
                    TmpSimeYmdChk.WrnMsg = WrnMsg
                    TmpSeqskChk.WrnCnt += 1
                    m_SeiqSimChk.WrnCnt += 1
                Else
                    Exit Try
                End If
                '請求締日追加
                TmpSeqskChk.SimeYmdLst.Add(TmpSimeYmdChk)
                ' Writes the copy back so the raised counters reach m_SeiqSimChk.
                m_SeiqSimChk.SeqskLst(SeqskIdx) = TmpSeqskChk
            End With

            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    '請求締め済みのチェック
    Private Function CheckSeiqSimeZumi(ByVal PI_Seqsk As typSeqsk,
                                  ByVal PI_SimeYmd As String,
                                  ByRef PO_WrnMsg As String,
                                  ByRef PO_ErrMsg As String
                                 ) As Integer

        ' Returns 0 when the slip's closing date is not yet closed for the customer, 100 with a
        ' warning when it is, and -255 if an exception occurs.
        Dim RtnVal As Integer = -255

        Try

            PO_WrnMsg = ""
            PO_ErrMsg = ""

            ' Empty confirmation date skips this test and goes on to the closing-date test.
            If Trim(PI_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                ' Both dates go through Com06_99toDD before comparison, so they are compared in
                ' the same form.
                Dim SeqskSeiqKakuYmd As String = Com06_99toDD(PI_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim DataMeiSimYmd As String = Com06_99toDD(PI_SimeYmd)
                Dim SlashYmdFmt As String = ToYMDFormat(DataMeiSimYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                '【計上対象の売上伝票の中に、請求締日が2019/01/31のものがありますが、2019/01/31の請求確定済みのため更新できません。】
                If SeqskSeiqKakuYmd >= DataMeiSimYmd Then
                    ' Example: confirmation 20190131 and slip closing 20190131 give this text with
                    ' the date as 2019/01/31, returning 0; confirmation 20190131 and slip closing
                    ' 20190228 go on to the next test.
                    PO_WrnMsg = "・計上対象の売上伝票の中に、請求締日が" & SlashYmdFmt & "のものがありますが、" &
                                SlashYmdFmt & "の請求確定済みのため更新できません。"
                    RtnVal = 0
                    Exit Try
                End If
            End If

            ' With no last closing date for the customer, the slip is accepted with 0 (the Else
            ' below).
            If Trim(PI_Seqsk.SEIQ_SIM_YMD) <> "" Then
                Dim SeqskSeiqSimYmd As String = Com06_99toDD(PI_Seqsk.SEIQ_SIM_YMD)
                Dim DataMeiSimYmd As String = Com06_99toDD(PI_SimeYmd)
                Dim SlashYmdFmt As String = ToYMDFormat(DataMeiSimYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                ' These are string comparisons, which follow date order only while both values
                ' share the same fixed-width digit layout.
                Select Case SeqskSeiqSimYmd
                    ' The customer's last closing date is before the slip's closing date, so the
                    ' slip's period is still open and no note is made.
                    Case Is < DataMeiSimYmd
                        '（最終請求締日 を判定するのではなく）請求書発行区分により、請求書発行済の場合二重締めがある。
                        RtnVal = 0
                    ' Same date: always a warning (100); SEIQ_FL and SEK_PRN_FL only change the
                    ' text telling the user what to redo.
                    Case Is = DataMeiSimYmd
                        If PI_Seqsk.SEIQ_FL = FKDef.genmSeiqFl.Sumi Then
                            RtnVal = 100
                            ' When SEK_PRN_FL is 0 the text asks only for a fresh closing run;
                            ' otherwise it also mentions the invoice.
                            If PI_Seqsk.SEK_PRN_FL = 0 Then
                                PO_WrnMsg = "・" & SlashYmdFmt & "の請求締切済みです。" & vbCrLf &
                                            "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の請求締切処理を行って下さい。）"
                            Else
                                PO_WrnMsg = "・" & SlashYmdFmt & "の請求締切済み、請求書発行済みです。" & vbCrLf &
                                            "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の請求締切処理及び請求書発行を行って下さい。）"
                            End If
                        Else
                            RtnVal = 100
                            If PI_Seqsk.SEK_PRN_FL = 0 Then
                                PO_WrnMsg = "・" & SlashYmdFmt & "の請求締切済みです。" & vbCrLf &
                                            "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の請求締切処理を行って下さい。）"
                            Else
                                PO_WrnMsg = "・" & SlashYmdFmt & "の請求締切済み、請求書未発行です。" & vbCrLf &
                                            "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の請求締切処理を行って下さい。）"
                            End If
                        End If
                    ' Example: the customer was closed up to 20190228 and the slip closes on
                    ' 20190131; this still returns 100, a warning the user may accept.
                    Case Is > DataMeiSimYmd
                        '二重締めの可能性
                        '（最終請求締日ではなく、請求書発行区分により、請求書発行済の場合二重締がある）
                        RtnVal = 100
                        If PI_Seqsk.SEK_PRN_FL = 0 Then
                            PO_WrnMsg = "・" & SlashYmdFmt & "の請求締切済みです。" & vbCrLf &
                                        "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の請求締切処理を行って下さい。）"
                        Else
                            PO_WrnMsg = "・" & SlashYmdFmt & "の請求締切済みです。" & vbCrLf &
                                        "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の請求締切処理及び請求書発行を行って下さい。）"
                        End If
                End Select
            Else
                ' Reached when SEIQ_SIM_YMD is empty.
                RtnVal = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

        Return RtnVal
    End Function

    '計上対象の売上伝票に紐づく仕入伝票のデータNoをリストに格納
    Private Function AddToSirDataNoLst(PI_UriHd As CLS_D11_Uri.gtypUriHd,
                           ByRef PO_ErrMsg As String
                           ) As Integer
        ' Adds the purchase data numbers linked to one sales slip to m_SirDataNoLst without
        ' duplicates; returns 0 on success.
        Dim RtnVal As Integer = -255
        Dim Err As Com01Def.Com01Err
        Dim strSql As New Text.StringBuilder
        Dim Dst As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '売上伝票データから　計上対象の売上伝票に紐づく仕入伝票のデータ№を取得
            '【注意】
            '   現在は売上伝票明細から仕入伝票ヘッダーへの結合条件としては
            '       [売上伝票の会社コード＋支所コード＋仕入伝票No]を使用しているが
            '       売上伝票明細データの仕入伝票ヘッダーデータのデータ№を参照する
            '       形で、仕入伝票ヘッダーと結合する。
            '       将来的には、この場合の結合条件は[データNo]が利用可能【要検討】
            '
            '       他のPJで、エラーが起こる可能性があるため、一旦、現在の流れとする。（2020/04/XX）

            If PI_UriHd.JDATA_NO = 0 Then
                '現在の流れなら
                '売上データから仕入データNoを取得
                For i As Integer = 0 To PI_UriHd.Bd.Count - 1
                    ' When the slip has no JDATA_NO, each detail line's SIR_DATA_NO is used
                    ' directly; lines with 0 are skipped.
                    Dim WkSirDataNo As Integer
                    WkSirDataNo = PI_UriHd.Bd(i).SIR_DATA_NO
                    ' Duplicates across slips are skipped by a linear search, so two lines
                    ' pointing at data number 42 add it once.
                    If WkSirDataNo <> 0 Then
                        '売上伝票に紐づく仕入伝票の 仕入伝票No を配列に追加していきます。
                        Dim AddNG As Boolean = False
                        For ii As Integer = 0 To m_SirDataNoLst.Count - 1
                            If m_SirDataNoLst(ii) = WkSirDataNo Then
                                AddNG = True
                                Exit For
                            End If
                        Next
                        If AddNG = False Then
                            m_SirDataNoLst.Add(WkSirDataNo)
                        End If
                    End If
                Next
            Else
                '本来は↑の形であるべき
                strSql.Length = 0
                ' Otherwise the numbers come from the database by joining sales detail lines to
                ' purchase detail lines on company, JDATA_NO and JMEI_SEQ.
                strSql.AppendLine("SELECT ")
                strSql.AppendLine(" DISTINCT D32.DATA_NO ")
                strSql.AppendLine("FROM ")
                strSql.AppendLine(" D12_URI_BD AS D12 ")
                strSql.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
                strSql.AppendLine("  (D12.KAISYA_CD = D32.KAISYA_CD AND ")
                strSql.AppendLine("   D12.JDATA_NO = D32.JDATA_NO AND ")
                strSql.AppendLine("   D12.JMEI_SEQ = D32.JMEI_SEQ) ")
                strSql.AppendLine("WHERE ")
                ' DATA_NO is numeric and is placed into the SQL text as is.
                strSql.AppendLine(" D12.DATA_NO = " & PI_UriHd.DATA_NO & " AND ")
                strSql.AppendLine(" D12.JMEI_SEQ <> 0 AND ")
                ' Single quotes in the company code are doubled so the value stays inside its SQL
                ' string literal.
                strSql.AppendLine(" D12.KAISYA_CD = '" & Replace(PI_UriHd.KAISYA_CD, "'", "''") & "' ")


                Dst = New DataSet
                ' DISTINCT removes repeats within this slip; repeats with earlier slips are
                ' removed by the loop below.
                Err = gcnnMain.ExecuteAdapter(strSql.ToString, Dst, "")

                ' Inv from ExecuteAdapter is treated as success with nothing added; any other
                ' non-zero code is a read failure with its own message.
                If Err = 0 Then
                    'Continue
                ElseIf Err = Com01Def.Com01Err.Inv Then
                    RtnVal = 0
                    Exit Try
                Else
                    PO_ErrMsg = "売上データ、仕入データの読み込みに失敗しました。（計上対象の仕入データNo取得時）"
                    Exit Try
                End If

                For i As Integer = 0 To Dst.Tables(0).Rows.Count - 1
                    ' Each DATA_NO is converted with CInt, so a NULL value would throw and end the
                    ' method through the Catch block.
                    Dim WkSirDataNo As Integer = CInt(Dst.Tables(0).Rows(i)("DATA_NO"))
                    Dim AddNG As Boolean = False
                    For ii As Integer = 0 To m_SirDataNoLst.Count - 1
                        If m_SirDataNoLst(ii) = WkSirDataNo Then
                            AddNG = True
                            Exit For
                        End If
                    Next
                    If AddNG = False Then
                        m_SirDataNoLst.Add(WkSirDataNo)
                    End If
                Next
            End If

            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        Finally

            Try
                If Dst IsNot Nothing Then
                    ' The DataSet is disposed on every path, including early exits and exceptions.
                    Dst.Dispose()
                    Dst = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return RtnVal

    End Function

    'm_SirHdLstをセット
    Private Function MakeSirLst(ByRef PI_frmSyori As FRM_COM09_001,
                            ByRef PO_ErrMsg As String
                            ) As Integer
        ' Returns 0 when the purchase slips are read and prepared, or when none match; 100 on
        ' cancel; -255 or the inner code otherwise.
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim TmpSihskLstIdx As Integer
        Dim TmpSirHd As New CLS_D31_Sir.gtypSirHd

        Try

            PO_ErrMsg = ""

            ' Clears the lists this method fills, so a repeated call starts empty.
            m_SirHdLst.Clear()

            m_SihaSimChk.Initialize()

            ' Resets the shared search condition of g_clsSir before setting only the data numbers
            ' and KeijoFl.
            With g_clsSir.m_Joken
                .Initialize()
                ' Selects purchase slips by the data numbers gathered from the sales slips.
                .DataNoLst = m_SirDataNoLst
                ' Restricts the search to slips with KeijoFl 0; UpdateSirStruct later sets
                ' KEIJO_FL to Sumi on each one read.
                .KeijoFl = 0
            End With

            '計上処理対象の仕入伝票の読み込み
            WkVal = g_clsSir.GetDenpyoLst(m_SirHdLst, PO_ErrMsg, False)
            ' Unlike the sales side, 15 (no rows) is a normal result here: the run continues with
            ' no purchase slips.
            If WkVal = 0 Then
                'Continue
            ElseIf WkVal = 15 Then
                'データなし
                RtnVal = 0
                Exit Try
            Else
                Exit Try
            End If

            '読み込んだ件数をプログレスバーに設定します
            PI_frmSyori.ShowProgress(enmStepNo.ReadSirData, 0, m_SirHdLst.Count)

            '計上対象仕入伝票について、
            '支払締め情報チェックを行い、不正があれば、計上処理はしない
            '計上対象の支払先への追加
            '一括計上処理にて使用する対象項目への値設定
            For i As Integer = 0 To m_SirHdLst.Count - 1
                ' Works on a local copy and writes it back after the three preparation steps
                ' succeed.
                TmpSirHd = m_SirHdLst(i)

                'm_SihskListのセット
                WkVal = AddToSihskLst(TmpSirHd.SIHSK_CD, TmpSihskLstIdx, PO_ErrMsg)
                If WkVal <> 0 Then
                    Exit Try
                End If

                '支払先コードの繰り返し判定パラメータを変数に設定
                WkVal = UpdateSirStruct(TmpSirHd, m_SihskLst(TmpSihskLstIdx).SimeYmdChkArgs, PO_ErrMsg)
                ' A failed closing check or missing payment-method row ends the read with
                ' PO_ErrMsg set.
                If WkVal <> 0 Then
                    Exit Try
                End If

                'm_SihaSimChkのセット
                WkVal = AddToSihaSimChkLst(m_SihskLst(TmpSihskLstIdx), TmpSirHd.SIME_YMD, PO_ErrMsg)
                If WkVal <> 0 Then
                    Exit Try
                End If

                ' Writes the prepared header back so UpdateSirDataFromList later sees the updated
                ' flags and totals.
                m_SirHdLst(i) = TmpSirHd

                'progress バー表示
                PI_frmSyori.ShowProgress(enmStepNo.ReadSirData, i + 1, m_SirHdLst.Count)
                ' Lets the progress form handle a Cancel click before the flag is read.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    RtnVal = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Returns 0 with PO_SihskLstIdx pointing at the payee's entry in m_SihskLst, reading the
    ''' supplier master only on the first slip for that code.
    ''' </summary>
    Private Function AddToSihskLst(ByVal PI_SihskCd As String,
                       ByRef PO_SihskLstIdx As Integer,
                       ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim TmpSihsk As New typSihsk

        Try

            PO_ErrMsg = ""

            ' Linear search on trimmed codes, so each payee is read from the master at most once
            ' per run.
            For i As Integer = 0 To m_SihskLst.Count - 1
                If m_SihskLst(i).SIHSK_CD.Trim = PI_SihskCd.Trim Then
                    PO_SihskLstIdx = i
                    RtnVal = 0
                    Exit Try
                End If
            Next

            ' Reads the supplier with defFindSiyoKbn.All into g_clsSirsk.myData; 15 is given a
            ' specific "not found" message and any non-zero code returns -255.
            WkVal = g_clsSirsk.GetOneSirsk(PI_SihskCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If WkVal <> 0 Then
                If WkVal = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf &
                                "計上対象の仕入伝票の支払先コード（" & PI_SihskCd.Trim & "）が仕入先マスタから削除されています。"
                End If
                Exit Try
            End If

            TmpSihsk.Initialize()
            With g_clsSirsk.myData
                TmpSihsk.SIHSK_CD = .CD.Trim
                TmpSihsk.SIHSK_NM1 = .NM1.Trim
                TmpSihsk.SIHSK_NM2 = .NM2.Trim
                TmpSihsk.SIHSK_RM = .RM.Trim
                TmpSihsk.CHU_PRN_FL = .CHU_PRN_FL
                TmpSihsk.SHA_SIM_YMD = .SHA_SIM_YMD.Trim
                ' SHA_FL is stored as the same flag type used for customers, so CheckSihaSimeZumi
                ' compares it with genmSeiqFl.Sumi.
                TmpSihsk.SHA_FL = CType(.SHA_FL, FKDef.genmSeiqFl)
            End With

            ' Built like the customer settings in AddToSeqskLst, but from the supplier master.
            With TmpSihsk.SimeYmdChkArgs
                .Initialize()
                .SIME_TYPE = g_clsSirsk.myData.SIME_TYPE
                .KAISYU_CD(0) = g_clsSirsk.myData.KAISYU_CD_TUDO.Trim
                .KAISYU_NM(0) = g_clsSirsk.myData.KAISYU_NM_TUDO.Trim
                ' The closing day is turned into two digits, for example 5 becomes "05".
                .SIME_YMD(1) = CStr(g_clsSirsk.myData.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = g_clsSirsk.myData.KAISYU_CD1.Trim
                .KAISYU_NM(1) = g_clsSirsk.myData.KAISYU_NM1.Trim
                .SIME_YMD(2) = "00"
                .KAISYU_CD(2) = ""
                .KAISYU_NM(2) = ""
                .SIME_YMD(3) = "00"
                .KAISYU_CD(3) = ""
                .KAISYU_NM(3) = ""
                ' All KET slots are cleared for payees, while the customer side fills them from
                ' the master.
                .KET_MD(0) = ""
                .KET_KAISYU_CD(0) = ""
                .KET_KAISYU_NM(0) = ""
                .KET_MD(1) = ""
                .KET_KAISYU_CD(1) = ""
                .KET_KAISYU_NM(1) = ""
            End With
            m_SihskLst.Add(TmpSihsk)

            PO_SihskLstIdx = m_SihskLst.Count - 1
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    '仕入構造体をアップデート
    Private Function UpdateSirStruct(ByRef P_SirHd As CLS_D31_Sir.gtypSirHd,
                                     ByVal PI_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the header is prepared; a failed closing check or missing payment method
        ' leaves -255 with PO_ErrMsg set.
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer
        Dim Bd As CLS_D31_Sir.gtypSirBd
        Bd = New CLS_D31_Sir.gtypSirBd
        Dim TmpGokei As Decimal = 0

        Dim WkTaxGokei As Decimal = 0

        Try

            PO_ErrMsg = ""

            ' Marks the purchase slip as posted in memory and resets its counter fields; nothing
            ' is written until UpdateOneDenpyo.
            P_SirHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi
            P_SirHd.INPMAN = FK01.gstrInpMan
            P_SirHd.CNTER_Jyu = -1
            P_SirHd.CNTER_Htu = -1
            P_SirHd.CNTER_Sir = -1
            P_SirHd.SIH_FL = 0

            '一括計上処理、仕入伝票の計上処理対象の仕入明細データの計上項目を更新
            P_SirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd
            ' Lines are marked Skip under an Upd header, while amounts are totalled for payment
            ' data.
            For i As Integer = 0 To P_SirHd.Bd.Count - 1
                Bd = P_SirHd.Bd(i)
                Bd.CNTER_Htu = -1
                Bd.KousinSiji = CLS_D31_Sir.enmKouSiji.Skip
                ' The line whose LINE_NO equals gunyTAX_LAST_LINE_NO supplies the lump-sum tax;
                ' every other line adds its KIN to the total.
                If Bd.LINE_NO = FK01.gunyTAX_LAST_LINE_NO Then
                    WkTaxGokei = Bd.IKKATUZEI
                Else
                    TmpGokei += Bd.KIN
                End If
                P_SirHd.Bd(i) = Bd
            Next

            '都度の場合に限り決済予定データの作成
            If P_SirHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso
               PI_SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso
               P_SirHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then

                ' Receives the payment method code chosen by FK01_CheckSimeYmd for credit slips of
                ' Tudo payees.
                Dim SihaKaisyuHoho As String = ""
                Dim WrnMsg As String = ""
                ' A non-zero result ends here with PO_ErrMsg from the check; its warning output is
                ' not used.
                WkVal = FK01.FK01_CheckSimeYmd(P_SirHd.SIME_YMD, PI_SimeYmdChkArgs, SihaKaisyuHoho, WrnMsg, PO_ErrMsg)
                If WkVal <> 0 Then Exit Try

                '決済予定データ作成に使用する情報の準備
                P_SirHd.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                ' Worked example: lines of 800 and 1200 with a tax line of 160 give 2000, or 2160
                ' in the DenSoto and DenMeisaiSoto tax modes.
                P_SirHd.GokeiKin_for_KesaiYoteiData = TmpGokei
                If P_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse P_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    P_SirHd.GokeiKin_for_KesaiYoteiData += WkTaxGokei
                End If
                P_SirHd.KaisyuMstRec.Initialize()
                ' The same collection-method master serves as the payment-method source, looked up
                ' by method code and total amount.
                WkVal = g_clsKaisyu.GetOneKaisyu(SihaKaisyuHoho, P_SirHd.GokeiKin_for_KesaiYoteiData, P_SirHd.KaisyuMstRec, PO_ErrMsg)
                If WkVal = 0 Then
                    'Continue
                ElseIf WkVal = 15 Then
                    ' 15 means no master row covers this method and amount; the message names both
                    ' and tells the user where to register one.
                    PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf &
                       "都度締切の決済予定データを作成できません。" & vbCrLf &
                       "（回収方法コード[" & SihaKaisyuHoho & "]　対象金額[" & P_SirHd.GokeiKin_for_KesaiYoteiData & "]）" & vbCrLf
                    PO_ErrMsg &= vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf &
                        "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf &
                        "範囲内になるデータが登録されているか確認して下さい。"
                    Exit Try
                Else
                    Exit Try
                End If
            Else
                '決済予定データを削除のみ
                P_SirHd.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
                ' When no payment data is rebuilt, the total and master record are cleared and the
                ' data is only deleted.
                P_SirHd.GokeiKin_for_KesaiYoteiData = 0
                P_SirHd.KaisyuMstRec.Initialize()
            End If

            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    '仕入れ支払支払い締切データのチェック
    Private Function AddToSihaSimChkLst(ByVal PI_Sihsk As typSihsk,
                                    ByVal PI_SimeYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer

        ' Records one payment-closing check per payee and closing date in m_SihaSimChk, skipping
        ' pairs already recorded.
        Dim RtnVal As Integer = -255
        Dim WkVal As Integer

        Dim SihskIdx As Integer = -1
        Dim TmpSihskChk As New typSihskChk
        Dim SimeYmdIdx As Integer = -1
        Dim TmpSimeYmdChk As New typSimeYmdChk
        Dim WrnMsg As String = ""

        Try

            PO_ErrMsg = ""

            ' Finds the payee's entry by trimmed code or appends one with zero counts and an empty
            ' date list.
            With m_SihaSimChk
                '請求先コードのあるなしチェック
                For i As Integer = 0 To .SihskLst.Count - 1
                    If .SihskLst(i).SIHSK_CD.Trim = PI_Sihsk.SIHSK_CD.Trim Then
                        SihskIdx = i
                        Exit For
                    End If
                Next

                '請求先ないとき追加
                If SihskIdx = -1 Then
                    ' Initialize gives the new entry its own SimeYmdLst, so dates of different
                    ' payees never mix.
                    TmpSihskChk.Initialize()
                    TmpSihskChk.SIHSK_CD = PI_Sihsk.SIHSK_CD.Trim
                    TmpSihskChk.SIHSK_RM = PI_Sihsk.SIHSK_RM.Trim
                    m_SihaSimChk.SihskLst.Add(TmpSihskChk)
                    SihskIdx = m_SihaSimChk.SihskLst.Count - 1
                End If

                '請求先はあるが、請求締めデータのあるなしチェック
                With m_SihaSimChk.SihskLst(SihskIdx)
                    ' Exact string match on the closing date; a repeat means an earlier slip
                    ' already recorded the result.
                    For i As Integer = 0 To .SimeYmdLst.Count - 1
                        If .SimeYmdLst(i).SIME_YMD = PI_SimeYmd Then
                            'データあり
                            SimeYmdIdx = i
                            Exit For
                        End If
                    Next
                End With

                ' Already checked for this payee and date, so counters are not raised again.
                If SimeYmdIdx > -1 Then
                    'データあり（更新不要）
                    RtnVal = 0
                    Exit Try
                End If

                ' Copy of the entry; its counters are value fields and must be written back after
                ' the update.
                TmpSihskChk = m_SihaSimChk.SihskLst(SihskIdx)

                TmpSimeYmdChk.Initialize()
                TmpSimeYmdChk.SIME_YMD = PI_SimeYmd
                ' Returns 0, 100 with a warning, or -100 with the text describing why the slip
                ' cannot be updated.
                WkVal = CheckSihaSimeZumi(PI_Sihsk, PI_SimeYmd, WrnMsg, PO_ErrMsg)
                ' An error here makes BatchKeijoProc stop before the transaction and list this
                ' date under the payee.
                If WkVal = -100 Then
                    'データが伝票請求締めより経過している場合
                    'エラー
                    TmpSimeYmdChk.ErrMsg = WrnMsg
                    TmpSihskChk.ErrCnt += 1
                    m_SihaSimChk.ErrCnt += 1
                ElseIf WkVal = 0 Then
                    'Continue
                ElseIf WkVal = 100 Then
                    ' Warnings are collected for the single Yes/No prompt shown by BatchKeijoProc.
                    TmpSimeYmdChk.WrnMsg = WrnMsg
                    TmpSihskChk.WrnCnt += 1
                    m_SihaSimChk.WrnCnt += 1
                Else
                    Exit Try
                End If

                '仕入れ先データ追加
                TmpSihskChk.SimeYmdLst.Add(TmpSimeYmdChk)
                ' Writes the modified copy back so the counters reach m_SihaSimChk.
                m_SihaSimChk.SihskLst(SihskIdx) = TmpSihskChk

            End With
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Unlike the sales check, this one can return -100: whether an already-closed payment date is
    ''' a warning or an error depends on gunySIHAKYOKA_KBN.
    ''' </summary>
    Private Function CheckSihaSimeZumi(ByVal PI_Sihsk As typSihsk,
                                  ByVal PI_SimeYmd As String,
                                  ByRef PO_WrnMsg As String,
                                  ByRef PO_ErrMsg As String
                                 ) As Integer

        Dim RtnVal As Integer = -255
        ' The slip's closing date after Com06_99toDD, used for the comparison and shown in slash
        ' form in messages.
        Dim DataMeiSimYmd As String 'データ明細　伝票の支払締日

        Try

            PO_WrnMsg = ""
            PO_ErrMsg = ""


            ' With no last payment closing date on the payee the slip is accepted with 0.
            If Trim(PI_Sihsk.SHA_SIM_YMD) <> "" Then
                Dim SihskSiharaiSimeiYmd As String = Com06_99toDD(PI_Sihsk.SHA_SIM_YMD)
                DataMeiSimYmd = Com06_99toDD(PI_SimeYmd)
                Dim SlashYmdFmt As String = ToYMDFormat(DataMeiSimYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                ' String comparison; it follows date order only while both values share the same
                ' fixed-width digit layout.
                Select Case SihskSiharaiSimeiYmd
                    ' The payee's last closing date is before the slip's date, so that period is
                    ' still open.
                    Case Is < DataMeiSimYmd
                        RtnVal = 0
                    ' Same date: the result depends on gunySIHAKYOKA_KBN, and SHA_FL and
                    ' CHU_PRN_FL only change the wording.
                    Case Is = DataMeiSimYmd
                        ' When SHA_FL is Sumi the texts mention the payment notice as issued.
                        If PI_Sihsk.SHA_FL = FKDef.genmSeiqFl.Sumi Then
                            ' Ari turns an already-closed date into a warning the user may accept,
                            ' returning 100.
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                RtnVal = 100
                                If PI_Sihsk.CHU_PRN_FL = 0 Then
                                    PO_WrnMsg = "・" & SlashYmdFmt & "の支払締切済みです。" & vbCrLf &
                                    "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の支払締切処理を行って下さい。）"
                                Else
                                    PO_WrnMsg = "・" & SlashYmdFmt & "の支払締切済み、支払書発行済みです。" & vbCrLf &
                                    "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の支払締切処理及び支払書発行を行って下さい。）"
                                End If
                            Else
                                ' Without Ari the same case is an error (-100), and the text
                                ' explains that the slip cannot be updated.
                                RtnVal = -100
                                If PI_Sihsk.CHU_PRN_FL = 0 Then
                                    PO_WrnMsg = "・計上対象の仕入伝票の中に、支払締日が" & SlashYmdFmt & "のものがありますが、" &
                                    SlashYmdFmt & "の支払締切済みのため、更新できません。"
                                Else
                                    PO_WrnMsg = "・計上対象の仕入伝票の中に、支払締日が" & SlashYmdFmt & "のものがありますが、" &
                                    SlashYmdFmt & "の支払締切済み、支払書発行済みのため、更新できません。"
                                End If
                            End If
                        Else
                            ' When SHA_FL is not Sumi the same Ari rule applies, and the texts
                            ' mention the notice as not issued.
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                RtnVal = 100
                                If PI_Sihsk.CHU_PRN_FL = 0 Then
                                    PO_WrnMsg = "・" & SlashYmdFmt & "の支払締切済みです。" & vbCrLf &
                                                "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の支払締切処理を行って下さい。）"
                                Else
                                    PO_WrnMsg = "・" & SlashYmdFmt & "の支払締切済み、支払書未発行です。" & vbCrLf &
                                                "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の支払締切処理を行って下さい。）"
                                End If
                            Else
                                RtnVal = -100
                                If PI_Sihsk.CHU_PRN_FL = 0 Then
                                    PO_WrnMsg = "・計上対象の仕入伝票の中に、支払締日が" & SlashYmdFmt & "のものがありますが、" &
                                            SlashYmdFmt & "の支払締切済みのため、更新できません。"
                                Else
                                    PO_WrnMsg = "・計上対象の仕入伝票の中に、支払締日が" & SlashYmdFmt & "のものがありますが、" &
                                            SlashYmdFmt & "の支払締切済みのため、更新できません。（支払書は未発行です。）"
                                End If
                            End If
                        End If
                    ' The payee was closed past the slip's date; with Ari this is a warning,
                    ' otherwise an error.
                    Case Is > DataMeiSimYmd
                        ' Example: payee closed to 20190228 and slip closing 20190131 gives 100
                        ' when the setting is Ari, and -100 otherwise.
                        If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                            RtnVal = 100
                            If PI_Sihsk.CHU_PRN_FL = 0 Then
                                PO_WrnMsg = "・" & SlashYmdFmt & "の支払締切済みです。" & vbCrLf &
                                            "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の支払締切処理を行って下さい。）"
                            Else
                                PO_WrnMsg = "・" & SlashYmdFmt & "の支払締切済みです。" & vbCrLf &
                                            "（[はい]を押下した場合は、再度" & SlashYmdFmt & "の支払締切処理及び支払書発行を行って下さい。）"
                            End If
                        Else
                            ' The error text here is the same whatever CHU_PRN_FL holds.
                            RtnVal = -100
                            PO_WrnMsg = "・計上対象の仕入伝票の中に、支払締日が" & SlashYmdFmt & "のものがありますが、" &
                            SlashYmdFmt & "の支払締切済みのため、更新できません。"
                        End If
                End Select
            Else
                ' Reached when SHA_SIM_YMD is empty.
                RtnVal = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' Writes each prepared sales slip inside the caller's transaction; returns 0, 100 on cancel,
    ''' -100 or -150 passed from UpdateOneDenpyo, or -255.
    ''' </summary>
    Private Function UpdateUriDataFromList(ByRef PI_frmSyori As FRM_COM09_001,
                            ByVal PI_MntYmd As String,
                            ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255
        Dim WkVal As Integer

        Try

            PO_ErrMsg = ""

            'プログレスバーの表示を変更
            PI_frmSyori.ShowProgress(enmStepNo.UpdateUriData, 0, m_UriHdLst.Count)

            For i As Integer = 0 To m_UriHdLst.Count - 1
                ' PI_MntYmd is the server time read once by BatchKeijoProc, so every slip of the
                ' run gets the same value.
                WkVal = g_clsUri.UpdateOneDenpyo(m_UriHdLst(i), PI_MntYmd, False, PO_ErrMsg, True)
                ' These two codes are passed back unchanged so the caller can return them after
                ' rolling back.
                If WkVal = -150 OrElse
                   WkVal = -100 Then
                    RtnVal = WkVal
                    Exit Try
                ElseIf WkVal = 0 Then 'プログレスバー表示
                    ' Progress advances only after a successful write, so the bar shows slips
                    ' written so far.
                    PI_frmSyori.ShowProgress(enmStepNo.UpdateUriData, i + 1, m_UriHdLst.Count)
                    ' Lets the form register a Cancel click; a cancel here makes the caller roll
                    ' back the slips already written.
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        RtnVal = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Else
                    ' Any other code stops the loop with -255 and the message left by
                    ' UpdateOneDenpyo.
                    Exit Try
                End If
            Next
            ' Reached only when every slip was written, including when the list is empty.
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                                & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Same flow as UpdateUriDataFromList for purchase slips, using the same maintenance time and
    ''' the same transaction.
    ''' </summary>
    Private Function UpdateSirDataFromList(ByRef PI_frmSyori As FRM_COM09_001,
                            ByVal PI_MntYmd As String,
                            ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255
        Dim WkVal As Integer

        Try

            PO_ErrMsg = ""

            'プログレスバーの表示を変更
            PI_frmSyori.ShowProgress(enmStepNo.UpdateSirData, 0, m_SirHdLst.Count)

            For i As Integer = 0 To m_SirHdLst.Count - 1
                ' An empty m_SirHdLst skips the loop and returns 0.
                WkVal = g_clsSir.UpdateOneDenpyo(m_SirHdLst(i), PI_MntYmd, False, PO_ErrMsg, True)
                If WkVal = -150 OrElse WkVal = -100 Then
                    RtnVal = WkVal
                    Exit Try
                ElseIf WkVal = 0 Then 'プログレスバー表示
                    PI_frmSyori.ShowProgress(enmStepNo.UpdateSirData, i + 1, m_SirHdLst.Count)
                    Application.DoEvents()
                    ' A cancel here also undoes the sales slips written earlier, since both steps
                    ' share one transaction.
                    If PI_frmSyori.CancelClicked Then
                        RtnVal = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Else
                    ' Any other code stops the loop with -255 and the message left by
                    ' UpdateOneDenpyo.
                    Exit Try
                End If
            Next
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                                & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Writes a header with the server time followed by one fixed-width line per sales slip and per
    ''' purchase slip in the lists; the caller opens and closes the writer.
    ''' </summary>
    Private Sub WriteResultFile(ByRef PI_swResultFile As System.IO.StreamWriter)
        PI_swResultFile.WriteLine("")
        PI_swResultFile.WriteLine("********************************************************************")
        ' Reads the server time again, so this can differ from the maintenance time passed to the
        ' updates.
        PI_swResultFile.WriteLine("* 一括計上処理（実行日時：" & gcnnMain.GetSvrTime(False) & "）")
        PI_swResultFile.WriteLine("********************************************************************")
        PI_swResultFile.WriteLine("")
        PI_swResultFile.WriteLine("")
        PI_swResultFile.WriteLine("【自動更新された売上伝票（計 " & m_UriHdLst.Count & "件）】")
        PI_swResultFile.WriteLine("")
        ' Column headings line up with the widths used below: 9 for the slip number, 14 for the
        ' code and 40 for each name.
        PI_swResultFile.WriteLine("  <伝票No>  <得意先コード>  <得意先名１>                              <納入先名１>                             ")
        For i As Integer = 0 To m_UriHdLst.Count - 1
            With m_UriHdLst(i)
                ' Example: slip number 123 is written as six spaces and "123"; PadRight leaves
                ' codes longer than 14 characters unshortened, while names go through Com06_StrCut
                ' with width 40.
                PI_swResultFile.WriteLine(" " & CStr(.DEN_NO).PadLeft(9) & "  " &
                                          .TOKSK_CD.PadRight(14) & "  " &
                                          Com06_StrCut(.TOKSK_NM1, 40, "L", True) & "  " &
                                          Com06_StrCut(.NOUNYU_NM1, 40, "L", True) & " "
                                          )
            End With
        Next

        PI_swResultFile.WriteLine("")
        ' The count is the number of purchase slips in the list, 0 when none were linked to the
        ' sales slips.
        PI_swResultFile.WriteLine("【自動更新された仕入伝票（計 " & m_SirHdLst.Count & "件）】")
        PI_swResultFile.WriteLine("")
        PI_swResultFile.WriteLine("  <伝票No>  <仕入先コード>  <仕入先名１>                              <直送先名１>                             ")
        For i As Integer = 0 To m_SirHdLst.Count - 1
            With m_SirHdLst(i)
                ' Same layout as the sales lines, with supplier code and name and the
                ' direct-delivery name.
                PI_swResultFile.WriteLine(" " & CStr(.DEN_NO).PadLeft(9) & "  " &
                                          .SIRSK_CD.PadRight(14) & "  " &
                                          Com06_StrCut(.SIRSK_NM1, 40, "L", True) & "  " &
                                          Com06_StrCut(.CHOKUSO_NM1, 40, "L", True) & " "
                                          )
            End With
        Next
    End Sub
End Module
