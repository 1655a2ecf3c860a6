Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Globalization

Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

    'キーHook押下時処理（参照）
    Private Function ShowSansyoForHtuNo(
        ByVal PI_DataLst As List(Of PurchaseOrderLookup.OrderRecord),
        ByRef PO_SelIdx As Integer
        ) As Integer
        ' Returns 0 on success and -255 otherwise. PO_SelIdx is reset to 0 before the dialog is
        ' shown.
        ShowSansyoForHtuNo = -255

        Dim sErrmsg As String = ""

        Dim sCols As New ReferenceDialog.gtypFK05ColStyles
        Dim DataLst As New List(Of ReferenceDialog.gtypFK05Data)
        Dim Data As New ReferenceDialog.gtypFK05Data
        Try
            PO_SelIdx = 0

            sCols.Initialize()
            ' Col_0 through Col_4 are the five columns counted here.
            sCols.FrozenColCnt = 5  '固定列数
            With sCols.Col_0
                .Title = "データNo"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With sCols.Col_1
                .Title = "削除"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With sCols.Col_2
                .Title = "発注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With sCols.Col_3
                .Title = "受注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With sCols.Col_4
                .Title = "発注日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With sCols.Col_5
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With sCols.Col_6
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With sCols.Col_7
                .Title = "仕入先略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With sCols.Col_8
                .Title = "直送先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With DataLst
                .Clear()
                For i As Integer = 0 To PI_DataLst.Count - 1
                    Data.Initialize()
                    Data.Fld_0 = PI_DataLst.Item(i).HDATA_NO
                    ' Rows whose LOG_FL is Delete are marked with a filled box in the deletion
                    ' column.
                    If PI_DataLst.Item(i).LOG_FL = genmLogKbn.Delete Then
                        Data.Fld_1 = "■"
                    Else
                        Data.Fld_1 = "□"
                    End If
                    Data.Fld_2 = PI_DataLst.Item(i).HTU_NO
                    Data.Fld_3 = PI_DataLst.Item(i).JYU_NO
                    Data.Fld_4 = PI_DataLst.Item(i).DEN_YMD
                    ' Only an 8-character date is reformatted with SLASH_YMD. Any other length,
                    ' including empty, is shown as stored.
                    If Data.Fld_4.Length = 8 Then
                        Data.Fld_4 = CommonUtility.ToYMDFormat(Data.Fld_4, CommonUtility.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' Statuses other than Hatyu and Yoyaku leave Fld_5 as Initialize set it.
                    Select Case PI_DataLst.Item(i).HTU_STATE
                        Case genmHtuState.Hatyu
                            Data.Fld_5 = "発注"
                        Case genmHtuState.Yoyaku
                            Data.Fld_5 = "予約"
                        Case Else
                            '何もしない
                    End Select
                    Data.Fld_6 = PI_DataLst.Item(i).KENMEI
                    Data.Fld_7 = PI_DataLst.Item(i).SIRSK_RM
                    Data.Fld_8 = PI_DataLst.Item(i).CHOKUSO_NM1
                    .Add(Data)
                Next
            End With

            ' A nonzero result from ShowSansyo skips the success assignment, so the function
            ' returns -255. Callers should check the return value before using PO_SelIdx.
            If ReferenceDialog.ShowSansyo(Me, "発注No", sCols, DataLst, PO_SelIdx) <> 0 Then
                GoTo PROC_EXIT
            End If

            ShowSansyoForHtuNo = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The message box appears only when an exception set sErrmsg.
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
PROC_EXIT:

    End Function

    ''' <summary>
    ''' m_nRirekiPos must be a valid index into m_Rireki. An out-of-range index ends in the Catch,
    ''' and the method returns -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        RefreshRireki = -255

        Try
            PO_ErrMsg = ""
            ' All tooltips are cleared so none stays from the previous version. Only lblTekiNm1
            ' gets one back below.
            Me.ToolTip1.RemoveAll()
            Dim appData As OrderHeader = m_Rireki.Item(m_nRirekiPos)

            _orderNoLabel.Text = appData.JYU_NO
            Call SetZeiKbnText(appData.GENKAKE_FL, appData.TAX_PROC_FL)

            Select Case appData.HTU_STATE
                Case genmHtuState.Yoyaku
                    radHtuState_Yyk.Checked = True
                Case Else
                    radHtuState_Htu.Checked = True
            End Select
            Dim dtm As DateTime = CommonUtility.Com06_ToDate(appData.DEN_YMD, CommonUtility.DATESTR_TYPE.YMD)
            ' The date part is fixed to yyyy/MM/dd, but the weekday uses the current culture.
            ' Under ja-JP, 20230401 shows as 2023/04/01(土).
            _voucherDateLabel.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            lblSiyoNittei.Text = appData.SIYO_NITTEI

            ' An empty date clears the label, so the previous version's date is not left on
            ' screen.
            If appData.START_YMD.Trim <> "" Then
                dtm = CommonUtility.Com06_ToDate(appData.START_YMD, CommonUtility.DATESTR_TYPE.YMD)
                lblStartYmd.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            Else
                lblStartYmd.Text = ""
            End If
            If appData.HAIT_YMD.Trim <> "" Then
                dtm = CommonUtility.Com06_ToDate(appData.HAIT_YMD, CommonUtility.DATESTR_TYPE.YMD)
                lblHaitYmd.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            Else
                lblHaitYmd.Text = ""
            End If
            lblHaitTime.Text = appData.HAIT_TIME
            lblHaitKbn.Text = appData.HAIT_KBN_NM
            lblHaitJoken.Text = appData.HAIT_JOKEN
            If appData.END_YMD.Trim <> "" Then
                dtm = CommonUtility.Com06_ToDate(appData.END_YMD, CommonUtility.DATESTR_TYPE.YMD)
                lblEndYmd.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            Else
                lblEndYmd.Text = ""
            End If
            lblHenkTime.Text = appData.HENK_TIME
            lblHenkKbn.Text = appData.HENK_KBN_NM
            lblHenkJoken.Text = appData.HENK_JOKEN
            lblKikan.Text = appData.KIKAN
            lblTanCd.Text = appData.TAN_CD
            lblTanRm.Text = appData.TAN_RM
            _businessOfficeLabel.Text = appData.JIGYOU_RM

            lblGotantou.Text = appData.GOTANTOU

            lblChokusoCd.Text = appData.CHOKUSO_CD
            lblChokusoNm1.Text = appData.CHOKUSO_NM1
            lblChokusoNm2.Text = appData.CHOKUSO_NM2
            lblPostNo.Text = appData.POST_NO
            _address1Label.Text = appData.ADR1
            _address2Label.Text = appData.ADR2
            _phoneNoLabel.Text = appData.TELNO

            _areaCodeLabel.Text = appData.TIKU_CD
            _areaNameLabel.Text = appData.TIKU_NM

            lblKenmei.Text = appData.KENMEI
            lblTekiCd.Text = appData.TEKI_CD
            lblTekiNm1.Text = appData.TEKI_NM1
            lblTekiNm2.Text = appData.TEKI_NM2
            ToolTip1.SetToolTip(lblTekiNm1, appData.TEKI_NM1)

            '※botan消去（クリア時）にgenkake使う為、さきに取り出す
            Select Case appData.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    radGenkakeFl_Cash.Checked = True
                Case Else
                    radGenkakeFl_Kake.Checked = True
            End Select

            ' g_sMemo keeps the memo with its line breaks, and the label shows it on one line. CR
            ' and LF are each replaced separately, so "a" CR LF "b" shows as "a  b", with two
            ' spaces.
            g_sMemo = appData.MEMO
            lblMemo.Text = appData.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            lblFilePath.Text = appData.FILE_PATH
            ' A path only becomes a clickable link when it contains a backslash. Otherwise it
            ' shows as plain black text with an empty link area.
            If appData.FILE_PATH.Contains("\") Then
                lblFilePath.LinkArea = New LinkArea(0, appData.FILE_PATH.Length)
                lblFilePath.ForeColor = DefaultForeColor
                lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
            Else
                lblFilePath.LinkArea = New LinkArea(0, 0)
                lblFilePath.ForeColor = Color.Black
                lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
            End If

            lblTorihikiHou.Text = appData.TORIHIKI_HOU

            If appData.IMPORT_FL = 0 Then
                lblImport.Visible = False
            Else
                lblImport.Visible = True
            End If

            appData = Nothing

            ' If the grid fails, the method returns -255 before the totals, position and
            ' navigation fonts are updated, so those still show the previous version.
            If SetSpdFromList(m_Rireki.Item(m_nRirekiPos).Bd, PO_ErrMsg) <> 0 Then
                GoTo PROC_EXIT
            End If


            With m_Rireki.Item(m_nRirekiPos)
                SetNumericLabelText(lblRentalSum, .Rental_Sum)
                SetNumericLabelText(lblHanbaiSum, .Hanbai_Sum)
                SetNumericLabelText(lblOtherSum, .Other_Sum)
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)

                ' A tax total is shown only for outer (DenSoto, DenMeisaiSoto) or inner (DenUti)
                ' tax. Any other mode hides both the title and the amount.
                Select Case .TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto      '外消費税
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        lblZeiSum_Title.Text = ""
                        lblZeiSum_Title.Visible = False
                        lblZeiSum.Visible = False
                End Select
                SetNumericLabelText(_grandTotalLabel, .GokeiKin)
                SetNumericLabelText(lblJurSum, .Jur_Sum)
            End With
            ' m_nRirekiPos is zero-based, and staff see it as 1-based.
            lblRirekiPos.Text = m_nRirekiPos + 1

            _inputStaffLabel.Text = m_Rireki.Item(m_nRirekiPos).INPMAN_RM
            _maintenanceDateLabel.Text = m_Rireki.Item(m_nRirekiPos).MNT_YMD
            With lblLogFl
                Select Case m_Rireki.Item(m_nRirekiPos).LOG_FL
                    Case genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case genmLogKbn.None
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Bold marks the directions that can still move. These are the same bounds
            ' SubMoveBtnSyori checks before changing position.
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
            _maintenanceProgramIdLabel.Text = m_Rireki.Item(m_nRirekiPos).MNT_PG_ID
            _maintenancePcNameLabel.Text = m_Rireki.Item(m_nRirekiPos).MNT_PC_NM

            RefreshRireki = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:

    End Function

    Private Function SetSpdFromList(ByVal PI_Bd As List(Of DetailRecord), ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = 0
        SetSpdFromList = -255

        Try

            PO_ErrMsg = ""

            ' The grid is sized to this version's detail count first, so every row written below
            ' already exists.
            nRtn = SpdResizeRowCount(PO_ErrMsg)
            If nRtn <> 0 Then
                SetSpdFromList = -255
                GoTo PROC_EXIT
            End If


            Dim nRow As Integer
            With m_SpdInfo
                For i As Integer = 0 To PI_Bd.Count - 1    '■ループ by meisai

                    ' Each detail takes DanSuu grid rows, and each field sits at row offset Dan
                    ' and column Retu inside its block. With DanSuu = 2, detail i = 3 starts at
                    ' row 6, and a field with Dan = 1 lands on row 7.
                    nRow = i * .DanSuu

                    ' The line number goes in the row header of the block's first row only.
                    spd1_Main.RowHeader.Cells.Item(nRow, 0).Value = PI_Bd.Item(i).LINE_NO

                    With .Fld(0)               '■摘要
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).DENKU_RM, False)
                    End With

                    With .Fld(1)          '■入出荷
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).NYUUKA_FL_NM, False)
                    End With

                    With .Fld(2)               '■品名
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).HIN_CD, False)
                    End With

                    With .Fld(3)              '■品名
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).HIN_NM1, False)
                    End With

                    With .Fld(4)                    '■規格
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KIKAKU, False)
                        '2017/03/21 折り返し時ノート Add Start
                        If CommonUtility.GetByteLength(PI_Bd.Item(i).KIKAKU) > 20 Then
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).Note = PI_Bd.Item(i).KIKAKU

                        Else
                            ' Rows are reused from the previously shown version, so a short value
                            ' must clear any note left on the cell, not just skip setting one.
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).ResetNote()                           '2017/03/23 ノート削除 Add
                        End If
                        '2017/03/21 折り返し時ノート Add End
                    End With

                    ' The warehouse column is written only when warehouse use is enabled.
                    If AppColors.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        With .Fld(5)                '■棚入り
                            SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).SOUKO_RM, False)
                        End With
                    End If

                    With .Fld(6)                'Add 2023/06/13 #3027
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).HIN_SYU_RM, False)
                    End With

                    With .Fld(7)                 '■数量
                        SetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).SUR, False)
                    End With

                    With .Fld(8)                '■単位
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).TANI_NM, False)
                    End With

                    With .Fld(9)                '■完成日（明細単位の完成日を格納する）
                        SetCellValue_Date(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).MEI_END_YMD, False)
                    End With

                    With .Fld(10)                 '■期間
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KIKAN, False)
                    End With

                    With .Fld(11)                 '■単価
                        SetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).TANKA, False)
                    End With

                    With .Fld(12)                '■金額
                        SetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KIN, False)
                    End With

                    With .Fld(13)                '■備考
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).BIKOU, False)
                        '2017/03/21 折り返し時ノート Add Start
                        If CommonUtility.GetByteLength(PI_Bd.Item(i).BIKOU) > 20 Then
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).Note = PI_Bd.Item(i).BIKOU

                        Else
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).ResetNote()                           '2017/03/23 ノート削除 Add
                        End If
                        '2017/03/21 折り返し時ノート Add End
                    End With

                    With .Fld(14)                '■備考２
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).BIKOU2, False)
                        '2017/03/21 折り返し時ノート Add Start
                        If CommonUtility.GetByteLength(PI_Bd.Item(i).BIKOU2) > 20 Then
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).Note = PI_Bd.Item(i).BIKOU2

                        Else
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).ResetNote()                           '2017/03/23 ノート削除 Add
                        End If
                        '2017/03/21 折り返し時ノート Add End
                    End With

                    With .Fld(15)                '■受注No
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).JYU_NO, False)
                    End With

                    With .Fld(16)                '■受注ライン
                        SetCellValue_Integer(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).JLINE_NO, False)
                    End With

                    With .Fld(17)                '■チェック
                        ' Any nonzero CHECK_MK shows as checked.
                        SetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu, (PI_Bd.Item(i).CHECK_MK <> 0), False)
                    End With

                    '■課税
                    With .Fld(18)
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KAZEI_RM, False)
                    End With

                Next i 'PI_Bd 　

            End With

            SetSpdFromList = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:

    End Function

    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        SpdResizeRowCount = -255

        Try
            PO_ErrMsg = ""

            '■JOINされて想定数を超える行数から、ある場合は行削除
            Dim nRowCnt As Integer = spd1_Main.RowCount
            ' The target row count is details × DanSuu, so 3 details at DanSuu 2 give 6 rows. With
            ' no details the target is 0 and every row is removed.
            Dim nDataCenn As Integer = m_Rireki.Item(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu
            If nRowCnt > nDataCenn Then
                ' Extra rows are cut off from the end.
                spd1_Main.RowCount = nDataCenn

            ElseIf nRowCnt < nDataCenn Then

                Dim nRow As Integer = nRowCnt
                Do While nRow < nDataCenn
                    ' AddNewRow must raise spd1_Main.RowCount on every call, because the loop
                    ' moves on by re-reading RowCount; if it did not, this loop would never end.
                    Call AddNewRow(m_SpdInfo, spd1_Main, nRow, cellBorderType.Meisai_Top, Nothing)    '2015/10/01
                    With spd1_Main
                        .Cells(nRow, 0, nRow, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        ' Each added block gets its top row in the upper colour and the next row
                        ' in the lower colour.
                        .Cells(nRow + 1, 0, nRow + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    nRow = spd1_Main.RowCount
                Loop
            End If

            SpdResizeRowCount = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

    End Function

    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)

        Dim sErrmsg As String = ""

        Try
            ' The button is matched by Name, and any other button leaves without refreshing.
            Dim sCtlName As String = PI_Button.Name

            '■if (SEQ 0 OrElse SEQ+1 >= Count) then BELL
            If sCtlName = btnMoveFirst.Name Then
                If m_nRirekiPos > 0 Then
                    m_nRirekiPos = 0
                Else
                    ' At the first version, First and Previous only beep and do not refresh.
                    Beep()
                    Exit Sub
                End If

            ElseIf sCtlName = btnMovePrevious.Name Then
                If m_nRirekiPos > 0 Then
                    m_nRirekiPos -= 1
                Else
                    Beep()
                    Exit Sub
                End If

            ElseIf sCtlName = btnMoveNext.Name Then
                If m_nRirekiPos < m_Rireki.Count - 1 Then
                    m_nRirekiPos += 1
                Else
                    ' At the last version, Next and Last only beep and do not refresh.
                    Beep()
                    Exit Sub
                End If

            ElseIf sCtlName = btnMoveLast.Name Then
                If m_nRirekiPos < m_Rireki.Count - 1 Then
                    m_nRirekiPos = m_Rireki.Count - 1
                Else
                    Beep()
                    Exit Sub
                End If

            Else
                Exit Sub
            End If

            ' An error from RefreshRireki comes back in sErrmsg and is shown in Finally.
            Call RefreshRireki(sErrmsg)


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
        Dim sErrmsg As String = ""

        Try
            If lblFilePath.Text.Trim <> "" Then
                ' The trimmed path is passed to Process.Start, which opens it with its associated
                ' program. A missing file or other failure raises here and is shown in the message
                ' box.
                System.Diagnostics.Process.Start(lblFilePath.Text.Trim)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
