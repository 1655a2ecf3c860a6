Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class AuxClassificationForm
    Inherits BaseForm

#Region "メンバー"

#End Region

#Region "支払方法更新"
    '支払方法更新
    Private Function WriteList_Siharai(ByRef PI_WriteData As List(Of ClassificationRecord), ByRef PO_ErrMsg As String) As Integer

        ' Writes every row of PI_WriteData in list order inside one transaction. Returns 0 when
        ' all rows are written or there is nothing to write, and -255 otherwise, with any message
        ' in PO_ErrMsg.
        Dim blnTrans As Boolean
        Dim wi As Integer
        Dim intRet As Integer
        Dim typWrite As ClassificationRecord

        ' -255 means failure until the last step. The Finally block decides on rollback from this
        ' value, so it may be set to 0 only after Commit.
        WriteList_Siharai = -255

        Try

            PO_ErrMsg = ""

            ' Nothing and an empty list both count as success, and no transaction is opened.
            If (PI_WriteData Is Nothing) Then
                WriteList_Siharai = 0
                Exit Function
            End If
            If (PI_WriteData.Count = 0) Then
                WriteList_Siharai = 0
                Exit Function
            End If

            If m_clsSiharai.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' This is set only after BeginTrans succeeds, so a failed start returns -255 without
            ' calling RollBack.
            blnTrans = True

            '登録操作
            For wi = 0 To PI_WriteData.Count - 1

                typWrite = PI_WriteData.Item(wi)

                Select Case typWrite.KousinSiji

                    Case defKousin.Del
                        ' The log call comes before the write, so it runs whether or not the write
                        ' then succeeds.
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & radSiharai.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsSiharai.FncDelete(typWrite.CD, False, PO_ErrMsg)
                        ' A failed write stops the batch with any message from FncDelete left in
                        ' PO_ErrMsg. Later rows are not attempted.
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Add
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & radSiharai.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsSiharai.FncInsert(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Upd
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & radSiharai.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsSiharai.FncUpdate(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                End Select

            Next wi

            m_clsSiharai.m_Com01.Commit()
            ' This is cleared only after Commit returns. If Commit throws, blnTrans is still True
            ' and the Finally block rolls back.
            blnTrans = False

            WriteList_Siharai = 0

            Exit Function

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message ends with the class and method where the
            ' exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Function
        Finally

            ' Only a return value of exactly 0 skips the rollback. Every early Exit Function
            ' leaves -255, and so does a Commit that throws, so every row already written in this
            ' batch is undone.
            If WriteList_Siharai = 0 Then
            Else
                If blnTrans Then
                    m_clsSiharai.m_Com01.RollBack()
                    blnTrans = False
                End If
            End If

        End Try

    End Function

#End Region

#Region "目的更新"

    '目的更新
    Private Function KousinMokuteki() As Integer

        ' Turns the grid rows into Add, Del and Upd records and saves them through
        ' WriteList_Mokuteki. Returns 0 on success and -255 otherwise.
        Dim strErrMsg As String
        Dim wi As Integer
        Dim typData As ClassificationRecord
        Dim typWrite As New List(Of ClassificationRecord)

        strErrMsg = ""
        typData = Nothing

        ' This stays -255 unless the whole batch is written.
        KousinMokuteki = -255

        Try

            ' The loop stops at RowCount - 2, so the last grid row is never read or saved.
            For wi = 0 To _sheet.RowCount - 2

                typData.Initialize()

                ' A blank 登録日時 (m_trkCol) marks a new row. An unchecked delete flag gives Add. A
                ' checked one gives nothing, because no stored row exists to remove.
                If _sheet.Cells(wi, m_trkCol).Text = "" Then

                    If CBool(_sheet.Cells(wi, m_delCol).Value) = False Then

                        typData.KousinSiji = defKousin.Add
                    Else
                    End If
                Else
                    ' For a row with a 登録日時, the delete flag wins over the change flag: delete
                    ' checked with 変更フラグ 1 still gives Del. Upd needs the change flag to be
                    ' exactly 1.
                    If CBool(_sheet.Cells(wi, m_delCol).Value) = True Then
                        typData.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(wi, m_chgCol).Value) = 1 Then

                            typData.KousinSiji = defKousin.Upd
                        Else
                        End If
                    End If
                End If

                ' Rows that matched no branch keep the KousinSiji left by Initialize. They are
                ' dropped when it is 0, so only flagged rows reach the write list.
                If typData.KousinSiji <> 0 Then

                    ' A delete needs only the code from column 2. Name, input user and counter are
                    ' filled only for Add and Upd.
                    typData.CD = _sheet.Cells(wi, 2).Text

                    If (typData.KousinSiji = defKousin.Add) Or _
                       (typData.KousinSiji = defKousin.Upd) Then

                        typData.NM = _sheet.Cells(wi, 3).Text
                        typData.MNT_YMD = ""
                        typData.INPMAN = gstrInpMan
                        ' CNTER is taken from column 7 as shown in the grid. CInt throws on text
                        ' that is not a number, and the Catch turns that into a message.
                        typData.CNTER = CInt(_sheet.Cells(wi, 7).Value)

                    End If

                    typWrite.Add(typData)

                End If
            Next

            ' The error text from WriteList_Mokuteki comes back in strErrMsg and is shown by the
            ' Finally block.
            If WriteList_Mokuteki(typWrite, strErrMsg) < 0 Then
                Exit Function
            End If

            KousinMokuteki = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Function
        Finally
            ' Every message, from the batch or from an exception, is shown here. This method is
            ' called from bgWorkerKousin_DoWork.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '目的更新
    Private Function WriteList_Mokuteki(ByRef PI_WriteData As List(Of ClassificationRecord), ByRef PO_ErrMsg As String) As Integer

        ' Same steps as WriteList_Siharai, run against m_clsMokuteki and logged with
        ' radMokuteki.Text. The same rollback rules apply.
        Dim blnTrans As Boolean
        Dim wi As Integer
        Dim intRet As Integer
        Dim typWrite As ClassificationRecord

        WriteList_Mokuteki = -255

        Try

            PO_ErrMsg = ""

            If (PI_WriteData Is Nothing) Then
                WriteList_Mokuteki = 0
                Exit Function
            End If
            If (PI_WriteData.Count = 0) Then
                WriteList_Mokuteki = 0
                Exit Function
            End If

            If m_clsMokuteki.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnTrans = True

            '登録操作
            For wi = 0 To PI_WriteData.Count - 1

                typWrite = PI_WriteData.Item(wi)

                Select Case typWrite.KousinSiji

                    Case defKousin.Del
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & radMokuteki.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsMokuteki.FncDelete(typWrite.CD, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Add
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & radMokuteki.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsMokuteki.FncInsert(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                    Case defKousin.Upd
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & radMokuteki.Text & ", コード：" & typWrite.CD)
                        intRet = m_clsMokuteki.FncUpdate(typWrite, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Function
                        End If
                End Select

            Next wi

            m_clsMokuteki.m_Com01.Commit()
            blnTrans = False

            WriteList_Mokuteki = 0

            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Function
        Finally

            ' Any result other than 0 after BeginTrans succeeded rolls back the whole batch.
            If WriteList_Mokuteki = 0 Then
            Else
                If blnTrans Then
                    m_clsMokuteki.m_Com01.RollBack()
                    blnTrans = False
                End If
            End If

        End Try

    End Function

#End Region

#Region "バックグラウンド更新処理"


    ''' <summary>
    ''' バックグラウンド更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        ' This runs on the BackgroundWorker thread, not the UI thread. The result is the return
        ' value of the Kousin method chosen by m_curTaisyo.
        Dim strErrMsg As String = ""      'エラー時メッセージ
        Try

            ' This is set before the dispatch so that an exception in the Select still reports
            ' -255.
            e.Result = -255

            ' An m_curTaisyo with no Case below leaves -255, which
            ' bgWorkerKousin_RunWorkerCompleted treats as failure.
            Dim intRet As Integer = -255

            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    intRet = KousinTokskBnr()
                Case enmTaisyo.SkBnr
                    intRet = KousinSirskBnr()
                Case enmTaisyo.HnBnr1
                    intRet = KousinHinBnr("1")
                Case enmTaisyo.HnBnr2
                    intRet = KousinHinBnr("2")
                Case enmTaisyo.HnBnr3
                    intRet = KousinHinBnr("3")
                ' The four delivery and return types share KousinHaihenKbn, just as they share
                ' HAIHEN_CD and HAIHEN_NM in CreateKoumokuList.
                Case enmTaisyo.Haitatu, enmTaisyo.Henkyaku, enmTaisyo.HaitatuSir, enmTaisyo.HenkyakuSir
                    intRet = KousinHaihenKbn()
                Case enmTaisyo.SoBnr
                    intRet = KousinSoukoBnr()
                Case enmTaisyo.Tiku
                    intRet = KousinTiku()
                Case enmTaisyo.Tani
                    intRet = KousinTani()
                Case enmTaisyo.Keisyo
                    intRet = KousinKeisyo()
                Case enmTaisyo.Siharai
                    intRet = KousinSiharai()
                Case enmTaisyo.Mokuteki
                    intRet = KousinMokuteki()
            End Select

            e.Result = intRet

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' バックグラウンド進捗状況
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' バックグラウンド処理完了
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""      'エラー時メッセージ
        Try
            ' Only exactly -255 counts as failure. Any other value, including another negative
            ' one, reloads the list for m_curTaisyo.
            If CInt(e.Result) = -255 Then
                CommonFunctions.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                Call FncShowItiran(m_curTaisyo)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & Constants.vbCrLf & _
                        st.GetMethod.Name
            Exit Sub
        Finally
            ' The form, cursor and progress animation are restored here on success, failure or
            ' exception alike.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


#Region "wgcItiran（一覧）イベント"


    ''' <summary>
    ''' 一覧でコードの上でリターンを押されたらボタンにフォーカスする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtInputDummy_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNm.KeyDown, txtItiranCd.KeyDown, txtItiranTanCd.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

#End Region

#Region "商品分類 表示ボタンクリック"

    ''' <summary>
    ''' 表示ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHyoji_Click(sender As Object, e As System.EventArgs) Handles btnHyoji.Click

        HideEditor(True)

        ' HnBnr2 needs the first-level code, and HnBnr3 needs both parent codes. An empty one
        ' stops the display and takes focus.
        If m_curTaisyo = enmTaisyo.HnBnr2 Then
            '商品分類（大分類）の入力チェック
            If Trim(txtHinBnrCd1.Text) = "" Then
                MessageBox.Show(lblHinBnr1Title.Text & "を入力して下さい。", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd1
                Exit Sub
            Else
                FK01_WriteOpeLog("表示", ItemBannerRadio2.Text & "を表示, " & lblHinBnr1Title.Text & " :" & txtHinBnrCd1.Text)
                ' Once the check passes, the parent code box is made read-only, so it cannot be
                ' changed while the list built from it is shown.
                txtHinBnrCd1.ReadOnly = True
            End If
        ElseIf m_curTaisyo = enmTaisyo.HnBnr3 Then
            '商品分類（大分類）の入力チェック
            If Trim(txtHinBnrCd1.Text) = "" Then
                MessageBox.Show(lblHinBnr1Title.Text & "を入力して下さい。", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd1
                Exit Sub
            End If
            '商品分類（中分類）の入力チェック
            If Trim(txtHinBnrCd2.Text) = "" Then
                MessageBox.Show(lblHinBnr2Title.Text & "を入力して下さい。", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd2
                Exit Sub
            End If
            FK01_WriteOpeLog("表示", ItemBannerRadio3.Text & "を表示, " & lblHinBnr1Title.Text & " :" & txtHinBnrCd1.Text & lblHinBnr2Title.Text & " :" & txtHinBnrCd2.Text)
            txtHinBnrCd1.ReadOnly = True
            txtHinBnrCd2.ReadOnly = True
        End If

        ' Other m_curTaisyo values are displayed without any input check.
        FncShowItiran(m_curTaisyo)

    End Sub

#End Region

    ''' <summary>
    ''' 商品分類（大分類）のエンターでフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtHinBnrCd1.KeyDown
        ' Enter with a code moves to the next control. Enter on an empty box opens the lookup as
        ' F4 would.
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd1.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd1, True, True, True, True)
            Else
                txtHinBnrCd1.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' 商品分類（大分類）の参照選択後にフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd1_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinBnrCd1.SansyoSelected
        ' After a lookup pick, focus moves on just as it does on Enter.
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' 商品分類（中分類）のエンターでフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtHinBnrCd2.KeyDown
        ' Same behaviour as txtHinBnrCd1_KeyDown, for the second code.
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd2.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd2, True, True, True, True)
            Else
                txtHinBnrCd2.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' 商品分類（中分類）の参照選択後にフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtHinBnrCd2_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinBnrCd2.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' 項目リスト作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateKoumokuList(ByVal PI_Taisyo As enmTaisyo, ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))

        ' Fills PO_KoumokuList with the export columns for PI_Taisyo in the order added. The
        ' caller's list is emptied first and must not be Nothing.
        Dim typKoumoku As New gtypMstListKoumoku

        With PO_KoumokuList

            .Clear()

            Select Case PI_Taisyo
                Case enmTaisyo.TkBnr

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "得意先分類コード"
                    typKoumoku.SqlColNm = "TOKSK_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "得意先分類名"
                    typKoumoku.SqlColNm = "TOKSK_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.SkBnr

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入先分類コード"
                    typKoumoku.SqlColNm = "SIRSK_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入先分類名"
                    typKoumoku.SqlColNm = "SIRSK_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                ' HnBnr1, HnBnr2 and HnBnr3 get identical columns. The level labels come from
                ' gstrHIN_BNR1 to gstrHIN_BNR3.
                Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類区分"
                    typKoumoku.SqlColNm = "HIN_BNR_KBN"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類１(" & gstrHIN_BNR1 & ")コード"
                    typKoumoku.SqlColNm = "HIN_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類２(" & gstrHIN_BNR2 & ")コード"
                    typKoumoku.SqlColNm = "HIN_BNR_CD1"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類３(" & gstrHIN_BNR3 & ")コード"
                    typKoumoku.SqlColNm = "HIN_BNR_CD2"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "商品分類名"
                    typKoumoku.SqlColNm = "HIN_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                ' Haitatu, Henkyaku, HaitatuSir and HenkyakuSir all read HAIHEN_CD and HAIHEN_NM.
                ' Only the Japanese headings differ.
                Case enmTaisyo.Haitatu

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "配達区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "配達区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Henkyaku

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "返却区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "返却区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.HaitatuSir

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入配達区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入配達区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.HenkyakuSir

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入返却区分コード"
                    typKoumoku.SqlColNm = "HAIHEN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "仕入返却区分名"
                    typKoumoku.SqlColNm = "HAIHEN_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.SoBnr

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "倉庫分類コード"
                    typKoumoku.SqlColNm = "SOUKO_BNR_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "倉庫分類名"
                    typKoumoku.SqlColNm = "SOUKO_BNR_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Tiku

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "地区コード"
                    typKoumoku.SqlColNm = "TIKU_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "地区名"
                    typKoumoku.SqlColNm = "TIKU_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    ' Tiku is the only table that adds the person in charge, TAN_CD and TAN_RM.
                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "担当者コード"
                    typKoumoku.SqlColNm = "TAN_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "担当者略名"
                    typKoumoku.SqlColNm = "TAN_RM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Tani

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "単位コード"
                    typKoumoku.SqlColNm = "TANI_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "単位名"
                    typKoumoku.SqlColNm = "TANI_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Keisyo

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "敬称コード"
                    typKoumoku.SqlColNm = "KEISYO_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "敬称名"
                    typKoumoku.SqlColNm = "KEISYO_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Siharai

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "支払方法コード"
                    typKoumoku.SqlColNm = "SIHARAI_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "支払方法名"
                    typKoumoku.SqlColNm = "SIHARAI_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                Case enmTaisyo.Mokuteki

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "使用目的コード"
                    typKoumoku.SqlColNm = "MOKUTEKI_CD"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

                    typKoumoku.Initialize()
                    typKoumoku.JpnColNm = "使用目的名"
                    typKoumoku.SqlColNm = "MOKUTEKI_NM"
                    typKoumoku.XlsDataType = defMstListExcelFormat.xlText
                    typKoumoku.checked = False
                    .Add(typKoumoku)

            End Select

            ' These five columns follow every table's own columns, so a PI_Taisyo with no Case
            ' still gets them. For example, Siharai yields 2 + 5 = 7 columns, Tiku 9 and HnBnr1
            ' 10.
            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "登録日時"
            typKoumoku.SqlColNm = "TRK_YMD"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新日時"
            typKoumoku.SqlColNm = "MNT_YMD"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者コード"
            typKoumoku.SqlColNm = "INPMAN"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者略名"
            typKoumoku.SqlColNm = "INPMAN_RM"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新回数"
            typKoumoku.SqlColNm = "CNTER"
            typKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

        End With
    End Sub

End Class
