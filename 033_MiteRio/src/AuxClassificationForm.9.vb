Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Events
Imports GrapeCity.Win.Editors
Imports OfficeOpenXml

Partial Public Class AuxClassificationForm
    Inherits BaseForm

    ''' <summary>
    ''' Exports the master selected by m_curTaisyo to PI_FileNm and opens it. Returns 0 on success
    ''' and -255 on failure or no data, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MasterDefinitions.gtypMstListKoumoku),
                                       ByRef PI_FileNm As String,
                                       ByRef PO_ErrMsg As String
                                       ) As Integer

        Dim intRtn As Integer
        Dim dsList As DataSet = Nothing
        Dim strSelect As String = ""
        Dim intRow As Integer

        '処理結果（初期：NG)
        MakeExcel_Direct = -255

        Try
            PO_ErrMsg = ""
            dsList = New DataSet

            Select Case m_curTaisyo
                Case enmTaisyo.SpecialCategory
                    intRtn = _deliveryReturnManager.GetTokskBnr(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.SupplierCategory
                    intRtn = _supplierCategory.GetSirskBnr(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.HinBnr
                Case enmTaisyo.Haitatu
                    intRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.Haitatu, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Return2
                    intRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.Henkyaku, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.HaitatuSir
                    intRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.HtSir, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.ReturnSupplier
                    intRtn = _distribution.GetHaihen(CommonDefinitions.genmHaihenFl.HkSir, dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.WarehouseCategory
                    intRtn = _warehouseCategory.GetSoukoBnr(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Region
                    intRtn = _region.GetTiku(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Tani
                    intRtn = m_clsTani.GetTani(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Keisyo
                    intRtn = m_clsKeisyo.GetKeisyo(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Siharai
                    intRtn = m_clsSiharai.GetSiharai(dsList, strSelect, PO_ErrMsg)
                Case enmTaisyo.Mokuteki
                    intRtn = m_clsMokuteki.GetMokuteki(dsList, strSelect, PO_ErrMsg)
            End Select
            ' A return of 15 from the reader means no rows; any negative value is an error whose
            ' message is already in PO_ErrMsg.
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            ' The file is deleted and a new FileInfo is made so the package starts from an empty
            ' workbook; otherwise ExcelPackage would open the old file and adding "Sheet1" again
            ' would collide with its existing sheet.
            Dim fi As New System.IO.FileInfo(PI_FileNm)
            If fi.Exists Then
                fi.Delete()
                fi = New System.IO.FileInfo(PI_FileNm)
            End If
            Dim ep As ExcelPackage = New ExcelPackage(fi)
            Dim sheet As ExcelWorksheet

            Dim sheetNm As String = "Sheet1"
            sheet = ep.Workbook.Worksheets.Add(sheetNm)

            intRow = 1

            ' Column styles are set while writing the headers, before any data. The same condition
            ' is used again below, so a numeric-formatted column always gets Decimal values.
            For i As Integer = 0 To PI_OutList.Count - 1
                sheet.Cells(intRow, i + 1).Value = PI_OutList(i).JpnColNm
                sheet.Column(i + 1).Style.Font.Name = "Meiryo UI"

                If PI_OutList(i).XlsDataType = MasterDefinitions.defMstListExcelFormat.xlGeneral _
                    AndAlso PI_OutList(i).FormatStr <> "" Then

                    sheet.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    ' Non-numeric columns are formatted as text so codes keep leading zeros and
                    ' are not turned into numbers or dates.
                    sheet.Column(i + 1).Style.Numberformat.Format = "@"
                End If

            Next i

            intRow += 1

            For i As Integer = 0 To dsList.Tables(0).Rows.Count - 1
                Dim row As DataRow
                Dim sqlColNm As String
                Dim JpnColNm As String

                row = dsList.Tables(0).Rows(i)

                For c As Integer = 0 To PI_OutList.Count - 1
                    sqlColNm = PI_OutList(c).SqlColNm
                    JpnColNm = PI_OutList(c).JpnColNm

                    If PI_OutList(c).XlsDataType = MasterDefinitions.defMstListExcelFormat.xlGeneral _
                        And PI_OutList(c).FormatStr <> "" Then

                        If Not row.IsNull(sqlColNm) Then
                            ' A null in a numeric column is written as 0, never as an empty cell.
                            sheet.Cells(intRow, c + 1).Value = CType(row.Item(sqlColNm), Decimal)
                        Else
                            sheet.Cells(intRow, c + 1).Value = 0
                        End If
                    Else
                        If Not row.IsNull(sqlColNm) Then
                            ' Values are trimmed and CRLF is replaced with a space so each record
                            ' stays on one line in its cell. A lone LF is not replaced.
                            sheet.Cells(intRow, c + 1).Value = Replace(CType(row.Item(sqlColNm), String).Trim(), vbNewLine, " ")
                        Else
                            sheet.Cells(intRow, c + 1).Value = ""
                        End If
                    End If

                Next c
                intRow += 1
            Next i

            ' Autofit runs after all rows are written so widths fit the data, not just the
            ' headers.
            sheet.Cells.AutoFitColumns()

            ep.Save()

            ' Opens the saved file with the application associated with its extension.
            System.Diagnostics.Process.Start(PI_FileNm)

            dsList.Dispose()
            ' Set to Nothing so the Finally block does not dispose it a second time.
            dsList = Nothing

            MakeExcel_Direct = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names its class and
            ' method.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString() & vbNewLine & stFrame.GetMethod.Name
        Finally

            '終了処理
            If Not dsList Is Nothing Then
                dsList.Dispose()
                dsList = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Exports the three-level item classification as one sheet, with each level-1 row followed by
    ''' its descendants. The return value and PO_ErrMsg follow the same rules as MakeExcel_Direct.
    ''' </summary>
    Private Function MakeExcel_Direct_HinBnr(ByRef PI_OutList As List(Of MasterDefinitions.gtypMstListKoumoku),
                                  ByRef PI_FileNm As String,
                                  ByRef PO_ErrMsg As String
                                  ) As Integer

        Dim intRtn As Integer
        Dim dsList As DataSet = Nothing
        Dim intRow As Integer

        '処理結果（初期：NG)
        MakeExcel_Direct_HinBnr = -255

        Try
            PO_ErrMsg = ""
            dsList = New DataSet

            ' The level-1 call must run first: rows are later read from Tables(0) while the loop
            ' count comes from "Bnr1". Only an empty level 1 counts as no data; empty levels 2 and
            ' 3 just produce no child rows.
            intRtn = _itemClassManager.GetHinBnr("1", dsList, "", "", "Bnr1", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            intRtn = _itemClassManager.GetHinBnr("2", dsList, "", "", "Bnr2", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If
            intRtn = _itemClassManager.GetHinBnr("3", dsList, "", "", "Bnr3", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If

            Dim fi As New System.IO.FileInfo(PI_FileNm)
            If fi.Exists Then
                fi.Delete()
                fi = New System.IO.FileInfo(PI_FileNm)
            End If
            Dim ep As ExcelPackage = New ExcelPackage(fi)
            Dim sheet As ExcelWorksheet

            Dim sheetNm As String = "Sheet1"
            sheet = ep.Workbook.Worksheets.Add(sheetNm)

            intRow = 1

            For c As Integer = 0 To PI_OutList.Count - 1
                sheet.Cells(intRow, c + 1).Value = PI_OutList(c).JpnColNm
                sheet.Column(c + 1).Style.Font.Name = "Meiryo UI"

                If PI_OutList(c).XlsDataType = MasterDefinitions.defMstListExcelFormat.xlGeneral _
                    AndAlso PI_OutList(c).FormatStr <> "" Then
                    sheet.Column(c + 1).Style.Numberformat.Format = PI_OutList(c).FormatStr
                Else
                    sheet.Column(c + 1).Style.Numberformat.Format = "@"
                End If
            Next c

            intRow += 1

            Dim row As DataRow
            Dim rowBnr1() As DataRow
            Dim rowBnr2() As DataRow
            Dim i, r1, r2 As Integer
            Dim sqlColNm As String
            Dim JpnColNm As String

            For i = 0 To dsList.Tables("Bnr1").Rows.Count - 1
                ' Tables(0) is taken to be the "Bnr1" table because it is filled first.
                row = dsList.Tables(0).Rows(i)

                For c As Integer = 0 To PI_OutList.Count - 1
                    sqlColNm = PI_OutList(c).SqlColNm
                    JpnColNm = PI_OutList(c).JpnColNm

                    If PI_OutList(c).XlsDataType = MasterDefinitions.defMstListExcelFormat.xlGeneral _
                        And PI_OutList(c).FormatStr <> "" Then

                        If Not row.IsNull(sqlColNm) Then
                            sheet.Cells(intRow, c + 1).Value = CType(row.Item(sqlColNm), Decimal)
                        Else
                            sheet.Cells(intRow, c + 1).Value = 0
                        End If
                    Else
                        If Not row.IsNull(sqlColNm) Then
                            sheet.Cells(intRow, c + 1).Value = Replace(CType(row.Item(sqlColNm), String).Trim(), vbNewLine, " ")
                        Else
                            sheet.Cells(intRow, c + 1).Value = ""
                        End If
                    End If
                Next c
                intRow += 1

                ' Output is depth-first: each level-1 row is followed by its level-2 children, and
                ' each of those by its own level-3 children. For example, A with children A1 and
                ' A2, where A1 has A1a, gives rows A, A1, A1a, A2.
                rowBnr1 = dsList.Tables("Bnr2").Select("HIN_BNR_CD1 = '" & CType(row.Item("HIN_BNR_CD"), String) & "'")
                For r1 = 0 To rowBnr1.Length - 1
                    For c As Integer = 0 To PI_OutList.Count - 1
                        sqlColNm = PI_OutList(c).SqlColNm
                        JpnColNm = PI_OutList(c).JpnColNm

                        ' Code columns are found by their header text, which includes the
                        ' configured classification label. If that header wording changes, the
                        ' parent and own codes fall through to the generic path and are read from
                        ' sqlColNm instead.
                        If JpnColNm = "商品分類１(" & CommonFunctions.gstrHIN_BNR1 & ")コード" Then
                            ' For level-2 rows, the level-1 code column takes the parent code and
                            ' the level-2 code column takes the row's own code.
                            sheet.Cells(intRow, c + 1).Value = CType(rowBnr1(r1).Item("HIN_BNR_CD1"), String)
                        ElseIf JpnColNm = "商品分類２(" & CommonFunctions.gstrHIN_BNR2 & ")コード" Then
                            sheet.Cells(intRow, c + 1).Value = CType(rowBnr1(r1).Item("HIN_BNR_CD"), String)
                        Else
                            If PI_OutList(c).XlsDataType = MasterDefinitions.defMstListExcelFormat.xlGeneral _
                                And PI_OutList(c).FormatStr <> "" Then

                                If Not rowBnr1(r1).IsNull(sqlColNm) Then
                                    sheet.Cells(intRow, c + 1).Value = CType(rowBnr1(r1).Item(sqlColNm), Decimal)
                                Else
                                    sheet.Cells(intRow, c + 1).Value = 0
                                End If
                            Else
                                If Not rowBnr1(r1).IsNull(sqlColNm) Then
                                    sheet.Cells(intRow, c + 1).Value = Replace(CType(rowBnr1(r1).Item(sqlColNm), String).Trim(), vbNewLine, " ")
                                Else
                                    sheet.Cells(intRow, c + 1).Value = ""
                                End If
                            End If
                        End If
                    Next c
                    intRow += 1

                    ' Level 3 is filtered on both parent codes, so a level-3 row is listed only
                    ' under its exact level-1 and level-2 pair.
                    rowBnr2 = dsList.Tables("Bnr3").Select("HIN_BNR_CD1 = '" & CType(row.Item("HIN_BNR_CD"), String) _
                                                            & "' AND HIN_BNR_CD2 = '" & CType(rowBnr1(r1).Item("HIN_BNR_CD"), String) & "'")
                    For r2 = 0 To rowBnr2.Length - 1
                        For c As Integer = 0 To PI_OutList.Count - 1
                            sqlColNm = PI_OutList(c).SqlColNm
                            JpnColNm = PI_OutList(c).JpnColNm

                            ' For level-3 rows, each of the three code columns takes the matching
                            ' code from the row.
                            If JpnColNm = "商品分類１(" & CommonFunctions.gstrHIN_BNR1 & ")コード" Then
                                sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item("HIN_BNR_CD1"), String)
                            ElseIf JpnColNm = "商品分類２(" & CommonFunctions.gstrHIN_BNR2 & ")コード" Then
                                sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item("HIN_BNR_CD2"), String)
                            ElseIf JpnColNm = "商品分類３(" & CommonFunctions.gstrHIN_BNR3 & ")コード" Then
                                sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item("HIN_BNR_CD"), String)
                            Else
                                If PI_OutList(c).XlsDataType = MasterDefinitions.defMstListExcelFormat.xlGeneral _
                                    And PI_OutList(c).FormatStr <> "" Then

                                    If Not rowBnr2(r2).IsNull(sqlColNm) Then
                                        sheet.Cells(intRow, c + 1).Value = CType(rowBnr2(r2).Item(sqlColNm), Decimal)
                                    Else
                                        sheet.Cells(intRow, c + 1).Value = 0
                                    End If
                                Else
                                    If Not rowBnr2(r2).IsNull(sqlColNm) Then
                                        sheet.Cells(intRow, c + 1).Value = Replace(CType(rowBnr2(r2).Item(sqlColNm), String).Trim(), vbNewLine, " ")
                                    Else
                                        sheet.Cells(intRow, c + 1).Value = ""
                                    End If

                                End If
                            End If
                        Next c
                        intRow += 1
                    Next r2
                Next r1
            Next i

            sheet.Cells.AutoFitColumns()

            ep.Save()

            System.Diagnostics.Process.Start(PI_FileNm)

            dsList.Dispose()
            dsList = Nothing

            MakeExcel_Direct_HinBnr = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString() & vbNewLine & stFrame.GetMethod.Name
        Finally

            '終了処理
            If Not dsList Is Nothing Then
                dsList.Dispose()
                dsList = Nothing
            End If

        End Try

    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
