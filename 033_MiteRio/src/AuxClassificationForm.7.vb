Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class AuxClassificationForm
    Inherits BaseForm

#Region "更新"


    ''' <summary>
    ''' 倍率テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_HaihenKbn(ByRef PI_WriteData As List(Of ClassificationRecord), _
                                         ByRef PO_ErrMsg As String) As Integer

        ' Writes all records in one transaction on _distribution's m_Com01, in list order.
        ' Deletes, adds and updates therefore run in grid order, not grouped by kind. The first
        ' failure stops the loop and everything done before it is rolled back.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As ClassificationRecord

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            ' These early returns give RTN_OK without opening a transaction. The Finally still
            ' runs with IntRtn at -255, but the flag is False, so no rollback is tried.
            If PI_WriteData Is Nothing Then Return RTN_OK
            If PI_WriteData.Count = 0 Then Return RTN_OK

            If _distribution.m_Com01.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' This flag is set only after BeginTrans succeeds. It tells the Finally that a
            ' transaction is open and not yet committed.
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatu.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.Henkyaku
                                CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.ReturnRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HaitatuSir
                                CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatuSir.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HenkyakuSir
                                CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                                      "対象分類マスタ名: " & Me.ReturnSirRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                        End Select
                        ' Delete is given HAIHEN_FL as well as the code, while the other writers
                        ' delete by code alone.
                        ExecRtn = _distribution.FncDelete(ThisRecord.CD, _
                                                       ThisRecord.HAIHEN_FL, _
                                                       False, _
                                                       PO_ErrMsg)
                        ' Exit Try leaves IntRtn at -255 and PO_ErrMsg as the table call set it,
                        ' so the Finally rolls back.
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatu.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.Henkyaku
                                CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.ReturnRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HaitatuSir
                                CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatuSir.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HenkyakuSir
                                CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                                      "対象分類マスタ名: " & Me.ReturnSirRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                        End Select
                        ExecRtn = _distribution.FncInsert(ThisRecord, _
                                                       False, _
                                                       PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        Select Case m_curTaisyo
                            Case enmTaisyo.Haitatu
                                CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatu.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.Henkyaku
                                CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.ReturnRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HaitatuSir
                                CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.radHaitatuSir.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                            Case enmTaisyo.HenkyakuSir
                                CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                                      "対象分類マスタ名: " & Me.ReturnSirRadio.Text & ", " & _
                                                      "コード：" & ThisRecord.CD)
                        End Select
                        ExecRtn = _distribution.FncUpdate(ThisRecord, _
                                                       False, _
                                                       PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                End Select

            Next

            _distribution.m_Com01.Commit()
            ' The flag is cleared right after Commit so the Finally does not roll back a committed
            ' batch. If Commit throws, the flag is still True and the rollback runs.
            FuncRetBln = False

            IntRtn = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method. The message therefore ends with this
            ' class and method name, not those of the call that failed.
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            ' Both tests are needed. IntRtn alone is -255 on the empty-list returns, where no
            ' transaction exists. The flag alone is True throughout a normal run.
            If IntRtn <> RTN_OK And FuncRetBln = True Then
                _distribution.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Builds one record per changed grid row of the warehouse category sheet and writes them
    ''' through WriteList_SoukoBnr. Returns RTN_OK or -255. Any error is shown in a message box here
    ''' and is not passed up.
    ''' </summary>
    Private Function KousinSoukoBnr() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim CurRecord As ClassificationRecord

        IntRtn = -255

        Try
            ' One record object is created before the loop and reset with Initialize on every row
            ' before it is filled.
            CurRecord = New ClassificationRecord

            ' The loop stops one row short of RowCount, so the last grid row is never turned into
            ' a record. With zero or one row the list stays empty and nothing is written.
            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                ' An empty tracking column marks a row not yet in the table. It becomes an Add
                ' unless its delete box is ticked; a ticked row is then dropped without any write.
                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    ' CBool of an empty cell value gives False, so a delete box that was never
                    ' touched counts as unticked.
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    ' A row already in the table is deleted when its delete box is ticked,
                    ' whatever its change column holds. Otherwise it is updated only when the
                    ' change column is exactly 1.
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        ' CType turns a blank change cell into 0, so such a row is left alone.
                        ' Text that is not a number throws and ends in the Catch below, before
                        ' anything is written.
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                ' Rows with no action are skipped, so the list holds only rows that need a write.
                If CurRecord.KousinSiji = defKousin.None Then Continue For

                ' Column 2 holds the code and column 3 the name. A Del record carries only the
                ' code, because the other fields are filled for Add and Upd alone.
                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    ' Column 7 feeds CNTER here, and a blank cell becomes 0.
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            IntRtn = WriteList_SoukoBnr(List, FuncErrMsg)
            ' On any failure the writer returns -255 and fills FuncErrMsg, which the Finally
            ' shows. This test relies on every failure code being below RTN_OK.
            If IntRtn < RTN_OK Then Exit Try

            IntRtn = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            ' The message box appears for both a writer failure and an exception, but only when
            ' some message was set.
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 倉庫分類テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_SoukoBnr(ByRef PI_WriteData As List(Of ClassificationRecord), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Same transaction rules as WriteList_HaihenKbn, on _warehouseCategory's m_Com01. Every
        ' log line names the BannerRadioSo caption.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As ClassificationRecord

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return RTN_OK
            If PI_WriteData.Count = 0 Then Return RTN_OK

            If _warehouseCategory.m_Com01.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    ' The log line comes before the delete, so it is made even when the delete
                    ' fails or the batch is rolled back.
                    Case defKousin.Del
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.BannerRadioSo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _warehouseCategory.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.BannerRadioSo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _warehouseCategory.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.BannerRadioSo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _warehouseCategory.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                End Select

            Next

            _warehouseCategory.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            ' As in WriteList_HaihenKbn, the flag keeps the empty-list returns and committed
            ' batches from being rolled back.
            If IntRtn <> RTN_OK And FuncRetBln = True Then
                _warehouseCategory.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Same row rules as KousinSoukoBnr, for the region table. This sheet also carries TAN_CD in
    ''' column 4, and CNTER comes from column 9 instead of 7.
    ''' </summary>
    Private Function KousinTiku() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim CurRecord As ClassificationRecord

        IntRtn = -255

        Try
            CurRecord = New ClassificationRecord

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.None Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    ' TAN_CD is read only for Add and Upd rows, like the name.
                    CurRecord.TAN_CD = _sheet.Cells(CntList, 4).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    ' Column 9 here, not 7 as on the other sheets. A blank cell becomes 0.
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 9).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            ' An empty list returns RTN_OK without opening a transaction, so saving with no
            ' changes writes nothing and shows nothing.
            IntRtn = WriteList_Tiku(List, FuncErrMsg)
            If IntRtn < RTN_OK Then Exit Try

            IntRtn = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 地区テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_Tiku(ByRef PI_WriteData As List(Of ClassificationRecord), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Same transaction rules as WriteList_HaihenKbn, on _region's m_Com01. Every log line
        ' names the DeliveryRadio caption.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As ClassificationRecord

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return RTN_OK
            If PI_WriteData.Count = 0 Then Return RTN_OK

            If _region.m_Com01.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.DeliveryRadio.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _region.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.DeliveryRadio.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _region.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.DeliveryRadio.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = _region.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                End Select

            Next

            _region.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            ' The rollback runs only when a transaction was opened and not committed.
            If IntRtn <> RTN_OK And FuncRetBln = True Then
                _region.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Same row rules as KousinSoukoBnr, for the unit table, written through WriteList_Tani. CNTER
    ''' comes from column 7.
    ''' </summary>
    Private Function KousinTani() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim CurRecord As ClassificationRecord

        IntRtn = -255

        Try
            CurRecord = New ClassificationRecord

            ' The last row is excluded here as well.
            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.None Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            ' A failure message from WriteList_Tani is shown by the Finally below.
            IntRtn = WriteList_Tani(List, FuncErrMsg)
            If IntRtn < RTN_OK Then Exit Try

            IntRtn = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 単位テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_Tani(ByRef PI_WriteData As List(Of ClassificationRecord), _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Same transaction rules as WriteList_HaihenKbn, on m_clsTani's m_Com01. Every log line
        ' names the radTani caption.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As ClassificationRecord

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return RTN_OK
            If PI_WriteData.Count = 0 Then Return RTN_OK

            If m_clsTani.m_Com01.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.radTani.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsTani.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.radTani.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsTani.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.radTani.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsTani.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                End Select

            Next

            ' Commit runs only after every record has succeeded.
            m_clsTani.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> RTN_OK And FuncRetBln = True Then
                m_clsTani.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Same row rules as KousinSoukoBnr, for the shape table, written through WriteList_Keisyo.
    ''' CNTER comes from column 7.
    ''' </summary>
    Private Function KousinKeisyo() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim CurRecord As ClassificationRecord

        IntRtn = -255

        Try
            CurRecord = New ClassificationRecord

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.None Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            ' A failure message from WriteList_Keisyo is shown by the Finally below.
            IntRtn = WriteList_Keisyo(List, FuncErrMsg)
            If IntRtn < RTN_OK Then Exit Try

            IntRtn = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function

    ''' <summary>
    ''' 形状テーブルへの更新
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function WriteList_Keisyo(ByRef PI_WriteData As List(Of ClassificationRecord), _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Same transaction rules as WriteList_HaihenKbn, on m_clsKeisyo's m_Com01. Every log line
        ' names the radKeisyo caption.
        Dim FuncRetBln As Boolean
        Dim IntRtn As Integer
        Dim ExecRtn As Integer
        Dim CntList As Integer
        Dim ThisRecord As ClassificationRecord

        IntRtn = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return RTN_OK
            If PI_WriteData.Count = 0 Then Return RTN_OK

            If m_clsKeisyo.m_Com01.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            FuncRetBln = True

            For CntList = 0 To PI_WriteData.Count - 1
                ThisRecord = PI_WriteData(CntList)
                Select Case ThisRecord.KousinSiji
                    Case defKousin.Del
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "削除, " & _
                                              "対象分類マスタ名: " & Me.radKeisyo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsKeisyo.FncDelete(ThisRecord.CD, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Add
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "追加, " & _
                                              "対象分類マスタ名: " & Me.radKeisyo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsKeisyo.FncInsert(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                    Case defKousin.Upd
                        '----- コントロールログ出力
                        CommonFunctions.FK01_WriteOpeLog("登録", "更新, " & _
                                              "対象分類マスタ名: " & Me.radKeisyo.Text & ", " & _
                                              "コード：" & ThisRecord.CD)
                        ExecRtn = m_clsKeisyo.FncUpdate(ThisRecord, False, PO_ErrMsg)
                        If ExecRtn <> RTN_OK Then Exit Try
                End Select

            Next

            ' Commit runs only after every record has succeeded. If Commit throws, the flag is
            ' still set and the Finally rolls back.
            m_clsKeisyo.m_Com01.Commit()
            FuncRetBln = False

            IntRtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
            Exit Try

        Finally
            If IntRtn <> RTN_OK And FuncRetBln = True Then
                m_clsKeisyo.m_Com01.RollBack()
                FuncRetBln = False
            End If
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' Same row rules as KousinSoukoBnr, for the payment table, written through WriteList_Siharai.
    ''' CNTER comes from column 7.
    ''' </summary>
    Private Function KousinSiharai() As Integer

        Dim FuncErrMsg As String = ""
        Dim IntRtn As Integer
        Dim iChgSir As Integer
        Dim CntList As Integer
        Dim List As List(Of ClassificationRecord) = New List(Of ClassificationRecord)
        Dim CurRecord As ClassificationRecord

        IntRtn = -255

        Try
            CurRecord = New ClassificationRecord

            For CntList = 0 To _sheet.RowCount - 2
                CurRecord.Initialize()

                If _sheet.Cells(CntList, m_trkCol).Text = "" Then
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = False Then
                        '追加処理
                        CurRecord.KousinSiji = defKousin.Add
                    End If
                Else
                    If CBool(_sheet.Cells(CntList, m_delCol).Value) = True Then
                        '削除処理
                        CurRecord.KousinSiji = defKousin.Del
                    Else
                        iChgSir = CType(_sheet.Cells(CntList, m_chgCol).Value, Integer)
                        If iChgSir = 1 Then
                            '変更処理
                            CurRecord.KousinSiji = defKousin.Upd
                        End If
                    End If
                End If

                If CurRecord.KousinSiji = defKousin.None Then Continue For

                CurRecord.CD = _sheet.Cells(CntList, 2).Text

                If CurRecord.KousinSiji = defKousin.Add Or _
                   CurRecord.KousinSiji = defKousin.Upd Then

                    CurRecord.NM = _sheet.Cells(CntList, 3).Text
                    CurRecord.MNT_YMD = ""
                    CurRecord.INPMAN = gstrInpMan
                    CurRecord.CNTER = CType(_sheet.Cells(CntList, 7).Value, Integer)
                End If

                '更新レコード作成
                List.Add(CurRecord)
            Next

            ' A failure here leaves IntRtn at -255. The message from WriteList_Siharai is shown by
            ' the Finally below.
            IntRtn = WriteList_Siharai(List, FuncErrMsg)
            If IntRtn < RTN_OK Then Exit Try

            IntRtn = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)

            FuncErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                         objStackTrace.GetMethod.Name

        Finally
            If FuncErrMsg <> "" Then
                MessageBox.Show(FuncErrMsg, _
                        "補助分類登録", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntRtn
    End Function
#End Region


End Class
