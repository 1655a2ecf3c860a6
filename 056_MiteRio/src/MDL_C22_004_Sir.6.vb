Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Module MDL_C22_004_Sir

#Region "宣言"
    ''' <summary>
    ''' One closing date already checked for a supplier. A non-empty ErrMsg makes every later
    ''' row with this supplier and date go to the import error list.
    ''' </summary>
    Private Structure typSimeYmd
        Public SIME_YMD As String
        Public WrnMsg As String
        Public ErrMsg As String
        Public Sub Initialize()
            SIME_YMD = ""
            WrnMsg = ""
            ErrMsg = ""
        End Sub
    End Structure
    ''' <summary>
    ''' One supplier's checked closing dates, so each supplier and date pair is checked once per
    ''' run rather than once per row.
    ''' </summary>
    Private Structure typSirskSimeYmd
        Public SirskCd As String
        Public SirskRm As String
        Public SimeYmdLst As List(Of typSimeYmd)
        Public SimeWrnCnt As Integer
        Public Sub Initialize()
            SirskCd = ""
            SirskRm = ""
            SimeYmdLst = New List(Of typSimeYmd)
            SimeYmdLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure
    Private Structure typSeiqSimChk
        Public SirskLst As List(Of typSirskSimeYmd)
        Public SimeWrnCnt As Integer
        Public Sub Initialize()
            SirskLst = New List(Of typSirskSimeYmd)
            SirskLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure
#End Region

#Region "メン変"
    '一括削除用の伝票一覧

    '請求締め処理日付チェック用変数
    '処理件数カウンタ
#End Region

#Region "請求締め日付チェック"
    ''' <summary>
    ''' Returns 0 when the row may proceed. Returns -255 on an exception, on a failed check, or
    ''' when the cached date carries an ErrMsg. In that last case the row is logged under
    ''' PI_RowIdxInTxtFile and PO_ErrMsg stays empty. This happens for every row sharing that
    ''' supplier and date, not only the first.
    ''' </summary>
    Private Function AddToSeiqSimChkLst(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, ByVal PI_SimeYmd As String _
                                        , ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_ErrMsg As String) As Integer
        AddToSeiqSimChkLst = -255

        Dim l_Rtn As Integer
        Dim l_SirskSimeYmd As typSirskSimeYmd = Nothing
        Dim l_SirskIdx As Integer = -1
        Dim l_SimeYmd As typSimeYmd = Nothing
        Dim l_SimeIdx As Integer = -1
        Dim l_WrnMsg As String = ""

        Try
            PO_ErrMsg = ""

            '仕入先の検索
            With m_SeiqSimChk
                For ii As Integer = 0 To .SirskLst.Count - 1
                    ' Both sides are trimmed, so codes stored with different padding still
                    ' match.
                    If .SirskLst(ii).SirskCd.Trim() = PI_Sirsk.CD.Trim() Then
                        l_SirskIdx = ii
                        Exit For
                    End If
                Next
            End With

            '未登録の仕入先は追加
            If l_SirskIdx = -1 Then
                ' The structure starts as Nothing, so Initialize must run first or SimeYmdLst
                ' would be null at the Add below.
                l_SirskSimeYmd.Initialize()
                l_SirskSimeYmd.SirskCd = PI_Sirsk.CD.Trim()
                l_SirskSimeYmd.SirskRm = PI_Sirsk.RM.Trim()
                With m_SeiqSimChk.SirskLst
                    .Add(l_SirskSimeYmd)
                    l_SirskIdx = .Count - 1
                End With
            End If

            '締め日付の検索
            With m_SeiqSimChk.SirskLst(l_SirskIdx)
                For jj As Integer = 0 To .SimeYmdLst.Count - 1
                    ' Dates are compared in the form Com06_DDto99 returns, which is the same
                    ' form stored at the Adds below. Lookup and storage must keep using the
                    ' same conversion or duplicates appear.
                    If .SimeYmdLst(jj).SIME_YMD.Trim() = Com06.Com06_DDto99(PI_SimeYmd).Trim() Then
                        l_SimeIdx = jj
                        Exit For
                    End If
                Next
            End With

            '未登録の締め日付はチェックして追加
            If l_SimeIdx = -1 Then
                ' typSirskSimeYmd is a structure, so this is a copy of the list element. The
                ' assignment after the Select writes it back.
                l_SirskSimeYmd = m_SeiqSimChk.SirskLst(l_SirskIdx)
                l_Rtn = CheckSeiqSimeZumi(PI_Sirsk, PI_SimeYmd, PI_RowIdxInTxtFile, l_WrnMsg, PO_ErrMsg)
                Select Case l_Rtn
                    ' A warning result is stored as the date's ErrMsg, so it blocks this row
                    ' and every later row with the same date.
                    Case -100
                        l_SimeYmd.Initialize()
                        l_SimeYmd.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        l_SimeYmd.ErrMsg = l_WrnMsg
                        With l_SirskSimeYmd.SimeYmdLst
                            .Add(l_SimeYmd)
                            l_SimeIdx = .Count - 1
                        End With
                    ' Accepted dates are cached with no message and are not checked again.
                    Case 0, 100
                        l_SimeYmd.Initialize()
                        l_SimeYmd.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        With l_SirskSimeYmd.SimeYmdLst
                            .Add(l_SimeYmd)
                            l_SimeIdx = .Count - 1
                        End With
                    ' Any other result leaves the pair uncached, so the next row with the same
                    ' date runs the check again.
                    Case Else
                        Exit Function
                End Select
                m_SeiqSimChk.SirskLst(l_SirskIdx) = l_SirskSimeYmd
            End If

            'エラーがあればエラー一覧に追加
            With m_SeiqSimChk.SirskLst(l_SirskIdx).SimeYmdLst(l_SimeIdx)
                If .ErrMsg <> "" Then
                    MDL_C22_001.AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                    Exit Function
                End If
            End With

            AddToSeiqSimChkLst = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        End Try
    End Function

    ''' <summary>
    ''' Results are read by AddToSeiqSimChkLst: -100 caches PO_WrnMsg as an error for the date,
    ''' 0 and 100 cache it clean, and anything else aborts the row.
    ''' </summary>
    Private Function CheckSeiqSimeZumi(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, ByVal PI_SimeYmd As String _
                                       , ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_WrnMsg As String _
                                       , ByRef PO_ErrMsg As String) As Integer
        CheckSeiqSimeZumi = -255
        Try
            PO_WrnMsg = ""
            PO_ErrMsg = ""

            CheckSeiqSimeZumi = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        End Try
    End Function
#End Region

#Region "仕入データ登録処理"
    ''' <summary>
    ''' Inserts m_SirHdLst one slip at a time; no transaction is begun here. Returns -150 or
    ''' -100 passed through from InsertOneDenpyo, 100 on cancel, 0 when all are done, and -255
    ''' otherwise.
    ''' </summary>
    Private Function InsertSirDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String _
                                            , ByRef PO_SaiWrnMsg As String) As Integer
        InsertSirDataFromList = -255
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Server time is read once, so every slip in the batch gets the same start time.
            Dim l_SvrStartTime As String = FK01.gcnnMain.GetSvrTime(False)

            Dim l_rtn As Integer

            PI_frmSyori.ShowProgress(2, 0, m_SirHdLst.Count)

            For ii As Integer = 0 To m_SirHdLst.Count - 1
                'INSERT実行（名寄せ後のINSERT）
                l_rtn = g_clsSir.InsertOneDenpyo(m_SirHdLst(ii), l_SvrStartTime, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                Select Case l_rtn
                    Case -150, -100
                        InsertSirDataFromList = l_rtn
                        Exit Function
                    ' Other non-zero results return -255 with the message from
                    ' InsertOneDenpyo.
                    Case Is <> 0
                        Exit Function
                End Select

                PI_frmSyori.ShowProgress(2, ii + 1, m_SirHdLst.Count)

                ' DoEvents lets the cancel click be handled. Because WriteCnt rises after the
                ' cancel check, the slip inserted in the pass where cancel is seen is not
                ' counted.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    InsertSirDataFromList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
                m_SyoriCnt.WriteCnt += 1
            Next

            InsertSirDataFromList = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        End Try
    End Function
#End Region

#Region "電卓から金額が変更された場合、掛け売にチェックがついているとき 買掛残と仮残を分離""  @since 7/2"
    ''' <summary>
    ''' Splits the lump tax of a credit slip between payable (Kaik) and Miha. Only detail rows
    ''' 110 to 113 and 114 are counted. Example: one 110 row with ZEIRIT 10 and one 114 row with
    ''' ZEI 20, lump 100, gives Kaik 80 and Miha 20.
    ''' </summary>
    Private Sub Calc_Kaik_Miha_Ikkatuzei(ByRef PI_HdStruct As CLS_D31_Sir.gtypSirHd, _
                                         ByVal PI_Ikkatuzei As Decimal, _
                                         ByRef PO_KaikIkkatuzei As Decimal, _
                                         ByRef PO_MihaIkkatuzei As Decimal)

        '掛け返品分離フラグ
        Dim l_KakeHenpinFl = 0
        ' A Decimal set to Nothing is 0, so the sums start from zero.
        Dim l_SyoKigenKakTot As Decimal = Nothing
        Dim l_SyoKigenKakZei As Decimal = Nothing
        Dim NaiZeiCnt = 0
        Dim SottiZeiCnt = 0
        Dim NaiZeiCntTotalKin As Decimal = Nothing
        Dim SottiZeiCntTotalKin As Decimal = Nothing
        For lc = 0 To PI_HdStruct.Bd.Count - 1
            Select Case PI_HdStruct.Bd(lc).DENKU_CD
                Case FKDef.D31Denku.Sir_110_Sir, FKDef.D31Denku.Sir_111_Gen, FKDef.D31Denku.Sir_112_Kai, FKDef.D31Denku.Sir_113_KaiGen
                    NaiZeiCnt += 1
                    NaiZeiCntTotalKin = NaiZeiCntTotalKin + PI_HdStruct.Bd(lc).ZEIOFF
                    SottiZeiCntTotalKin = SottiZeiCntTotalKin + PI_HdStruct.Bd(lc).ZEI
                    ' Rows with ZEIRIT 0 still add to NaiZeiCnt and both totals but not to
                    ' SottiZeiCnt. That decides which branch below runs.
                    If PI_HdStruct.Bd(lc).ZEIRIT = 0 Then
                        Continue For
                    End If
                    SottiZeiCnt = SottiZeiCnt + 1
                Case FKDef.D31Denku.Sir_114_NaiWari             '内税割り
                    l_KakeHenpinFl = l_KakeHenpinFl + 1
                    l_SyoKigenKakTot = l_SyoKigenKakTot + PI_HdStruct.Bd(lc).ZEIOFF
                    l_SyoKigenKakZei = l_SyoKigenKakZei + PI_HdStruct.Bd(lc).ZEI
            End Select
        Next

        ' Non-credit slips put the whole lump into Kaik.
        If PI_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
            If l_KakeHenpinFl = 0 Then '掛け返品伝票がない場合
                PO_KaikIkkatuzei = PI_Ikkatuzei
                PO_MihaIkkatuzei = 0
                Exit Sub
            ElseIf NaiZeiCnt = 0 Then '返品伝票しか存在しない場合
                PO_KaikIkkatuzei = 0
                PO_MihaIkkatuzei = PI_Ikkatuzei
                Exit Sub
            ElseIf SottiZeiCnt > 0 Then
                '掛け返品伝票以外に明細があった場合
                PO_KaikIkkatuzei = PI_Ikkatuzei - l_SyoKigenKakZei

                PO_MihaIkkatuzei = l_SyoKigenKakZei
                Exit Sub
            Else
                ' Every 110 to 113 row has ZEIRIT 0 here. Example: their ZEI sums to 0, lump
                ' 50, giving Kaik 0 and Miha 50.
                PO_KaikIkkatuzei = SottiZeiCntTotalKin
                PO_MihaIkkatuzei = PI_Ikkatuzei - SottiZeiCntTotalKin
            End If
        Else
            PO_KaikIkkatuzei = PI_Ikkatuzei
            PO_MihaIkkatuzei = 0
        End If

    End Sub

#End Region

#Region "仕入一括削除"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     com01_002のDB削除処理（一括）部分参照
    ''' </summary>
    ''' <param name="PI_OwnerForm">(INPUT)親Form</param>
    ''' <param name="PI_ErrLogFullPath">(INPUT)エラーログファイルフルパス</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' --------------------------------------------------------------------------------
    Public Function DataDeleteSir(ByVal PI_OwnerForm As System.Windows.Forms.Form, _
                                  ByVal PI_ErrLogFullPath As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success, 15 when nothing matches, 100 on cancel, and -255 otherwise.
        ' All deletes run in one transaction, so any failure, cancel or exception after
        ' BeginTrans undoes every delete in Finally.
        DataDeleteSir = -255

        Dim l_TranStart As Boolean = False
        Dim l_frmSyori As FRM_COM09_001 = Nothing
        Dim l_Rtn As Integer
        Dim l_SvrStartTime As String
        Dim l_SirDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            Call m_ImpErrLst.Clear()

            '進行状況フォーム
            l_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "仕入データの削除"})

            l_frmSyori.ShowProgress(0, 0, 2)

            l_SvrStartTime = FK01.gcnnMain.GetSvrTime(False)

            Dim l_DelSirHdLst As New List(Of CLS_D31_Sir.gtypSirHd)
            '一括削除対象を読み込み
            l_Rtn = g_clsSir.GetDenpyoLst(l_DelSirHdLst, PO_ErrMsg, True)
            Select Case l_Rtn
                Case 15
                    '未該当
                    DataDeleteSir = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の仕入伝票が存在しません。"
                    ' The jump target lies inside Try, so Finally still runs. No transaction
                    ' is open yet, so nothing is rolled back.
                    GoTo TAIHI_SYORI
                Case 0
                    '処理を続行
                Case Else
                    PO_ErrMsg = "一括削除対象の仕入伝票の検索に失敗しました。"
                    GoTo TAIHI_SYORI
            End Select

            'プログレスバーを更新
            l_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If l_frmSyori.CancelClicked = True Then
                DataDeleteSir = 100
                PO_ErrMsg = "処理を中止しました。"
                GoTo TAIHI_SYORI
            End If

            If FK01.gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo TAIHI_SYORI
            End If
            ' Set only after BeginTrans succeeds, so Finally rolls back only an open
            ' transaction.
            l_TranStart = True

            'プログレスバーを更新
            l_frmSyori.ShowProgress(1, 0, l_DelSirHdLst.Count)

            '一括処理の伝票削除
            For ii As Integer = 0 To l_DelSirHdLst.Count - 1
                '一括で削除するのは２つあった一括に関する処理のうち後者のみ。掛処理の方は確定後の処理が不要であるため伝票の完全削除のみ
                l_Rtn = g_clsSir.DeleteOneDenpyo(l_DelSirHdLst(ii), l_SvrStartTime, False, PO_ErrMsg, True)
                If l_Rtn <> 0 Then
                    GoTo TAIHI_SYORI
                End If

                l_frmSyori.ShowProgress(1, ii + 1, l_DelSirHdLst.Count)

                System.Windows.Forms.Application.DoEvents()
                ' Cancelling mid-loop rolls back the slips already deleted in earlier passes
                ' too.
                If l_frmSyori.CancelClicked = True Then
                    DataDeleteSir = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo TAIHI_SYORI
                End If
            Next

            '一括削除対象リストのクリア
            l_DelSirHdLst.Clear()

            'コミット
            FK01.gcnnMain.Commit()
            ' Cleared right after Commit so Finally does not roll back. If Commit throws, the
            ' flag is still set and a rollback is tried.
            l_TranStart = False

            DataDeleteSir = 0

' Every GoTo lands here and falls through to Finally.
TAIHI_SYORI:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        Finally
            If l_TranStart = True Then
                FK01.gcnnMain.RollBack()
                l_TranStart = False
            End If
            ' Each cleanup has its own Try, so a failed Close does not stop the Dispose below.
            Try
                '進行状況フォームを閉じる
                If Not l_frmSyori Is Nothing Then
                    l_frmSyori.Close()
                    l_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                '明細データセットを破棄
                If Not l_SirDs Is Nothing Then
                    l_SirDs.Dispose()
                    l_SirDs = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function


#End Region


End Module
