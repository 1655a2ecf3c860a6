Imports FarPoint.Win.Spread

Partial Public Class AuxClassificationForm
    Inherits BaseForm

    '***********************************************************************************
    '機能：使用目的登録時整合処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function FncErrCheckMokuteki() As Integer
        Dim strMSG As String = ""
        Dim intRtn As Integer
        Dim i As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim row As ClassificationRecord = New ClassificationRecord
        Dim blnChg As Boolean
        Dim blnTorokuN As Boolean
        Dim arlCd As List(Of String) = New List(Of String)

        FncErrCheckMokuteki = -255

        Try

            ' The last grid row is never checked. The update loops that use RowCount - 2 likewise
            ' never write it.
            For i = 0 To _sheet.RowCount - 2
                blnChg = False
                blnTorokuN = False

                ' Blank text in the registered column means the row is not yet in the master. A
                ' new row that is also ticked for deletion is neither checked nor written.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除なのでﾁｪｯｸ無し
                    Else
                        blnChg = True

                        If _sheet.Cells(i, m_cdCol).Text = "" Then
                            strMSG = "使用目的ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Function
                        End If

                        intRtn = m_clsMokuteki.GetOneMokuteki(_sheet.Cells(i, m_cdCol).Text, row, strMSG)
                        If intRtn < 0 Then Exit Function

                        ' 0 means the code is already in the master, and any positive result is
                        ' taken as not registered. A stored code is rejected even if an existing
                        ' row with that code is marked for deletion in this same save.
                        If intRtn = 0 Then
                            '追加するコードが既に存在する
                            strMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの使用目的が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                     "一度、画面を閉じてから再度開いてください。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Function
                        ElseIf arlCd.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                            '前行に同じコードがある
                            strMSG = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                     "同じｺｰﾄﾞで登録する事は出来ません。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Function
                        Else
                            ' arlCd holds only the codes of new rows above this one. Matching is
                            ' exact text with no trimming, so "01" and "01 " count as different
                            ' codes.
                            arlCd.Add(_sheet.Cells(i, m_cdCol).Text)
                        End If

                    End If
                Else
                    '既存コード
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '作業区分：削除なのでブランクﾁｪｯｸ無し
                    Else
                        ' CBool and CInt turn an empty cell (Nothing) into False and 0, so an
                        ' unset flag means the row is neither deleted nor changed.
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            blnChg = True
                        End If
                    End If

                End If

                ' Only new rows and changed existing rows need a name. Rows marked for deletion
                ' may keep a blank name.
                If blnChg Or blnTorokuN Then
                    '登録・更新の場合
                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        strMSG = "使用目的名を入力して下さい。"
                        intErrRow = i
                        intErrCol = m_nmCol
                        Exit Function
                    End If
                End If

            Next

            FncErrCheckMokuteki = cFRM_NORMAL

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the form type and
            ' this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' When the failing cell is known, the form is enabled and the grid focused with that
            ' cell's editor open. The message is then cleared so the block below does not show it
            ' a second time.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strMSG <> "" Then
                    MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMSG = ""
                End If
            End If
            ' Lookup errors and exceptions have no target cell, so their message is shown without
            ' moving focus.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(対象先)更新処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinTokskBnr() As Integer
        ' Builds one operation per grid row, then hands the whole list to a single transactional
        ' write. If the write fails, the message it returns is shown here.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim TkBnr As ClassificationRecord = New ClassificationRecord

        KousinTokskBnr = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                ' The same record variable is reset and refilled for every row.
                TkBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        TkBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        TkBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            TkBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                ' A KousinSiji of 0 means no operation, and such rows are not collected. Deleted
                ' rows carry only the code.
                If TkBnr.KousinSiji <> 0 Then
                    ' The literal columns 2, 3 and 7 must match m_cdCol and m_nmCol, otherwise the
                    ' check routine validates different cells from the ones written.
                    TkBnr.CD = _sheet.Cells(i, 2).Text

                    If TkBnr.KousinSiji = defKousin.Add Or TkBnr.KousinSiji = defKousin.Upd Then
                        TkBnr.NM = _sheet.Cells(i, 3).Text
                        TkBnr.MNT_YMD = ""
                        TkBnr.INPMAN = gstrInpMan
                        ' An empty column 7 becomes 0. Non-numeric text throws, the exception is
                        ' caught below and its message shown, and nothing is written.
                        TkBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(TkBnr)
                End If
            Next

            ' An empty list returns normal without touching the database. On failure, the write
            ' routine's message comes back through strMSG and Finally shows it.
            intRtn = WriteList_TokskBnr(lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinTokskBnr = cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(対象先)登録
    '   
    '引数：   PI_WriteData(I)  :   対象分類マスタ(対象先)
    '         PO_ErrMsg(O)     :   Errﾒｯｾｰｼﾞ
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function WriteList_TokskBnr(ByRef PI_WriteData As List(Of ClassificationRecord), ByRef PO_ErrMsg As String) As Integer

        Dim blnTran As Boolean

        'NOTE 変数初期化
        WriteList_TokskBnr = -255
        PO_ErrMsg = ""

        Try

            ' A Nothing or empty list counts as success and never opens a transaction.
            If PI_WriteData Is Nothing Then
                Return cFRM_NORMAL
            Else
                If PI_WriteData.Count = 0 Then
                    Return cFRM_NORMAL
                End If
            End If

            ' If starting the transaction fails, blnTran stays False, so Finally does not roll
            ' back a transaction that never began.
            If _deliveryReturnManager.m_Com01.BeginTrans() <> cFRM_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTran = True
            End If

            ' Rows are written in grid order, so deletes, additions and updates interleave as they
            ' appear. The first call that does not return cFRM_NORMAL stops the loop, with
            ' PO_ErrMsg filled by that call.
            For Each row As ClassificationRecord In PI_WriteData
                Select Case row.KousinSiji
                    Case defKousin.Del
                        ' The log call comes before the write, so it runs even when the write then
                        ' fails and is rolled back.
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & "対象分類マスタ名: " & BannerRadioTk.Text & ", " & "コード：" & row.CD)
                        If _deliveryReturnManager.FncDelete(row.CD, False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                    Case defKousin.Add
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & "対象分類マスタ名: " & BannerRadioTk.Text & ", " & "コード：" & row.CD)
                        If _deliveryReturnManager.FncInsert(row, False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                    Case defKousin.Upd
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & "対象分類マスタ名: " & BannerRadioTk.Text & ", " & "コード：" & row.CD)
                        If _deliveryReturnManager.FncUpdate(row, False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                End Select

            Next

            _deliveryReturnManager.m_Com01.Commit()
            blnTran = False
            Return cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' Return inside the Try has already set this function value to cFRM_NORMAL before
            ' Finally runs, so only a completed commit skips the rollback. Any Exit Function or
            ' exception after BeginTrans leaves -255 and rolls back every row written so far.
            If WriteList_TokskBnr <> cFRM_NORMAL And blnTran = True Then
                _deliveryReturnManager.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(仕入先)更新処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinSirskBnr() As Integer
        ' Same flow as the customer-side update, but it writes to the supplier classification
        ' master.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim SkBnr As ClassificationRecord = New ClassificationRecord

        KousinSirskBnr = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                SkBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        SkBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        SkBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            SkBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If SkBnr.KousinSiji <> 0 Then
                    SkBnr.CD = _sheet.Cells(i, 2).Text

                    If SkBnr.KousinSiji = defKousin.Add Or SkBnr.KousinSiji = defKousin.Upd Then
                        SkBnr.NM = _sheet.Cells(i, 3).Text
                        SkBnr.MNT_YMD = ""
                        SkBnr.INPMAN = gstrInpMan
                        SkBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(SkBnr)
                End If
            Next

            intRtn = WriteList_SirskBnr(lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinSirskBnr = cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(仕入先)登録
    '   
    '引数：   PI_WriteData(I)  :   対象分類マスタ(仕入先)
    '         PO_ErrMsg(O)     :   Errﾒｯｾｰｼﾞ
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function WriteList_SirskBnr(ByRef PI_WriteData As List(Of ClassificationRecord), ByRef PO_ErrMsg As String) As Integer

        Dim blnTran As Boolean

        'NOTE 変数初期化
        WriteList_SirskBnr = -255
        PO_ErrMsg = ""

        Try

            If PI_WriteData Is Nothing Then
                Return cFRM_NORMAL
            Else
                If PI_WriteData.Count = 0 Then
                    Return cFRM_NORMAL
                End If
            End If

            If _supplierCategory.m_Com01.BeginTrans() <> cFRM_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTran = True
            End If

            For Each row As ClassificationRecord In PI_WriteData
                Select Case row.KousinSiji
                    Case defKousin.Del
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & "対象分類マスタ名: " & BannerRadioSk.Text & ", " & "コード：" & row.CD)
                        If _supplierCategory.FncDelete(row.CD, False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                    Case defKousin.Add
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & "対象分類マスタ名: " & BannerRadioSk.Text & ", " & "コード：" & row.CD)
                        If _supplierCategory.FncInsert(row, False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                    Case defKousin.Upd
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & "対象分類マスタ名: " & BannerRadioSk.Text & ", " & "コード：" & row.CD)
                        If _supplierCategory.FncUpdate(row, False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                End Select

            Next

            _supplierCategory.m_Com01.Commit()
            blnTran = False
            Return cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If WriteList_SirskBnr <> cFRM_NORMAL And blnTran = True Then
                _supplierCategory.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(商品分類)更新処理
    '   
    '引数：   PI_Kbn(I)        :   商品分類区分
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinHinBnr(PI_Kbn As String) As Integer
        ' Same flow as the other updates, except that PI_Kbn is stamped on every collected row and
        ' passed to the write.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim HnBnr As ClassificationRecord = New ClassificationRecord

        KousinHinBnr = -255

        Try

            For i = 0 To _sheet.RowCount - 2
                HnBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        HnBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        HnBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            HnBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If HnBnr.KousinSiji <> 0 Then
                    ' KBN is set on every collected row, deletes included.
                    HnBnr.KBN = PI_Kbn
                    HnBnr.CD = _sheet.Cells(i, 2).Text

                    If HnBnr.KousinSiji = defKousin.Add Or HnBnr.KousinSiji = defKousin.Upd Then
                        HnBnr.NM = _sheet.Cells(i, 3).Text
                        HnBnr.MNT_YMD = ""
                        HnBnr.INPMAN = gstrInpMan
                        HnBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(HnBnr)
                End If
            Next

            intRtn = WriteList_HinBnr(PI_Kbn, lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinHinBnr = cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(商品分類)登録
    '   
    '引数：   PI_Kbn(I)        :   商品分類区分
    '         PI_WriteData(I)  :   対象分類マスタ(商品分類)
    '         PO_ErrMsg(O)     :   Errﾒｯｾｰｼﾞ
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function WriteList_HinBnr(PI_Kbn As String, ByRef PI_WriteData As List(Of ClassificationRecord), ByRef PO_ErrMsg As String) As Integer
        Dim blnTran As Boolean
        Dim Msg As String = ""

        'NOTE 変数初期化
        WriteList_HinBnr = -255
        PO_ErrMsg = ""

        Try

            If PI_WriteData Is Nothing Then
                Return cFRM_NORMAL
            Else
                If PI_WriteData.Count = 0 Then
                    Return cFRM_NORMAL
                End If
            End If

            If _itemClassManager.m_Com01.BeginTrans() <> cFRM_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTran = True
            End If

            ' If m_curTaisyo is not one of the three item masters, Msg stays blank and the log
            ' line is still written with an empty name.
            Select Case m_curTaisyo
                Case enmTaisyo.HnBnr1
                    Msg = ItemBannerRadio1.Text
                Case enmTaisyo.HnBnr2
                    Msg = ItemBannerRadio2.Text
                Case enmTaisyo.HnBnr3
                    Msg = ItemBannerRadio3.Text
            End Select

            For Each row As ClassificationRecord In PI_WriteData
                Select Case row.KousinSiji
                    Case defKousin.Del
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & "対象分類マスタ名: " & Msg & ", " & "コード：" & row.CD)
                        ' Both code text boxes are trimmed and read at write time, so every row in
                        ' this save uses the same pair of values.
                        If _itemClassManager.FncDelete(PI_Kbn, row.CD, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                    Case defKousin.Add
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & "対象分類マスタ名: " & Msg & ", " & "コード：" & row.CD)
                        If _itemClassManager.FncInsert(row, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                    Case defKousin.Upd
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & "対象分類マスタ名: " & Msg & ", " & "コード：" & row.CD)
                        If _itemClassManager.FncUpdate(row, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg) <> cFRM_NORMAL Then Exit Function

                End Select

            Next

            _itemClassManager.m_Com01.Commit()
            blnTran = False
            Return cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If WriteList_HinBnr <> cFRM_NORMAL And blnTran = True Then
                _itemClassManager.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

    End Function

    '***********************************************************************************
    '機能：対象分類マスタ(売上,仕入 配達・返却区分)更新処理
    '   
    '引数：なし
    '   
    '戻値：0    :   正常
    '      0以外：   エラー発生
    '
    '***********************************************************************************
    Private Function KousinHaihenKbn() As Integer
        ' Builds delivery/return rows. The delivery or return flag stored on each row comes from
        ' the current target.
        Dim intRtn As Integer
        Dim i As Integer

        Dim strMSG As String = ""
        Dim lstUpdData As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim HnBnr As ClassificationRecord = New ClassificationRecord

        KousinHaihenKbn = -255

        Try

            ' This loop covers every row including the last, unlike the other update loops, which
            ' stop one row earlier.
            For i = 0 To _sheet.RowCount - 1
                HnBnr.Initialize()

                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規登録
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '無し
                    Else
                        '追加
                        HnBnr.KousinSiji = defKousin.Add
                    End If
                Else
                    '既存
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        '削除
                        HnBnr.KousinSiji = defKousin.Del
                    Else
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '更新
                            HnBnr.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If HnBnr.KousinSiji <> 0 Then
                    HnBnr.CD = _sheet.Cells(i, 2).Text

                    If HnBnr.KousinSiji = defKousin.Add Or HnBnr.KousinSiji = defKousin.Upd Then
                        HnBnr.NM = _sheet.Cells(i, 3).Text
                        ' HAIHEN_FL is set only for additions and updates. Any other m_curTaisyo
                        ' value leaves whatever Initialize put there.
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                HnBnr.HAIHEN_FL = genmHaihenFl.UriHaitatu
                            Case enmTaisyo.Henkyaku
                                HnBnr.HAIHEN_FL = genmHaihenFl.UriHenkyaku
                            Case enmTaisyo.HaitatuSir
                                HnBnr.HAIHEN_FL = genmHaihenFl.SirHaitatu
                            Case enmTaisyo.HenkyakuSir
                                HnBnr.HAIHEN_FL = genmHaihenFl.SirHenkyaku
                        End Select

                        HnBnr.MNT_YMD = ""
                        HnBnr.INPMAN = gstrInpMan
                        HnBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If

                    lstUpdData.Add(HnBnr)
                End If
            Next

            intRtn = WriteList_HaihenKbn(lstUpdData, strMSG)
            If intRtn < 0 Then
                Exit Function
            End If

            KousinHaihenKbn = cFRM_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


End Class
