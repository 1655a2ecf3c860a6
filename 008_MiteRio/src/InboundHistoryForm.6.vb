Option Strict On
Option Explicit On

Partial Public Class InboundHistoryForm
    Inherits BaseForm

    ''' <summary>
    ''' One line item of a slip, as shown in one block of rows in spd1_Main.
    ''' </summary>
    Private Structure BodyRecord
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public DENKU_RM As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public SUR As Decimal
        Public TANI_NM As String
        Public BIKOU As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public CHECK_MK As Integer
    End Structure

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    '****************************************************************
    'bgwKickのアイドリング中にTimerで行う追加処理を戻すための定義群 -start-
    '****************************************************************
    Private Enum bgKickType
        Empty
    End Enum
    Private Enum bgKickResult
        Ok
        Err
    End Enum
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TargetPgId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' Resets every field, so a reused value carries nothing over from an earlier task.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
    '****************************************************************
    '****************************************************************
    '****************************************************************

    Private Enum fldId
        DENKU_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_CD
        SOUKO_RM
        SUR
        TANI_NM
        BIKOU
        CHECK_MK

        ''' <summary>
        ''' Dummy shares the value of Count_Dsp, so Count_All is one greater. The 10 fields above
        ''' give Count_Dsp = 10 and Count_All = 11.
        ''' </summary>
        Count_Dsp
        Dummy = Count_Dsp

        Count_All
    End Enum

    Private Enum MyMode
        InitErr = 0
        KeyInp
        RirekiDsp
        QuickDsp
    End Enum

    ''' <summary>
    ''' Only the fields checked below take part. Name fields such as TAN_RM and JIGYOU_RM, and the
    ''' header and line JYU_NO, never affect the result.
    ''' </summary>
    Private Function CompareDataList(ByRef PI_OneHd1 As HeaderRecord, ByRef PI_OneHd2 As HeaderRecord, ByRef PO_ErrMsg As String) As Integer

        ' Start from 50 so that every Exit Try on a mismatch returns 50. 0 is returned only when
        ' all compared fields match, and -255 when an exception occurs.
        CompareDataList = 50

        Try
            PO_ErrMsg = ""

            With PI_OneHd1

                If .JDATA_NO <> PI_OneHd2.JDATA_NO Then Exit Try
                If .DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
                If .TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
                If .JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
                If .TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
                If .TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
                If .TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
                If .TotalQuantity <> PI_OneHd2.TotalQuantity Then Exit Try

                ' The counts must match before the loop, because it indexes both bodies with the
                ' same i. Lines are compared by position, so the same lines in a different order
                ' count as a difference.
                If .Body.Count <> PI_OneHd2.Body.Count Then Exit Try

                Dim i As Integer
                For i = 0 To .Body.Count - 1

                    If .Body(i).LINE_NO <> PI_OneHd2.Body(i).LINE_NO Then Exit Try
                    If .Body(i).DENKU_CD <> PI_OneHd2.Body(i).DENKU_CD Then Exit Try
                    If .Body(i).HIN_CD <> PI_OneHd2.Body(i).HIN_CD Then Exit Try
                    If .Body(i).HIN_NM1 <> PI_OneHd2.Body(i).HIN_NM1 Then Exit Try
                    If .Body(i).KIKAKU <> PI_OneHd2.Body(i).KIKAKU Then Exit Try
                    If .Body(i).SOUKO_CD <> PI_OneHd2.Body(i).SOUKO_CD Then Exit Try
                    If .Body(i).SOUKO_RM <> PI_OneHd2.Body(i).SOUKO_RM Then Exit Try
                    If .Body(i).SUR <> PI_OneHd2.Body(i).SUR Then Exit Try
                    If .Body(i).TANI_NM <> PI_OneHd2.Body(i).TANI_NM Then Exit Try
                    If .Body(i).BIKOU <> PI_OneHd2.Body(i).BIKOU Then Exit Try

                    If .Body(i).JDATA_NO <> PI_OneHd2.Body(i).JDATA_NO Then Exit Try

                    If .Body(i).CHECK_MK <> PI_OneHd2.Body(i).CHECK_MK Then Exit Try

                Next

            End With


            CompareDataList = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is the current method, so the message names this
            ' class and method.
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
            CompareDataList = -255
        End Try

    End Function

    ''' <summary>
    ''' Negative values are shown in red. A non-numeric value leaves the label empty and black.
    ''' Fractions are not shown, e.g. -1200 displays as "-1,200" in red.
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        If PI_Label Is Nothing Then Exit Sub

        With PI_Label

            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' Cleared first, so a non-numeric value cannot leave the previous number on screen.
            .Text = ""

            If IsNumeric(PI_Value) Then
                Dim strLblName As String = PI_Label.Name
                .Text = Format(CDec((PI_Value)), "#,##0")
            End If

        End With

    End Sub

    ''' <summary>
    ''' Returns 0 when FK05.ShowSansyo returns 0, otherwise -255. Exceptions are shown here in a
    ''' message box, but a nonzero ShowSansyo result returns -255 with no message.
    ''' </summary>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03Nsk.gtypFK03Nsk), _
                                        ByRef PO_SelIdx As Integer) As Integer

        ShowSansyoForDenNo = -255

        Dim strErrMsg As String = ""
        Const CONST_TITLE As String = "入出庫更新履歴照会"
        Try
            ' Cleared first, so a failure never leaves an older selection in PO_SelIdx.
            PO_SelIdx = 0

            Dim tColStyles As FK05.gtypFK05ColStyles = Nothing
            tColStyles.Initialize()

            tColStyles.FrozenColCnt = 5

            With tColStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With tColStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            With tColStyles.Col_2
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 75
                .Visible = True
            End With
            With tColStyles.Col_3
                .Title = "入出庫日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 90
                .Visible = True
            End With
            With tColStyles.Col_4
                .Title = "伝区"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 50
                .Visible = True
            End With
            With tColStyles.Col_5
                .Title = "入庫倉庫"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With tColStyles.Col_6
                .Title = "出庫倉庫"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With tColStyles.Col_7
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With tColStyles.Col_8
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 75
                .Visible = True
            End With

            Dim tLst As New List(Of FK05.gtypFK05Data)
            With tLst
                .Clear()

                Dim tData As FK05.gtypFK05Data = Nothing

                For i As Integer = 0 To PI_DataLst.Count - 1
                    ' Clears values left from the previous row before filling the next one.
                    tData.Initialize()
                    tData.Fld_0 = CStr(PI_DataLst(i).DATA_NO)       'データNo

                    ' A filled square marks a deleted slip; every other log kind gets an open
                    ' square.
                    If PI_DataLst(i).LOG_FL = FKDef.genmLogKbn.Delete Then
                        tData.Fld_1 = "■"
                    Else
                        tData.Fld_1 = "□"
                    End If
                    tData.Fld_2 = CStr(PI_DataLst(i).DEN_NO)        '伝票No
                    tData.Fld_3 = PI_DataLst(i).DEN_YMD             '入出庫日
                    ' Only 8-character dates are reformatted to the slash form; any other length
                    ' is shown as stored.
                    If tData.Fld_3.Length = 8 Then
                        tData.Fld_3 = Com06.ToYMDFormat(tData.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    tData.Fld_4 = PI_DataLst(i).DENKU_RM            '伝区名称
                    tData.Fld_5 = PI_DataLst(i).NYUSOUKO_RM         '入庫倉庫名称
                    tData.Fld_6 = PI_DataLst(i).SYUSOUKO_RM         '出庫倉庫名称
                    tData.Fld_7 = PI_DataLst(i).TAN_RM              '担当者略名
                    tData.Fld_8 = PI_DataLst(i).JYU_NO              '受注No

                    .Add(tData)
                Next

            End With

            If FK05.ShowSansyo(Me, "伝票No", tColStyles, tLst, PO_SelIdx) <> 0 Then Exit Try

            ShowSansyoForDenNo = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, CONST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        RefreshRireki = -255

        Try
            PO_ErrMsg = ""

            ' m_nRirekiPos must be between 0 and m_Rireki.Count - 1. It is used as an index with
            ' no check here.
            With m_Rireki(m_nRirekiPos)

                ' Unlike the lookup list, DEN_YMD is reformatted here without checking its length
                ' first.
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblJyuNo.Text = .JYU_NO
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2

            End With

            'メインデータ・・・SpreadSheet
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Body, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            With m_Rireki(m_nRirekiPos)
                '合計数
                SetNumericLabelText(Me.lblGokeiSur, .TotalQuantity)
            End With

            ' Position shown to the user is 1-based.
            lblRirekiPos.Text = CStr(m_nRirekiPos + 1)

            lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD

            With lblLogFl
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    ' A LOG_FL of 0 marks the current record rather than a history entry.
                    Case 0
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Bold marks a direction the user can still move in. With a single version all four
            ' buttons are plain.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If

            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            RefreshRireki = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        End Try

    End Function

    Private Function SetSpdFromList(ByVal PI_Bd As List(Of BodyRecord), ByRef PO_ErrMsg As String) As Integer

        SetSpdFromList = -255

        Try
            PO_ErrMsg = ""

            ' Resize before writing, so rows left over from a longer version are dropped and the
            ' cells written below exist.
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then Exit Try

            Dim nDan As Integer
            With m_SpdInfo

                For i As Integer = 0 To PI_Bd.Count - 1
                    nDan = i * .DanSuu

                    ' Only the first row of each block carries the line number in the row header.
                    spd1_Main.RowHeader.Cells(nDan, 0).Value = PI_Bd(i).LINE_NO

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(i).DENKU_RM, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(i).HIN_CD, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(i).HIN_NM1, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(i).KIKAKU, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(i).SOUKO_CD, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(i).SOUKO_RM, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, nDan + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(i).SUR, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(i).TANI_NM, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(i).BIKOU, False)

                    ' Any nonzero CHECK_MK shows as checked.
                    SpdComm.SetCellValue_Boolean(spd1_Main, nDan + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, (PI_Bd(i).CHECK_MK <> 0), False)

                Next
            End With

            SetSpdFromList = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        End Try

    End Function

    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        SpdResizeRowCount = -255

        Try
            PO_ErrMsg = ""

            Dim nRowCnt_SpdMain As Integer = spd1_Main.RowCount
            ' Rows are sized from the displayed version's body, so SetSpdFromList must be given
            ' m_Rireki(m_nRirekiPos).Body; any other list can overrun the sheet. Each line takes
            ' DanSuu rows, e.g. 3 lines with DanSuu 2 need 6 rows.
            Dim nNeedRows As Integer = m_Rireki(m_nRirekiPos).Body.Count * m_SpdInfo.DanSuu

            If nRowCnt_SpdMain > nNeedRows Then
                spd1_Main.RowCount = nNeedRows
            ElseIf nRowCnt_SpdMain < nNeedRows Then
                Dim nRow As Integer = nRowCnt_SpdMain
                Do While nRow < nNeedRows
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, nRow, SpdComm2.cellBorderType.Meisai_Top, Nothing)

                    With spd1_Main
                        ' Each new block gets the upper colour on its first row and the lower
                        ' colour on its second.
                        .Cells(nRow, 0, nRow, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(nRow + 1, 0, nRow + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' Continue from the actual row count, so the loop advances by however many
                    ' rows AddNewRow added, not by a fixed step.
                    nRow = spd1_Main.RowCount
                Loop
            End If

            SpdResizeRowCount = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' The button is identified by its Name. At either end the method beeps and returns without
    ''' refreshing.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)

        Const CONST_TITLE As String = "入出庫更新履歴照会"
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Button.Name

                Case btnMoveFirst.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep() : Exit Sub
                    End If

                Case btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep() : Exit Sub
                    End If

                Case btnMoveNext.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep() : Exit Sub
                    End If

                Case btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep() : Exit Sub
                    End If

                Case Else
                    Exit Sub
            End Select

            ' A refresh failure leaves its message in strErrMsg, which is shown in Finally. Exit
            ' Sub above still runs Finally, but with an empty message nothing is shown.
            RefreshRireki(strErrMsg)

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, CONST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
