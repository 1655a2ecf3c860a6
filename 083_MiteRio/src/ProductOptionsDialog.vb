' Lists product master records for a code range, either as a paged report built from an Excel
' template or as an Excel or delimited-text export. Load reads four layout values (sheet name,
' start row, rows per record, rows per page) from the program INI file into the m_Design fields.
' The Apply button writes them back, and ReportPrint reads them when it places each record. The
' Excel and text buttons share one handler: it builds the column catalogue, lets a chooser pick
' columns and a file, then calls MakeExcelWkTxt plus a workbook macro, or MakeTxt. Each fetch
' first runs SetJoken, and each worker owns m_frmSyori only while it runs.
Imports AdvanceSoftware.VBReport
Public Class ProductOptionsDialog

    ''' <summary>
    ''' These are the built-in layout values, used when the INI file has no usable value and
    ''' restored by the factory-settings button. With start row 6, 3 rows per record and a 68-row
    ''' threshold, ReportPrint fits 21 records on a page, starting at rows 6, 9 and so on up to 66.
    ''' The 22nd record would start at 69 and is moved to a new page.
    ''' </summary>
    Private Const C_XLS_ROW_START As Integer = 6            '当業務帳票のデフォルト：開始行
    Private Const C_XLS_ROW_ITEM As Integer = 3             '当業務帳票のデフォルト：データ行数
    Private Const C_XLS_ROW_PAGE As Integer = 68            '当業務帳票のデフォルト：１ページ行数
    Private Const C_XLS_SHEET_NM As String = "商品リスト"   '当業務帳票のデフォルト：シート名

    ''' <summary>
    ''' These names begin with a backslash and are appended straight to a directory path, unlike
    ''' m_ExcelTemplateNm, which gets its separator added at each use. They are the macro workbook,
    ''' the format work file, the data work file and the macro that COM08_RunMacro is asked to run.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"  'テンプレートシートマクロ実行用
    Private Const C_WK_TXTFILE_NM As String = "\wk_商品.txt"            'テンプレートシートマクロ実行用
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_商品Exp.txt"     'テンプレートシートマクロ実行用
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"   'テンプレートシートマクロ実行用

    ''' <summary>
    ''' Set in Load and read only there, to decide whether the Excel tab and button stay available.
    ''' </summary>
    Private m_ExcelType As Type = Nothing

    ''' <summary>
    ''' Built in Load from the program ID and name; ReportPrint and btnDesignXls_Click look for it
    ''' in the XLS directory.
    ''' </summary>
    Public m_ExcelTemplateNm As String          'デザインファイル名
    ''' <summary>
    ''' These four values are the layout that ReportPrint uses. Load fills them from the INI file
    ''' and btnDesignHozon_Click replaces them, so edits in the layout text boxes have no effect on
    ''' output until Apply is pressed.
    ''' </summary>
    Private m_DesignSheetNm As String           '設定されているシート名
    Private m_DesignStartRow As Integer         '設定されている開始行
    Private m_DesignItemRow As Integer          '設定されている行数
    Private m_DesignPageRow As Integer          '設定されているシートあたり行数

    '処理ステータス控え
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Prepares the dialog: checks whether Excel is registered, clears the code range, ticks the
    ''' usage filter and loads the four layout settings. Each setting falls back to its constant
    ''' when the INI read does not return 0, and each row setting also falls back when its text is
    ''' not numeric. Any exception is turned into a caption that Finally shows, so the form still
    ''' opens.
    ''' </summary>
    Private Sub ProductOptionsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strCaption As String = ""
        Dim strValue As String = ""

        Try
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' For example, program ID "A1" and name "N" give FkHb_ListFmtA1_N.xlsx in the XLS
            ' directory.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' GetTypeFromProgID returns Nothing when the Excel ProgID is not registered; only that
            ' presence is tested here.
            ' Mono has no COM: there the call throws instead of returning Nothing.
            Try
                m_ExcelType = Type.GetTypeFromProgID("Excel.Application")
            Catch ex As NotImplementedException
                m_ExcelType = Nothing
            End Try
            ' The tab at index 1 is the one removed, so the designer must keep the Excel output
            ' tab second. Only btnExcel is disabled; the text export button stays usable without
            ' Excel.
            If m_ExcelType Is Nothing Then
                TabControl1.TabPages.RemoveAt(1)        'Excel出力タブは除去
                btnExcel.Enabled = False
            End If

            ' The code range starts empty each time the dialog opens; nothing is restored from an
            ' earlier session.
            txtCd1.Text = ""
            txtCd1.CdCheck()
            txtCd2.Text = ""
            txtCd2.CdCheck()

            'データ状態
            chkSiyoKbn.Checked = True

            'シート名
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", strValue) = 0 Then
                ' The sheet name is taken as stored, with no further check, unlike the three row
                ' settings, which must also pass IsNumeric.
                m_DesignSheetNm = strValue
            Else
                m_DesignSheetNm = C_XLS_SHEET_NM
            End If
            txtDesignSheetNm.Text = m_DesignSheetNm

            '開始行
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", strValue) = 0 _
                    And IsNumeric(strValue) Then
                ' The numeric string is converted implicitly: "10" gives 10, while "7.5" passes
                ' IsNumeric and is rounded to 8. Because And evaluates both sides, IsNumeric runs
                ' even when the read failed, but a nonzero read status alone still selects the
                ' default.
                m_DesignStartRow = strValue
            Else
                m_DesignStartRow = C_XLS_ROW_START
            End If
            txtDesignStartRow.Value = m_DesignStartRow

            'データ行数
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", strValue) = 0 _
                    And IsNumeric(strValue) Then
                ' This is the number of rows each record occupies. ReportPrint adds it to both the
                ' sheet row and the cell offset for every record after the first.
                m_DesignItemRow = strValue
            Else
                m_DesignItemRow = C_XLS_ROW_ITEM
            End If
            txtDesignItemRow.Value = m_DesignItemRow

            'ページ行数
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", strValue) = 0 _
                    And IsNumeric(strValue) Then
                ' This is the page-break threshold: a record whose computed start row reaches this
                ' value is moved to a new page.
                m_DesignPageRow = strValue
            Else
                m_DesignPageRow = C_XLS_ROW_PAGE
            End If
            txtDesignPageRow.Value = m_DesignPageRow

            Me.ActiveControl = txtCd1

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the caption names Load's
            ' class and method, not the place the exception was thrown. The same pattern recurs in
            ' every Catch below.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strCaption = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name


        Finally
            ' The message box is raised in Finally so that one exit point reports both caught
            ' exceptions and any caption set earlier.
            If strCaption <> "" Then
                MessageBox.Show(strCaption,
                                                 "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Escape is routed to the OK handler, which closes the form; setting e.Handled stops further
    ''' processing of the key.
    ''' </summary>
    Private Sub ProductOptionsDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Closes without saving anything, so layout edits not applied with btnDesignHozon_Click are
    ''' lost.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' The range is logged as typed, before any check or fetch, so the entry is written even
        ' when the template is missing or no data is found.
        FK01.FK01_WriteOpeLog("プレビュー", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
        ReportPrint(True)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Same logging as preview, with a different operation label; the two buttons differ only
        ' in the flag passed to ReportPrint.
        FK01.FK01_WriteOpeLog("印刷", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
        ReportPrint(False)
    End Sub

    ''' <summary>
    ''' Builds the report from the template. It checks the file, fetches records into a typed list
    ''' through _productData.GetHin, writes them page by page at offsets derived from the m_Design
    ''' values, then previews or prints. Every early Exit Sub passes through Finally, which ends the
    ''' report, closes the progress form and shows strCaption. Setting strCaption before leaving is
    ''' therefore how a message reaches the user.
    ''' </summary>
    Protected Sub ReportPrint(ByVal PI_IsPreview As Boolean)
        Dim strCaption As String = ""
        Dim intRet As Integer

        Try
            'テンプレート存在確認
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strCaption = "デザインファイルがありません" & vbCrLf &
                        "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ' m_frmSyori is shared with MakeExcelWkTxt and MakeTxt. Each worker creates its own
            ' instance here, and its Finally closes it and clears the field.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' GetHin is passed no criteria, so SetJoken has to run first to put the current range
            ' and filter into _productData.
            Call SetJoken()

            Dim lisHin As New List(Of CLS_M52_Hin.gtypHin)
            ' strCaption is handed to GetHin, and whatever it holds on a negative return is what
            ' Finally shows. A return of 15 is handled as the no-data case and replaces the
            ' caption with its own message.
            intRet = _productData.GetHin(lisHin, strCaption)
            If intRet < 0 Then
                Exit Sub
            ElseIf intRet = 15 Then
                strCaption = "出力するデータがありません"
                Exit Sub
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets a pending click on the progress form's cancel button be processed
            ' before CancelClicked is read. The same check is repeated after every record below.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strCaption = "処理を中止しました。"
                Exit Sub
            End If

            If intRet = 15 Then
                strCaption = "出力するデータがありません"
                Exit Sub
            End If


            With XlsxReport1
                ' The bar is rescaled to the record count so that CountUp(1) in the loop advances
                ' it once per record.
                m_frmSyori.SetBarValue(lisHin.Count, 0, 0)
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The document name given here is the one GetDocument asks for after the loop, so
                ' the two strings must stay identical.
                .Report.Start(ReportMode.Speed, "商品登録")
                .Report.File()
                ' Output starts on the sheet named in the layout settings. That is the
                ' C_XLS_SHEET_NM constant only when no INI value was found or the defaults were
                ' applied.
                .Page.Start(m_DesignSheetNm, "1")
                .Page.Repeat(1)

                Dim intIdx As Integer
                Dim intTitleIdx As Integer
                ' intTopRow tracks the absolute sheet row of the current record and is used only
                ' to detect the page break. intTitleIdx is the row offset from each named template
                ' cell, which is where values are written.
                Dim intTopRow As Integer = m_DesignStartRow
                intTitleIdx = 0
                For intIdx = 0 To lisHin.Count - 1
                    ' Worked example with start 6, 3 rows per record and threshold 68: record 1
                    ' sits at row 9 with offset 3, and record 20 at row 66 with offset 60. Record
                    ' 21 would reach row 69, so the break below moves it to row 6 with offset 0.
                    If intIdx <> 0 Then
                        intTopRow += m_DesignItemRow
                        intTitleIdx += m_DesignItemRow
                    End If

                    ' The intIdx <> 0 test keeps the first record on the first page even when the
                    ' start row is already at or past the threshold.
                    If intIdx <> 0 And intTopRow >= m_DesignPageRow Then
                        intTopRow = m_DesignStartRow
                        ' A new page is opened, and its Repeat call passes m_DesignPageRow, unlike
                        ' the single-argument call on the first page. intTitleIdx returns to 0, so
                        ' cells are addressed from the top block of the new page.
                        .Page.Next(True)
                        .Page.Repeat(1, m_DesignPageRow)
                        intTopRow = m_DesignStartRow
                        intTitleIdx = 0
                    End If

                    ' Formats are set per record, at the same offset as that record's values,
                    ' because each record block is its own set of cells. The starred names are
                    ' looked up as cells defined in the template.
                    .Cell("**[販売]標準原価単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]標準仕入単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]標準仕入単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]標準売上単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]標準売上単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価１税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価１税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価２税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価２税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価３税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価３税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価４税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]売上単価４税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]最終仕入単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]最終仕入単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]最終売上単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[販売]最終売上単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp

                    ' The rental price cells get the same unit-price format as the sales block
                    ' above.
                    .Cell("**[ﾚﾝﾀﾙ]標準原価単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]標準仕入単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]標準仕入単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]標準売上単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]標準売上単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価１税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価１税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価２税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価２税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価３税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価３税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価４税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]売上単価４税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]最終仕入単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]最終仕入単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]最終売上単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**[ﾚﾝﾀﾙ]最終売上単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp

                    .Cell("**滅損単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**滅損単価税込", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**在庫単価税抜", 0, intTitleIdx).Attr.Format = FK01.gstrFmtTankaSyosuDisp

                    ' Weight uses the weight decimal format, and the two counts use a fixed
                    ' thousands format, so 1234 shows as 1,234.
                    .Cell("**単位重量", 0, intTitleIdx).Attr.Format = FK01.gstrFmtJurSyosuDisp
                    .Cell("**標準入数", 0, intTitleIdx).Attr.Format = "#,##0"
                    .Cell("**取得価格", 0, intTitleIdx).Attr.Format = "#,##0"

                    ' Values go to the same named cells and offset as the formats above; column
                    ' offset 0 keeps each value in its named cell's own column.
                    .Cell("**商品コード", 0, intTitleIdx).Value = lisHin(intIdx).CD
                    .Cell("**商品カナ", 0, intTitleIdx).Value = lisHin(intIdx).KM
                    .Cell("**品名", 0, intTitleIdx).Value = lisHin(intIdx).NM1
                    .Cell("**規格・型番", 0, intTitleIdx).Value = lisHin(intIdx).NM2
                    .Cell("**商品略名", 0, intTitleIdx).Value = lisHin(intIdx).RM
                    .Cell("**事業所コード", 0, intTitleIdx).Value = lisHin(intIdx).JIGYOU_CD
                    .Cell("**事業所略名", 0, intTitleIdx).Value = lisHin(intIdx).JIGYOU_RM
                    .Cell("**商品分類１コード", 0, intTitleIdx).Value = lisHin(intIdx).HIN_BNR_CD1
                    .Cell("**商品分類１名", 0, intTitleIdx).Value = lisHin(intIdx).HIN_BNR_NM1
                    .Cell("**商品分類２コード", 0, intTitleIdx).Value = lisHin(intIdx).HIN_BNR_CD2
                    .Cell("**商品分類２名", 0, intTitleIdx).Value = lisHin(intIdx).HIN_BNR_NM2
                    .Cell("**商品分類３コード", 0, intTitleIdx).Value = lisHin(intIdx).HIN_BNR_CD3
                    .Cell("**商品分類３名", 0, intTitleIdx).Value = lisHin(intIdx).HIN_BNR_NM3
                    ' The cost class and debit account cells are filled only when
                    ' gunyMIHARAI_OPTION is Ari. The debit fields come from the field set that
                    ' matches gunyKAIKEI_SOFT, and a software value not listed leaves those cells
                    ' unwritten.
                    If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        .Cell("**諸経費区分", 0, intTitleIdx).Value = lisHin(intIdx).SYOKEIHI_FL
                        Select Case FK01.gunyKAIKEI_SOFT
                            Case FKDef.genmKaikeiSoft.Bugyo_i
                                .Cell("**借方科目", 0, intTitleIdx).Value = lisHin(intIdx).BUGYO_KARI_KMK
                                .Cell("**借方補助使用", 0, intTitleIdx).Value = lisHin(intIdx).BUGYO_KARI_HJO_FL
                                .Cell("**借方補助", 0, intTitleIdx).Value = lisHin(intIdx).BUGYO_KARI_HJO
                            Case FKDef.genmKaikeiSoft.Daijin
                                .Cell("**借方科目", 0, intTitleIdx).Value = lisHin(intIdx).DAIJIN_KARI_KMK
                                .Cell("**借方補助使用", 0, intTitleIdx).Value = lisHin(intIdx).DAIJIN_KARI_HJO_FL
                                .Cell("**借方補助", 0, intTitleIdx).Value = lisHin(intIdx).DAIJIN_KARI_HJO
                            Case FKDef.genmKaikeiSoft.Yayoi
                                .Cell("**借方科目", 0, intTitleIdx).Value = lisHin(intIdx).YAYOI_KARI_KMK
                                .Cell("**借方補助使用", 0, intTitleIdx).Value = lisHin(intIdx).YAYOI_KARI_HJO_FL
                                .Cell("**借方補助", 0, intTitleIdx).Value = lisHin(intIdx).YAYOI_KARI_HJO
                        End Select
                    End If

                    ' Coded flags are passed through MstDef.GetValListNm with the matching m_list
                    ' field. MakeExcelWkTxt and MakeTxt use the same pairing, so a change of list
                    ' must be made in all three places.
                    .Cell("**販売分類", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listHanBnrFl, lisHin(intIdx).HAN_BNR_FL)
                    .Cell("**在庫管理要否", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listZaikoYouhi, lisHin(intIdx).ZAIKO_YOUHI)

                    .Cell("**追跡番号使用", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listTuisekiFl, lisHin(intIdx).TUISEKI_FL)

                    .Cell("**掛率使用要否", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listKakerituYouhi, lisHin(intIdx).KAKERITU_YOUHI)

                    ' The acquisition date goes through Com06_DayFmt, while the registration and
                    ' update timestamps further down are written as stored.
                    .Cell("**取得日", 0, intTitleIdx).Value = Com06.Com06_DayFmt(lisHin(intIdx).SYUTOKU_YMD)
                    .Cell("**取得価格", 0, intTitleIdx).Value = lisHin(intIdx).SYUTOKU_KIN
                    .Cell("**耐用年数", 0, intTitleIdx).Value = lisHin(intIdx).TAIYO_NENSU
                    .Cell("**商品種別", 0, intTitleIdx).Value = lisHin(intIdx).HIN_SYU_RM
                    .Cell("**商品区分１", 0, intTitleIdx).Value = lisHin(intIdx).HIN_KBN1
                    .Cell("**商品区分２", 0, intTitleIdx).Value = lisHin(intIdx).HIN_KBN2
                    .Cell("**商品区分３", 0, intTitleIdx).Value = lisHin(intIdx).HIN_KBN3
                    .Cell("**商品区分４", 0, intTitleIdx).Value = lisHin(intIdx).HIN_KBN4
                    .Cell("**商品区分５", 0, intTitleIdx).Value = lisHin(intIdx).HIN_KBN5

                    .Cell("**課税区分売上", 0, intTitleIdx).Value = lisHin(intIdx).KAZEI_URIRM
                    .Cell("**課税区分仕入", 0, intTitleIdx).Value = lisHin(intIdx).KAZEI_SIRRM

                    .Cell("**棚卸評価法", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listTanaHou, lisHin(intIdx).TANA_HOU)
                    .Cell("**販売原価計算法", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listGenkaHou, lisHin(intIdx).GENKA_HOU)


                    ' Sales prices are written after the formats set earlier for the same cells,
                    ' so the format applies to these values.
                    .Cell("**[販売]標準原価単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).HGEN_TNK_NUKI
                    .Cell("**[販売]標準仕入単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).HSIR_TNK_NUKI
                    .Cell("**[販売]標準仕入単価税込", 0, intTitleIdx).Value = lisHin(intIdx).HSIR_TNK_KOMI

                    .Cell("**[販売]標準売上単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).HURI_TNK_NUKI
                    .Cell("**[販売]標準売上単価税込", 0, intTitleIdx).Value = lisHin(intIdx).HURI_TNK_KOMI

                    .Cell("**[販売]売上単価１税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK1_NUKI
                    .Cell("**[販売]売上単価１税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK1_KOMI

                    .Cell("**[販売]売上単価２税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK2_NUKI
                    .Cell("**[販売]売上単価２税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK2_KOMI

                    .Cell("**[販売]売上単価３税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK3_NUKI
                    .Cell("**[販売]売上単価３税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK3_KOMI

                    .Cell("**[販売]売上単価４税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK4_NUKI
                    .Cell("**[販売]売上単価４税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK4_KOMI

                    ' Rental prices mirror the sales block, filling the _RENT fields into the
                    ' [ﾚﾝﾀﾙ] cells.
                    .Cell("**[ﾚﾝﾀﾙ]標準原価単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).HGEN_TNK_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]標準仕入単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).HSIR_TNK_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]標準仕入単価税込", 0, intTitleIdx).Value = lisHin(intIdx).HSIR_TNK_KOMI_RENT

                    .Cell("**[ﾚﾝﾀﾙ]標準売上単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).HURI_TNK_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]標準売上単価税込", 0, intTitleIdx).Value = lisHin(intIdx).HURI_TNK_KOMI_RENT

                    .Cell("**[ﾚﾝﾀﾙ]売上単価１税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK1_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]売上単価１税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK1_KOMI_RENT

                    .Cell("**[ﾚﾝﾀﾙ]売上単価２税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK2_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]売上単価２税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK2_KOMI_RENT

                    .Cell("**[ﾚﾝﾀﾙ]売上単価３税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK3_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]売上単価３税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK3_KOMI_RENT

                    .Cell("**[ﾚﾝﾀﾙ]売上単価４税抜", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK4_NUKI_RENT
                    .Cell("**[ﾚﾝﾀﾙ]売上単価４税込", 0, intTitleIdx).Value = lisHin(intIdx).URI_TNK4_KOMI_RENT

                    .Cell("**滅損単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).MESSON_TNK_NUKI
                    .Cell("**滅損単価税込", 0, intTitleIdx).Value = lisHin(intIdx).MESSON_TNK_KOMI
                    .Cell("**在庫単価税抜", 0, intTitleIdx).Value = lisHin(intIdx).ZAIKO_TNK_NUKI

                    .Cell("**単位", 0, intTitleIdx).Value = lisHin(intIdx).TANI_NM
                    .Cell("**得意先コード", 0, intTitleIdx).Value = lisHin(intIdx).TOKSK_CD
                    .Cell("**得意先略名", 0, intTitleIdx).Value = lisHin(intIdx).TOKSK_RM
                    .Cell("**仕入先コード", 0, intTitleIdx).Value = lisHin(intIdx).SIRSK_CD
                    .Cell("**仕入先略名", 0, intTitleIdx).Value = lisHin(intIdx).SIRSK_RM
                    .Cell("**リードタイム", 0, intTitleIdx).Value = lisHin(intIdx).LEAD_TIME
                    .Cell("**標準入数", 0, intTitleIdx).Value = lisHin(intIdx).HIRI_SUR
                    .Cell("**単位重量", 0, intTitleIdx).Value = lisHin(intIdx).TANI_JUR
                    .Cell("**金額端数区分", 0, intTitleIdx).Value = MstDef.GetValListNm(m_listKngHsuFl, lisHin(intIdx).KNG_HSU_FL)
                    .Cell("**画像パス", 0, intTitleIdx).Value = lisHin(intIdx).GAZO_PATH
                    .Cell("**コメント", 0, intTitleIdx).Value = lisHin(intIdx).COMMENT
                    ' Here SIYO_KBN is compared with the SiyoOn enum value, whereas both text
                    ' exports compare the raw column with 1.
                    If lisHin(intIdx).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                        .Cell("**使用区分", 0, intTitleIdx).Value = "使用する"
                    Else
                        .Cell("**使用区分", 0, intTitleIdx).Value = "使用しない"
                    End If
                    .Cell("**備考", 0, intTitleIdx).Value = lisHin(intIdx).BIKOU
                    .Cell("**備考2", 0, intTitleIdx).Value = lisHin(intIdx).BIKOU2
                    .Cell("**備考3", 0, intTitleIdx).Value = lisHin(intIdx).BIKOU3
                    .Cell("**登録日時", 0, intTitleIdx).Value = lisHin(intIdx).TRK_YMD
                    .Cell("**更新日時", 0, intTitleIdx).Value = lisHin(intIdx).MNT_YMD
                    .Cell("**入力担当者コード", 0, intTitleIdx).Value = lisHin(intIdx).INPMAN
                    .Cell("**入力担当者略名", 0, intTitleIdx).Value = lisHin(intIdx).INPMAN_RM
                    .Cell("**更新回数", 0, intTitleIdx).Value = lisHin(intIdx).CNTER

                    ' Cancel is checked after each record. Exit Sub skips the preview, and Finally
                    ' ends the report, so a partial report is never shown or printed.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strCaption = "処理を中止しました。"
                        Exit Sub
                    End If

                Next
                ' Page and report are ended before the document is fetched. Finally repeats these
                ' calls inside its own Try, so any exception they raise there is discarded.
                .Page.End()
                .Report.End()
                ' The preview form is given a path under the temp directory, and it is disposed as
                ' soon as ShowDialog or PrintDirect returns.
                Dim frmPrv As New FRM_COM01_Preview("商品登録", FK01.gstrMyTmpDirNm & "\商品登録", "", True)
                frmPrv.SetDocument(XlsxReport1.GetDocument("商品登録"))
                ' PI_IsPreview separates the two buttons. Preview shows the form modally with this
                ' dialog as owner; print sends the document without showing it.
                If PI_IsPreview Then
                    frmPrv.ShowDialog(Me)
                Else
                    frmPrv.PrintDirect()
                End If
                frmPrv.Dispose()

                frmPrv = Nothing
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strCaption = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' These restore the form whether the method finished, left early or threw.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Try
                ' Ending the report here covers exits from inside the loop, where the calls after
                ' the loop were skipped.
                Call XlsxReport1.Page.End()
                Call XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            Try
                ' Closing is wrapped so that a failure cannot prevent the message below, and the
                ' field is cleared so the next worker does not find a stale form.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            If strCaption <> "" Then
                MessageBox.Show(strCaption,
                                                 "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets _productData.m_Joken with Initialize and copies in the dialog's criteria, so nothing
    ''' from an earlier run survives. SiyoKbn is set only when the box is ticked; otherwise it keeps
    ''' whatever Initialize left, and that is how the unticked case reaches GetHin.
    ''' </summary>
    Private Sub SetJoken()
        With _productData
            .m_Joken.Initialize()

            .m_Joken.Cd1 = txtCd1.Text
            .m_Joken.Cd2 = txtCd2.Text
            If chkSiyoKbn.Checked Then
                .m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
            End If

        End With

    End Sub


    ''' <summary>
    ''' Turns any report error other than a user-cancelled print into an exception carrying the
    ''' error number and message, so it surfaces through the caller's Catch. A cancelled print
    ''' raises nothing.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs)
        If XlsxReport1.ErrorNo <> ErrorNo.PrintCanceled Then
            Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString & ")" & vbCrLf & XlsxReport1.ErrorMessage)
        End If
    End Sub


    'デザインxlsファイルを表示
    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs) Handles btnDesignXls.Click
        ' The path is handed to Process.Start with no existence check; ReportPrint does its own
        ' check before using the file.
        System.Diagnostics.Process.Start(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub

    '出荷時設定に戻す
    Private Sub btnSyukkaVal_Click(sender As Object, e As EventArgs) Handles btnSyukkaVal.Click
        ' Only the text boxes are reset. The m_Design fields and the INI file keep the old layout
        ' until btnDesignHozon_Click applies it.
        txtDesignSheetNm.Text = C_XLS_SHEET_NM
        txtDesignStartRow.Value = C_XLS_ROW_START
        txtDesignItemRow.Value = C_XLS_ROW_ITEM
        txtDesignPageRow.Value = C_XLS_ROW_PAGE

    End Sub

    '適用ボタン押下処理
    Private Sub btnDesignHozon_Click(sender As Object, e As EventArgs) Handles btnDesignHozon.Click
        ' The fields are updated first and are what the next ReportPrint reads; the INI copy is
        ' what Load reads next time. The sheet name is trimmed, and the row values are taken from
        ' the numeric controls with no further range check. Example: 4 rows per record with start
        ' 6 and threshold 68 gives 16 records per page, offsets 0 to 60.
        m_DesignSheetNm = Trim(txtDesignSheetNm.Text)
        m_DesignStartRow = txtDesignStartRow.Value
        m_DesignItemRow = txtDesignItemRow.Value
        m_DesignPageRow = txtDesignPageRow.Value

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", m_DesignSheetNm)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", m_DesignStartRow)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", m_DesignItemRow)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", m_DesignPageRow)

    End Sub

    ''' <summary>
    ''' Handles both export buttons, using the sender's Name to choose Excel or text. It requires
    ''' the macro workbook, opens the column chooser with the full catalogue, deletes any existing
    ''' file at the chosen path, then writes. Messages are collected in strCaption and shown once in
    ''' Finally, which also disposes the chooser.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strCaption As String = ""
        Dim intRet As Integer
        Dim frm As FRM_FK09_001 = Nothing

        Try

            'テンプレート存在確認
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strCaption = "テンプレートファイルがありません" & vbCrLf &
                        "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Sub
            End If

            ' Only the exact name "btnExcel" selects Excel; any other sender, such as btnText,
            ' takes the text path, so renaming the button changes the branch.
            If CType(sender, Control).Name = "btnExcel" Then
                frm = New FRM_FK09_001(MstDef.defMstOutListType.Excel, "商品")
            Else
                frm = New FRM_FK09_001(MstDef.defMstOutListType.Text, "商品")
            End If

            ' m_List is filled before ShowDialog so the chooser can offer every column. Afterwards
            ' m_SelCol, m_FileName and the text options are read back from it.
            Call CreateKoumokuList(frm.m_List)

            ' Any result other than OK ends quietly, with no message.
            If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                frm.Dispose()
                frm = Nothing
                Exit Sub
            End If

            Try
                ' File.Delete does not throw when the file is absent, so only an existing file
                ' that cannot be removed stops the export here.
                IO.File.Delete(frm.m_FileName)
            Catch ex As Exception
                strCaption = "既存ファイルの削除に失敗しました" & vbCrLf &
                        ex.Message
                Exit Sub
            End Try

            If CType(sender, Control).Name = "btnExcel" Then
                FK01.FK01_WriteOpeLog("エクセル", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' The format work file lives in the temp directory. MakeExcelWkTxt writes it
                ' together with the data file, and its path is then passed to the macro.
                Dim strFmtTxtFileNm As String = FK01.gstrMyTmpDirNm & C_WK_TXTFILE_NM

                ' A negative return means MakeExcelWkTxt has already put its reason in strCaption:
                ' no data, cancelled, or an exception.
                intRet = MakeExcelWkTxt(frm.m_SelCol, strFmtTxtFileNm, frm.m_FileName, strCaption)

                If intRet < 0 Then
                    Exit Sub
                End If

                'テンプレートシートマクロ実行
                If Com08.COM08_RunMacro(FK01.gstrXlsDirNm, C_LST_FMT_FILENM,
                                        C_LST_EXP_MACRO_NM, frm.m_FileName, strCaption,
                                        strFmtTxtFileNm) <> 0 Then
                    ' A nonzero result from COM08_RunMacro ends the handler with whatever it left
                    ' in strCaption. On success the Excel path shows no confirmation, unlike the
                    ' text path.
                    Exit Sub
                End If
            Else
                FK01.FK01_WriteOpeLog("テキスト", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' MakeTxt writes the chosen file directly, using the header option, separator and
                ' enclosure picked in the chooser.
                intRet = MakeTxt(frm.m_SelCol, frm.m_FileName, frm.m_ColTitle,
                                 frm.m_Kugiri, frm.m_Kakomi, strCaption)
                If intRet < 0 Then
                    Exit Sub
                End If
                ' Shown only when MakeTxt returned 0.
                MessageBox.Show("出力しました", "商品登録", MessageBoxButtons.OK)

            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strCaption = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Not frm Is Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
            If strCaption <> "" Then
                MessageBox.Show(strCaption,
                                                 "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the chooser's catalogue of exportable columns. Each entry pairs a header text
    ''' (JpnColNm), a result-set column (SqlColNm) and an XlsDataType, plus a decimal count and
    ''' format string for numeric columns; all start unchecked. JpnColNm is also the key that
    ''' MakeExcelWkTxt and MakeTxt switch on for value-list and usage columns, so renaming one
    ''' changes how that column is written. Entries are appended in the order coded here.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim typKoumoku As MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            ' The list is cleared first, so filling a reused list does not duplicate entries.
            .Clear()

            ' Initialize runs before each entry. Only numeric entries set SyosuKeta and FormatStr;
            ' the others keep whatever Initialize leaves in those fields.
            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品コード"
            typKoumoku.SqlColNm = "HIN_CD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "品名"
            typKoumoku.SqlColNm = "HIN_NM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "カナ"
            typKoumoku.SqlColNm = "HIN_KM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品略名"
            typKoumoku.SqlColNm = "HIN_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            ' This header embeds a configurable title, so its text varies by installation, and no
            ' export branch keys on it.
            typKoumoku.JpnColNm = "規格・型番(" & FK01.gstrKIKAKU_TITLE & ")"
            typKoumoku.SqlColNm = "HIN_NM2"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品種別名"
            typKoumoku.SqlColNm = "HIN_SYU_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            ' The three classification headers also embed configured names; for example,
            ' gstrHIN_BNR1 set to "X" gives 商品分類１(X)コード.
            typKoumoku.JpnColNm = "商品分類１(" & FK01.gstrHIN_BNR1 & ")コード"
            typKoumoku.SqlColNm = "HIN_BNR_CD1"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品分類１(" & FK01.gstrHIN_BNR1 & ")名"
            typKoumoku.SqlColNm = "HIN_BNR_NM1"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品分類２(" & FK01.gstrHIN_BNR2 & ")コード"
            typKoumoku.SqlColNm = "HIN_BNR_CD2"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品分類２(" & FK01.gstrHIN_BNR2 & ")名"
            typKoumoku.SqlColNm = "HIN_BNR_NM2"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品分類３(" & FK01.gstrHIN_BNR3 & ")コード"
            typKoumoku.SqlColNm = "HIN_BNR_CD3"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品分類３(" & FK01.gstrHIN_BNR3 & ")名"
            typKoumoku.SqlColNm = "HIN_BNR_NM3"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            '後払いオプションがある場合
            If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                ' These columns exist only when gunyMIHARAI_OPTION is Ari. For each value of
                ' gunyKAIKEI_SOFT the three debit headers are the same and only SqlColNm differs;
                ' a value not listed adds no debit columns.
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "諸経費区分"
                typKoumoku.SqlColNm = "SYOKEIHI_FL"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                typKoumoku.checked = False
                .Add(typKoumoku)

                Select Case FK01.gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方科目"
                        typKoumoku.SqlColNm = "BUGYO_KARI_KMK"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方補助使用"
                        typKoumoku.SqlColNm = "BUGYO_KARI_HJO_FL"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方補助"
                        typKoumoku.SqlColNm = "BUGYO_KARI_HJO"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                    Case FKDef.genmKaikeiSoft.Daijin
                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方科目"
                        typKoumoku.SqlColNm = "DAIJIN_KARI_KMK"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方補助使用"
                        typKoumoku.SqlColNm = "DAIJIN_KARI_HJO_FL"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方補助"
                        typKoumoku.SqlColNm = "DAIJIN_KARI_HJO"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                    Case FKDef.genmKaikeiSoft.Yayoi
                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方科目"
                        typKoumoku.SqlColNm = "YAYOI_KARI_KMK"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方補助使用"
                        typKoumoku.SqlColNm = "YAYOI_KARI_HJO_FL"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                        typKoumoku.Initialize()
                        typKoumoku.JpnColNm = "借方補助"
                        typKoumoku.SqlColNm = "YAYOI_KARI_HJO"
                        typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        typKoumoku.checked = False
                        .Add(typKoumoku)

                End Select
            End If

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "単位"
            typKoumoku.SqlColNm = "TANI_NM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "単位重量"
            typKoumoku.SqlColNm = "TANI_JUR"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' Weight takes the configured weight decimals and format. MakeExcelWkTxt writes the
            ' digit count into the format file and uses FormatStr to render each value.
            typKoumoku.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtJurSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "画像パス"
            typKoumoku.SqlColNm = "GAZO_PATH"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "コメント"
            typKoumoku.SqlColNm = "COMMENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品区分１"
            typKoumoku.SqlColNm = "HIN_KBN1"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品区分２"
            typKoumoku.SqlColNm = "HIN_KBN2"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品区分３"
            typKoumoku.SqlColNm = "HIN_KBN3"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品区分４"
            typKoumoku.SqlColNm = "HIN_KBN4"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "商品区分５"
            typKoumoku.SqlColNm = "HIN_KBN5"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "事業所コード"
            typKoumoku.SqlColNm = "JIGYOU_CD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "事業所略名"
            typKoumoku.SqlColNm = "JIGYOU_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "販売分類"
            typKoumoku.SqlColNm = "HAN_BNR_FL"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "在庫管理要否"
            typKoumoku.SqlColNm = "ZAIKO_YOUHI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' The tracking number column is offered only when gunyHANDY_OPTION is Ari.
            If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "追跡番号使用"
                typKoumoku.SqlColNm = "TUISEKI_FL"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "金額端数区分"
            typKoumoku.SqlColNm = "KNG_HSU_FL"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "掛率使用要否"
            typKoumoku.SqlColNm = "KAKERITU_YOUHI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "販売原価計算法"
            typKoumoku.SqlColNm = "GENKA_HOU"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "棚卸評価法"
            typKoumoku.SqlColNm = "TANA_HOU"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "課税区分売上"
            typKoumoku.SqlColNm = "KAZEI_URIRM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "課税区分仕入"
            typKoumoku.SqlColNm = "KAZEI_SIRRM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "標準入数"
            typKoumoku.SqlColNm = "HIRI_SUR"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' A SyosuKeta of 0 is written as an empty field in the format file, while FormatStr
            ' still formats the value; for example, 1234567 becomes 1,234,567.
            typKoumoku.SyosuKeta = 0
            typKoumoku.FormatStr = "#,##0"
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "リードタイム"
            typKoumoku.SqlColNm = "LEAD_TIME"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "得意先コード"
            typKoumoku.SqlColNm = "TOKSK_CD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "得意先略名"
            typKoumoku.SqlColNm = "TOKSK_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先コード"
            typKoumoku.SqlColNm = "SIRSK_CD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先略名"
            typKoumoku.SqlColNm = "SIRSK_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "取得日"
            typKoumoku.SqlColNm = "SYUTOKU_YMD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "取得価格"
            typKoumoku.SqlColNm = "SYUTOKU_KIN"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = 0
            typKoumoku.FormatStr = "#,##0"
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "耐用年数"
            typKoumoku.SqlColNm = "TAIYO_NENSU"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = 0
            typKoumoku.FormatStr = "#,##0"
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' Every price column uses the configured unit-price decimals and format, so changing
            ' those globals changes all price columns together.
            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]標準原価単価税抜"
            typKoumoku.SqlColNm = "HGEN_TNK_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]標準売上単価税抜"
            typKoumoku.SqlColNm = "HURI_TNK_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]標準売上単価税込"
            typKoumoku.SqlColNm = "HURI_TNK_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価１税抜"
            typKoumoku.SqlColNm = "URI_TNK1_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価１税込"
            typKoumoku.SqlColNm = "URI_TNK1_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価２税抜"
            typKoumoku.SqlColNm = "URI_TNK2_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価２税込"
            typKoumoku.SqlColNm = "URI_TNK2_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価３税抜"
            typKoumoku.SqlColNm = "URI_TNK3_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価３税込"
            typKoumoku.SqlColNm = "URI_TNK3_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価４税抜"
            typKoumoku.SqlColNm = "URI_TNK4_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]売上単価４税込"
            typKoumoku.SqlColNm = "URI_TNK4_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]標準仕入単価税抜"
            typKoumoku.SqlColNm = "HSIR_TNK_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[販売]標準仕入単価税込"
            typKoumoku.SqlColNm = "HSIR_TNK_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]標準原価単価税抜"
            typKoumoku.SqlColNm = "HGEN_TNK_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]標準売上単価税抜"
            typKoumoku.SqlColNm = "HURI_TNK_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]標準売上単価税込"
            typKoumoku.SqlColNm = "HURI_TNK_KOMI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価１税抜"
            typKoumoku.SqlColNm = "URI_TNK1_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価１税込"
            typKoumoku.SqlColNm = "URI_TNK1_KOMI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価２税抜"
            typKoumoku.SqlColNm = "URI_TNK2_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価２税込"
            typKoumoku.SqlColNm = "URI_TNK2_KOMI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価３税抜"
            typKoumoku.SqlColNm = "URI_TNK3_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価３税込"
            typKoumoku.SqlColNm = "URI_TNK3_KOMI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価４税抜"
            typKoumoku.SqlColNm = "URI_TNK4_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]売上単価４税込"
            typKoumoku.SqlColNm = "URI_TNK4_KOMI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]標準仕入単価税抜"
            typKoumoku.SqlColNm = "HSIR_TNK_NUKI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "[ﾚﾝﾀﾙ]標準仕入単価税込"
            typKoumoku.SqlColNm = "HSIR_TNK_KOMI_RENT"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "滅損単価税抜"
            typKoumoku.SqlColNm = "MESSON_TNK_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "滅損単価税込"
            typKoumoku.SqlColNm = "MESSON_TNK_KOMI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "在庫単価税抜"
            typKoumoku.SqlColNm = "ZAIKO_TNK_NUKI"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typKoumoku.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' 使用区分 is one of the headers the exporters switch on, so its value is written as a
            ' usage label, not the raw code.
            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "使用区分"
            typKoumoku.SqlColNm = "SIYO_KBN"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "備考"
            typKoumoku.SqlColNm = "BIKOU"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "備考2"
            typKoumoku.SqlColNm = "BIKOU2"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "備考3"
            typKoumoku.SqlColNm = "BIKOU3"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' The timestamps are xlGeneral without a FormatStr set here. MakeExcelWkTxt writes
            ' such a column as raw text when FormatStr is empty, whereas MakeTxt sends every
            ' xlGeneral column through Format.
            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "登録日時"
            typKoumoku.SqlColNm = "TRK_YMD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新日時"
            typKoumoku.SqlColNm = "MNT_YMD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者コード"
            typKoumoku.SqlColNm = "INPMAN"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者略名"
            typKoumoku.SqlColNm = "INPMAN_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新回数"
            typKoumoku.SqlColNm = "CNTER"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

        End With

    End Sub


    ''' <summary>
    ''' Writes the two Shift-JIS work files that the export macro reads: a format file at
    ''' PI_FmtTxtFileNm and a tab-separated data file at the fixed temp path, for the columns in
    ''' PI_OutList. PI_FileNm is only recorded in the format file and is not written here. Returns 0
    ''' on success; on failure, cancel or no data it returns -255 with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcelWkTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
            ByRef PI_FmtTxtFileNm As String, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRecCnt As Integer
        Dim dsFind As DataSet = Nothing
        ' The result starts at -255 and becomes 0 only after both files are written, so every Exit
        ' Try or exception leaves a negative result.
        Dim intRet As Integer = -255
        Dim strLine As String

        Dim strFmt As String = ""
        Dim strSyosu As String = ""

        Try
            PO_ErrMsg = ""

            'データ取得
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            Call SetJoken()
            dsFind = New DataSet


            Dim strSql As String = ""
            ' GetHin fills dsFind. A negative count leaves its message in PO_ErrMsg, and 15 is
            ' handled as the no-data case.
            intRecCnt = _productData.GetHin(dsFind, strSql, PO_ErrMsg)
            If intRecCnt < 0 Then
                Exit Try
            ElseIf intRecCnt = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '-----------------
            'フォーマットTXT
            '-----------------
            Using objWrite As New IO.StreamWriter(PI_FmtTxtFileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                ' The format file holds one item per line: the data file path, the final output
                ' file name, the column count, the XlsDataType values joined by tabs (each enum
                ' written as its numeric value), and the decimal counts joined by tabs. Example
                ' for three columns with decimals 0, 2, 0: line three is 3, and line five is a
                ' tab, 2 and a tab, with empty fields for the zeros.
                objWrite.WriteLine(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM)
                objWrite.WriteLine(PI_FileNm)
                objWrite.WriteLine(PI_OutList.Count)

                Dim intIdx As Integer

                strFmt = ""
                strSyosu = ""
                For intIdx = 0 To PI_OutList.Count - 1
                    If intIdx <> 0 Then
                        strFmt &= vbTab
                        strSyosu &= vbTab
                    End If
                    strFmt &= PI_OutList(intIdx).XlsDataType
                    ' A zero decimal count contributes nothing, leaving an empty field between the
                    ' tabs.
                    If PI_OutList(intIdx).SyosuKeta = 0 Then
                        strSyosu &= vbNullString
                    Else
                        strSyosu &= PI_OutList(intIdx).SyosuKeta
                    End If
                Next

                objWrite.WriteLine(strFmt)
                objWrite.WriteLine(strSyosu)

            End Using

            '-----------------
            'データTXT
            '-----------------
            Using objWrite As New IO.StreamWriter(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM, False, System.Text.Encoding.GetEncoding("shift_jis"))

                '見出し
                Dim intIdx As Integer
                ' The header row lists JpnColNm in the order the chooser returned, which matches
                ' the column order of every data row below.
                strLine = ""
                For intIdx = 0 To PI_OutList.Count - 1
                    If intIdx <> 0 Then
                        strLine &= vbTab
                    End If
                    strLine &= PI_OutList(intIdx).JpnColNm
                Next
                objWrite.WriteLine(strLine)

                Dim dt As DataTable
                ' Only the first table of the DataSet is read.
                dt = dsFind.Tables(0)

                Dim strColNm As String
                Dim intRow As Integer

                ' The bar is rescaled to the row count, and CountUp(1) advances it once per row.
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                For intRow = 0 To dt.Rows.Count - 1
                    strLine = ""

                    For intIdx = 0 To PI_OutList.Count - 1
                        If intIdx <> 0 Then
                            strLine &= vbTab
                        End If
                        strColNm = PI_OutList(intIdx).SqlColNm

                        ' Value-list columns are recognised by header text, not by SqlColNm, and
                        ' written as the name looked up in the matching list.
                        Select Case PI_OutList(intIdx).JpnColNm
                            Case "金額端数区分"
                                strLine &= MstDef.GetValListNm(m_listKngHsuFl, dt.Rows(intRow).Item(strColNm))
                            Case "掛率使用要否"
                                strLine &= MstDef.GetValListNm(m_listKakerituYouhi, dt.Rows(intRow).Item(strColNm))
                            Case "販売分類"
                                strLine &= MstDef.GetValListNm(m_listHanBnrFl, dt.Rows(intRow).Item(strColNm))
                            Case "在庫管理要否"
                                strLine &= MstDef.GetValListNm(m_listZaikoYouhi, dt.Rows(intRow).Item(strColNm))
                            Case "追跡番号使用"
                                strLine &= MstDef.GetValListNm(m_listTuisekiFl, dt.Rows(intRow).Item(strColNm))
                            Case "棚卸評価法"
                                strLine &= MstDef.GetValListNm(m_listTanaHou, dt.Rows(intRow).Item(strColNm))
                            Case "販売原価計算法"
                                strLine &= MstDef.GetValListNm(m_listGenkaHou, dt.Rows(intRow).Item(strColNm))
                            Case "使用区分"
                                ' A value of 1 becomes 使用する and any other value 使用しない. A null here
                                ' throws in CInt and ends the export through the Catch.
                                If CInt(dt.Rows(intRow).Item(strColNm)) = 1 Then
                                    strLine &= "使用する"
                                Else
                                    strLine &= "使用しない"
                                End If
                            Case Else
                                ' A numeric column with a format string is rendered with it, so
                                ' 1234567 with "#,##0" gives 1,234,567, and a null renders as a
                                ' formatted 0. Other columns are written raw, with CR LF pairs
                                ' turned into spaces so each record stays on one line, and a null
                                ' becomes an empty field.
                                If PI_OutList(intIdx).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                                        And PI_OutList(intIdx).FormatStr <> "" Then
                                    If Not dt.Rows(intRow).IsNull(strColNm) Then
                                        strLine &= Format(dt.Rows(intRow).Item(strColNm), PI_OutList(intIdx).FormatStr)
                                    Else
                                        strLine &= Format(0, PI_OutList(intIdx).FormatStr)
                                    End If
                                Else

                                    If Not dt.Rows(intRow).IsNull(strColNm) Then
                                        strLine &= Replace(dt.Rows(intRow).Item(strColNm), vbCrLf, " ")
                                    Else
                                        strLine &= vbNullString
                                    End If
                                End If
                        End Select
                    Next

                    objWrite.WriteLine(strLine)

                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        ' Leaving here disposes the writer through Using and returns -255, so the
                        ' caller skips the macro even though a partial data file exists.
                        Exit Try
                    End If

                Next

                dt = Nothing
            End Using

            ' Disposed and cleared here, so the Dispose in Finally runs only on paths that left
            ' early.
            dsFind.Dispose()
            dsFind = Nothing

            intRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The method's class and name are appended to the exception text, and the caller shows
            ' the result from strCaption.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            'これらが処理中断ならば、ファイル等を破棄
            If Not dsFind Is Nothing Then
                dsFind.Dispose()
                dsFind = Nothing
            End If
            Try
                ' Closed in Finally so the progress form disappears on success, cancel and error
                ' alike.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRet

    End Function


    ''' <summary>
    ''' Writes the selected columns straight to PI_FileNm in Shift-JIS, joined by PI_Kugiri, with an
    ''' optional header row. Text columns are trimmed and wrapped in PI_Kakomi, while numeric and
    ''' value-list columns are not. Return codes follow MakeExcelWkTxt. Example with a comma
    ''' separator and a double-quote enclosure, for HIN_CD A01, HIRI_SUR 12 and a null BIKOU:
    ''' "A01",12,"".
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
            ByRef PI_FileNm As String, ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String, _
            ByRef PO_ErrMsg As String) As Integer
        Dim intRecCnt As Integer
        Dim dsFind As DataSet = Nothing
        Dim intRet As Integer = -255
        Dim strLine As String

        Try
            PO_ErrMsg = ""

            'データ取得
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            Call SetJoken()
            dsFind = New DataSet
            Dim strSql As String = ""
            ' This is the same fetch as in MakeExcelWkTxt: a negative count keeps GetHin's
            ' message, and 15 is the no-data case.
            intRecCnt = _productData.GetHin(dsFind, strSql, PO_ErrMsg)
            If intRecCnt < 0 Then
                Exit Try
            ElseIf intRecCnt = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The file is opened for overwrite, not append; btnExcel_Click has already deleted any
            ' earlier copy.
            Using objWrite As New IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                Dim intIdx As Integer

                ' When requested, the header row is joined with PI_Kugiri, like the data rows.
                If PI_ColTitle = True Then
                    strLine = ""
                    For intIdx = 0 To PI_OutList.Count - 1
                        If intIdx <> 0 Then
                            strLine &= PI_Kugiri
                        End If
                        strLine &= PI_OutList(intIdx).JpnColNm
                    Next
                    objWrite.WriteLine(strLine)
                End If

                Dim dt As DataTable
                ' Only the first table of the DataSet is read.
                dt = dsFind.Tables(0)

                Dim strColNm As String
                Dim intRow As Integer

                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                For intRow = 0 To dt.Rows.Count - 1
                    strLine = ""

                    For intIdx = 0 To PI_OutList.Count - 1
                        If intIdx <> 0 Then
                            strLine &= PI_Kugiri
                        End If
                        strColNm = PI_OutList(intIdx).SqlColNm

                        ' Value-list columns are chosen by header text as in MakeExcelWkTxt, and
                        ' their looked-up names are written without PI_Kakomi.
                        Select Case PI_OutList(intIdx).JpnColNm
                            Case "金額端数区分"
                                strLine &= MstDef.GetValListNm(m_listKngHsuFl, dt.Rows(intRow).Item(strColNm))
                            Case "掛率使用要否"
                                strLine &= MstDef.GetValListNm(m_listKakerituYouhi, dt.Rows(intRow).Item(strColNm))
                            Case "販売分類"
                                strLine &= MstDef.GetValListNm(m_listHanBnrFl, dt.Rows(intRow).Item(strColNm))
                            Case "在庫管理要否"
                                strLine &= MstDef.GetValListNm(m_listZaikoYouhi, dt.Rows(intRow).Item(strColNm))
                            Case "追跡番号使用"
                                strLine &= MstDef.GetValListNm(m_listTuisekiFl, dt.Rows(intRow).Item(strColNm))
                            Case "棚卸評価法"
                                strLine &= MstDef.GetValListNm(m_listTanaHou, dt.Rows(intRow).Item(strColNm))
                            Case "販売原価計算法"
                                strLine &= MstDef.GetValListNm(m_listGenkaHou, dt.Rows(intRow).Item(strColNm))
                            Case "使用区分"
                                ' The same usage rule as the Excel export applies: 1 gives 使用する,
                                ' any other value 使用しない, and a null throws in CInt.
                                If CInt(dt.Rows(intRow).Item(strColNm)) = 1 Then
                                    strLine &= "使用する"
                                Else
                                    strLine &= "使用しない"
                                End If
                            Case Else
                                ' Every xlGeneral column goes through Format here, even when
                                ' FormatStr was not set, and a null gives a formatted 0.
                                ' MakeExcelWkTxt differs by also requiring a non-empty FormatStr.
                                If PI_OutList(intIdx).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                    If Not dt.Rows(intRow).IsNull(strColNm) Then
                                        strLine &= Format(dt.Rows(intRow).Item(strColNm), PI_OutList(intIdx).FormatStr)
                                    Else
                                        strLine &= Format(0, PI_OutList(intIdx).FormatStr)
                                    End If

                                Else

                                    If Not dt.Rows(intRow).IsNull(strColNm) Then
                                        ' Text values are trimmed, CR LF pairs become spaces, and
                                        ' the enclosure is written on both sides. A null still
                                        ' produces an empty enclosed field, such as two quotes.
                                        strLine = strLine & PI_Kakomi & Replace(Trim(dt.Rows(intRow).Item(strColNm)), vbCrLf, " ") & PI_Kakomi
                                    Else
                                        strLine = strLine & PI_Kakomi & PI_Kakomi
                                    End If
                                End If
                        End Select
                    Next

                    objWrite.WriteLine(strLine)

                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        ' On cancel, the rows written so far remain in PI_FileNm, and the method
                        ' returns -255 with the cancel message.
                        Exit Try
                    End If

                Next

                dt = Nothing
            End Using

            dsFind.Dispose()
            dsFind = Nothing

            intRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            'これらが処理中断ならば、ファイル等を破棄
            If Not dsFind Is Nothing Then
                dsFind.Dispose()
                dsFind = Nothing
            End If
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        ' The caller checks only for a negative value.
        Return intRet

    End Function

End Class
