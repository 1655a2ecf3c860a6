' Fills the header of each printed slip page from one data row, keeps per-tax-rate running totals,
' loads and saves the form's print options in its INI section, and handles the slip list and
' date-range controls. MakeNewPage starts each page: it ends the previous page, picks a template
' sheet and repeat-row count from the current document title, then writes every header cell from
' the row. When the handheld option is on and the default sheet is used, it calls MakeBarCode to
' set up a QR code and draws its image on the page. AddToTotalByZeirit groups amounts into
' m_TotalByZeirit by tax rate and taxable code. ReadIni and WriteIni use the same keys and the
' same "0"/"1" values, so options saved by one come back unchanged through the other.
Option Explicit On

Partial Public Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Names of sheets in the report template. MakeNewPage chooses one of them for each page by the
    ''' current document title.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_HIKAE As String = "納品書_控"              'テンプレートXLSシート名
    Private Const C_XLS_SHEET_NM_SEIQ As String = "請求書"                  'テンプレートXLSシート名
    Private Const C_XLS_SHEET_NM_NOUHIN_KARI As String = "仮_納品書"        'テンプレートXLSシート名
    Private Const C_XLS_SHEET_NM_JURYO_KARI As String = "仮_受領書"         'テンプレートXLSシート名


    '----------------------------------------------------------------------------
    ' 関数名:MakeNewPage()
    ' 機能　:レポート出力時の改ページ処理
    ' 返り値:
    ' 機能説明:
    ' 備考:
    '----------------------------------------------------------------------------
    Private Function MakeNewPage(PI_PageNo As Integer, PI_dr As DataRow) As Boolean

        ' Created only when a QR code is drawn; otherwise it stays Nothing.
        Dim objBarCode As AdvanceSoftware.VBReport.BarCode.BarCode
        Dim xPos As Double
        Dim yPos As Double
        ' Nothing below changes this, so the function returns False on every path that ends
        ' normally.
        MakeNewPage = False

        With XlsxReport1

            Dim sheetNm As String = ""
            Dim RepeatRowCnt As Integer = 0

            '2ページ目以降は改ページ
            If PI_PageNo <> 1 Then
                ' A page is open from the previous call only when this is not page 1, so it must
                ' be closed before the next Page.Start.
                .Page.End()
            End If
            ' The title sets both the sheet and the repeated header-row count. The provisional
            ' delivery note and any unmatched title (the Case Else sheet) use 62 rows; every other
            ' listed title uses 54.
            Select Case m_nowDocNm
                Case C_DOCUMENT_TITLE_HIKAE
                    sheetNm = C_XLS_SHEET_NM_HIKAE
                    RepeatRowCnt = 54
                Case C_DOCUMENT_TITLE_JURYO
                    sheetNm = C_XLS_SHEET_NM_JURYO
                    RepeatRowCnt = 54

                Case C_DOCUMENT_TITLE_SEIQ
                    sheetNm = C_XLS_SHEET_NM_SEIQ
                    RepeatRowCnt = 54

                Case C_DOCUMENT_TITLE_NOUHIN_KARI
                    sheetNm = C_XLS_SHEET_NM_NOUHIN_KARI
                    RepeatRowCnt = 62

                Case C_DOCUMENT_TITLE_JURYO_KARI
                    sheetNm = C_XLS_SHEET_NM_JURYO_KARI
                    RepeatRowCnt = 54

                Case Else
                    sheetNm = C_XLS_SHEET_NM_SEI
                    RepeatRowCnt = 62
            End Select


            .Page.Start(sheetNm, "1") 'スタートシートを変数に応じて変更
            ' Rows 1 to RepeatRowCnt form the block passed to Repeat, so each count must match the
            ' layout of the sheet chosen above.
            .Page.Repeat(1, RepeatRowCnt)   'ヘッダー行数

            '------------
            '入力条件
            .Cell("**ページ番号").Value = "Page. " & PI_PageNo
            ' CInt turns the slip number into a number, so leading zeros are dropped: "000123"
            ' prints as "伝票No. 123". The barcode below is given the untouched CStr text instead.
            .Cell("**伝票NO", 0, 0).Value = "伝票No. " & CInt(PI_dr.Item("DEN_NO"))                        '伝票番号を出力
            .Cell("**伝票担当者", 0, 0).Value = CStr(PI_dr.Item("TAN_NM"))                        '伝票担当者を出力

            'QRコード
            'バーコードクラス
            If FK01.gunyHANDY_OPTION = genmHandyOption.Ari AndAlso sheetNm = C_XLS_SHEET_NM_SEI Then
                objBarCode = New AdvanceSoftware.VBReport.BarCode.BarCode
                MakeBarCode(CStr(PI_dr.Item("DEN_NO")), objBarCode)
                ' The image is placed at offset 40, 10 inside the barcode cell.
                xPos = 40.0
                yPos = 10.0
                .Cell("**伝票Noバーコード", 0, 0).Drawing.AddImage(objBarCode.GetBarCodeImage(System.Drawing.Imaging.ImageFormat.Png), xPos, yPos)
            End If

            ' CStr on a DBNull column throws, so every column read here must hold a value in the
            ' row.
            .Cell("**得意先_郵便番号").Value = CStr(PI_dr("TOKSK_POST_NO")).Trim                        '得意先_郵便番号を出力
            .Cell("**得意先_住所１").Value = CStr(PI_dr("TOKSK_ADR1")).Trim               '得意先_住所を出力
            .Cell("**得意先_住所２").Value = CStr(PI_dr("TOKSK_ADR2")).Trim
            .Cell("**得意先_名称１").Value = CStr(PI_dr("TOKSK_NM1")).Trim                '得意先_名称１を出力
            .Cell("**得意先_名称２").Value = CStr(PI_dr("TOKSK_NM2")).Trim                '得意先_名称２を出力
            '20120926
            If CStr(PI_dr("TOKSK_NM2")).Trim = "" Then
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("KEISYO_NM")).Trim               '得意先_名称１を出力
            Else
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr("TOKSK_NM1")).Trim                '得意先_名称１を出力
                .Cell("**得意先_名称_２段目＋敬称").Value = CStr(PI_dr("TOKSK_NM2")).Trim & " " & CStr(PI_dr("KEISYO_NM")).Trim
            End If

            '請求書PDFのファイル名用に先方得意先コードを保存しておく
            If m_WRUploadTorihikiskCd = "" Then
                m_WRUploadTorihikiskCd = CStr(PI_dr("TOKSK_CD"))
                m_WRUploadTorihikiskNm1 = CStr(PI_dr("TOKSK_NM1"))
                m_WRUploadTorihikiskNm2 = CStr(PI_dr("TOKSK_NM2"))
            End If

            .Cell("**得意先_コード").Value = "( " & CStr(PI_dr("TOKSK_CD")).Trim & " )"            '得意先_コードを出力
            .Cell("**得意先_電話番号").Value = CStr(PI_dr("TOKSK_TELNO")).Trim
            .Cell("**得意先_FAX番号").Value = CStr(PI_dr("TOKSK_FAXNO")).Trim


            .Cell("**納入先_コード").Value = "( " & CStr(PI_dr("NOUNYU_CD")).Trim & " )"               '納入先_コードを出力
            .Cell("**納入先_名称１").Value = CStr(PI_dr("NOUNYU_NM1")).Trim               '納入先_名称を出力
            .Cell("**納入先_名称２").Value = CStr(PI_dr("NOUNYU_NM2")).Trim
            .Cell("**納入先_敬称").Value = CStr(PI_dr("NOUNYU_KEISYO_NM")).Trim               '納入先_敬称を出力
            .Cell("**納入先備考").Value = CStr(PI_dr("NOUNYU_BIKOU")).Trim

            '20120926
            If CStr(PI_dr("NOUNYU_NM2")).Trim = "" Then
                .Cell("**納入先_名称_１段目＋敬称").Value = CStr(PI_dr("NOUNYU_NM1")).Trim & " " & CStr(PI_dr("NOUNYU_KEISYO_NM")).Trim
            Else
                .Cell("**納入先_名称_１段目＋敬称").Value = CStr(PI_dr("NOUNYU_NM1")).Trim
                .Cell("**納入先_名称_２段目＋敬称").Value = CStr(PI_dr("NOUNYU_NM2")).Trim & " " & CStr(PI_dr("NOUNYU_KEISYO_NM")).Trim
            End If

            .Cell("**納入先_郵便番号").Value = CStr(PI_dr("POST_NO")).Trim               '納入先_郵便番号を出力
            .Cell("**納入先_住所１").Value = CStr(PI_dr("ADR1")).Trim               '納入先_住所を出力
            .Cell("**納入先_住所２").Value = CStr(PI_dr("ADR2")).Trim
            .Cell("**納入先_TEL").Value = CStr(PI_dr("TELNO")).Trim               '納入先_TELを出力

            .Cell("**自社名").Value = CStr(PI_dr.Item("KAISYA_NM"))

            .Cell("**印字文字１").Value = CStr(PI_dr.Item("PRINT_MOJI1"))
            .Cell("**印字文字２").Value = CStr(PI_dr.Item("PRINT_MOJI2"))
            .Cell("**印字文字３").Value = CStr(PI_dr.Item("PRINT_MOJI3"))

            .Cell("**口座名").Value = CStr(PI_dr.Item("KOZA_NM"))                   '口座名を出力
            ' Any account type other than Toza prints as an ordinary account.
            If CInt(PI_dr.Item("KOZA_SYU")) = genmKozaSyu.Toza Then
                .Cell("**口座種別", 0, 0).Value = "当座"                  '口座種別を出力
            Else
                .Cell("**口座種別", 0, 0).Value = "普通"                  '口座種別を出力
            End If

            .Cell("**口座番号").Value = CStr(PI_dr.Item("KOZA_NO"))
            ' The registration-number cell stays untouched unless the print condition asks for it.
            If m_Joken.injiTaxInvoiceNo Then
                .Cell("**自社_登録番号").Value = "登録番号：" & CStr(PI_dr.Item("TAXINVOICE_NO"))
            End If

            '事業所名
            If CStr(PI_dr.Item("JIGYOU_NM")).Trim() <> "" Then
                .Cell("**担当者_事業所名").Value = "[ " & CStr(PI_dr.Item("JIGYOU_NM")) & " ]"     '事業所を出力
            End If
            '←2011/9/5メール 担当者は事業所行があるので名を出力
            .Cell("**自社_担当者名").Value = CStr(PI_dr.Item("TAN_NM"))                             '担当者名を出力
            .Cell("**売上日", 0, 0).Value = ToYMDFormat(PI_dr.Item("DEN_YMD"), FORMAT_DATE_TYPE.JP_YMD)    '売上日を出力

            ' The date is formatted with its weekday, and the time text is added straight after it
            ' with no separator.
            If CStr(PI_dr.Item("HAIT_YMD")).Trim <> "" Then
                .Cell("**配達日時").Value = ToYMDFormat(PI_dr.Item("HAIT_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & CStr(PI_dr.Item("HAIT_TIME"))  '配達日時を出力
            End If

            '＊＊＊ 以下は2011/10/10ブロマイド商品受領書要件 ＊＊＊
            If CStr(PI_dr.Item("START_YMD")).Trim <> "" Then
                If CStr(PI_dr.Item("KIKAN_END_YMD")).Trim <> "" Then
                    .Cell("**使用日").Value = ToYMDFormat(PI_dr.Item("START_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & " ～ " & ToYMDFormat(PI_dr.Item("KIKAN_END_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY)
                Else
                    .Cell("**使用日").Value = ToYMDFormat(PI_dr.Item("START_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY)
                End If
            End If


            ' The return date and time follow the same pattern as the delivery date above.
            If CStr(PI_dr.Item("END_YMD")).Trim <> "" Then
                .Cell("**回収日時").Value = ToYMDFormat(PI_dr.Item("END_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & CStr(PI_dr.Item("HENK_TIME"))  '回収日時を出力
            End If
            '＊＊＊

            .Cell("**ヘッダ期間").Value = CStr(PI_dr.Item("KIKAN"))               '期間を出力

            .Cell("**配送区分").Value = CStr(PI_dr.Item("HAI_NM"))              '配送を出力
            .Cell("**返却区分").Value = CStr(PI_dr.Item("HEN_NM"))

            ' Only Cash prints 現金; every other flag value prints 掛売.
            Select Case CType(PI_dr.Item("GENKAKE_FL"), genmGenKakeFl)     '現掛区分
                Case genmGenKakeFl.Cash
                    .Cell("**現掛区分").Value = "現金"
                Case Else
                    .Cell("**現掛区分").Value = "掛売"
            End Select

            .Cell("**使用日程").Value = CStr(PI_dr.Item("SIYO_NITTEI"))
            .Cell("**納品条件").Value = CStr(PI_dr.Item("HAIT_JOKEN"))
            .Cell("**返却条件").Value = CStr(PI_dr.Item("HENK_JOKEN"))
            .Cell("**取引方法").Value = CStr(PI_dr.Item("TORIHIKI_HOU"))

            '2012/11/9
            .Cell("**支払方法").Value = CStr(PI_dr.Item("SIHARAI_NM"))
            .Cell("**使用目的").Value = CStr(PI_dr.Item("MOKUTEKI_NM"))

            .Cell("**ご担当者名").Value = CStr(PI_dr.Item("GOTANTOU"))

            '2012/10/11 ご担当者名の後（[様]）を追加
            .Cell("**ご担当者名＋様").Value = CStr(PI_dr.Item("GOTANTOU")) & " 様"

            .Cell("**件名").Value = CStr(PI_dr("KENMEI")).Trim
            '2012/10/17
            .Cell("**案内文").Value = m_Joken.Annai

            ' Both remarks are joined by one space, and are also written separately below, so a
            ' template can use either layout. A blank second remark leaves a trailing space in the
            ' joined cell.
            .Cell("**摘要１＋２").Value = CStr(PI_dr("TEKI_NM1")).Trim & " " & CStr(PI_dr("TEKI_NM2")).Trim

            '2012/12/13
            .Cell("**摘要１").Value = CStr(PI_dr("TEKI_NM1")).Trim
            .Cell("**摘要２").Value = CStr(PI_dr("TEKI_NM2")).Trim

            .Cell("**先方注文NO").Value = CStr(PI_dr("TOKSK_TNO")).Trim               '先方注文番号を出力

            .Cell("**明細ヘッダ_規格型番").Value = FK01.gstrKIKAKU_TITLE

            ' The SeiqSoto and Nasi tax modes label amounts as tax-excluded; every other mode
            ' labels them tax-included and renames the total heading to match.
            If CInt(PI_dr.Item("TAX_PROC_FL")) = genmTaxProcFl.SeiqSoto Or CInt(PI_dr.Item("TAX_PROC_FL")) = genmTaxProcFl.Nasi Then
                .Cell("**（税込）").Value = "（税抜）"           '税込区分を出力（税抜）
                .Cell("**合計金額タイトル").Value = "合計金額"
            Else
                .Cell("**（税込）").Value = "（税込）"           '税込区分を出力（税込）
                .Cell("**合計金額タイトル").Value = "税込合計金額"
            End If
        End With

        Return (MakeNewPage)

    End Function


    '------------------------------------
    ' 	消費税率ごとの集計領域への加算（金額、消費税）
    '------------------------------------
    '　　引数	：　入力値　PI_Zeirit　         消費税率
    '			  	            PI_Kin　　　         金額
    '　        			    PI_Zei　　　         消費税
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String, ByVal PI_KazeiUriRm As String, ByVal PI_Zeirit As Integer, ByVal PI_Kin As Decimal, ByVal PI_Zeioff As Decimal, ByVal PI_LineZei As Decimal, ByVal PI_IkkatuZei As Decimal)

        ' Records are keyed by the pair of tax rate and taxable code. Two lines at rate 10 with
        ' code "1" and KIN 1000 and 500 end up as one record with KIN 1500. KAZEI_RM is taken only
        ' from the first line of each pair.
        Dim strErrMsg As String = ""
        Dim idxNo As Integer = -1

        Try
            '税率に該当する添え字をサーチ
            If m_TotalByZeirit.Count > 0 Then
                For idxTotal As Integer = 0 To m_TotalByZeirit.Count - 1
                    If m_TotalByZeirit.Item(idxTotal).ZEIRIT = PI_Zeirit AndAlso m_TotalByZeirit.Item(idxTotal).KAZEI_CD = PI_KazeiUriCd Then
                        idxNo = idxTotal
                        Exit For
                    End If
                Next
            End If

            'テーブルへの設定・加算
            Dim newRec As typTotalByZeirit = Nothing
            With newRec
                ' No match, so a fresh record is initialised, filled with this line's values and
                ' appended.
                If idxNo = -1 Then
                    '一致する税率が集計リストに無い場合（新規にレコードを設定）
                    .Initialize()
                    .ZEIRIT = PI_Zeirit
                    .KAZEI_CD = PI_KazeiUriCd
                    .KAZEI_RM = PI_KazeiUriRm
                    .KIN = PI_Kin
                    .ZEIOFF = PI_Zeioff
                    .ZEI = PI_LineZei
                    .IKKATUZEI = PI_IkkatuZei

                    m_TotalByZeirit.Add(newRec)

                Else
                    '一致する税率が集計リストにある場合（加算）
                    newRec = m_TotalByZeirit.Item(idxNo)
                    newRec.KIN += PI_Kin
                    newRec.ZEIOFF += PI_Zeioff
                    newRec.ZEI += PI_LineZei
                    newRec.IKKATUZEI += PI_IkkatuZei
                    m_TotalByZeirit.Item(idxNo) = newRec
                End If

            End With
        Catch ex As Exception

            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame

            ' Frame 0 of a trace taken here is this method itself, so the message names this class
            ' and method.
            sFrame = sTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------------
    ' 関数名:XlsxReport1_Error
    ' 機能　:Xlsxレポートのエラーイベント
    ' 返り値:
    ' 機能説明:
    ' 備考:
    '----------------------------------------------------------------------------
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every report-library error event is handed to the shared judging routine together with
        ' the report object.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub


    '----------------------------------------------------------------------------
    ' 機能　:INIファイルの読込
    ' 返り値:正常時     − 0
    '        エラー時   − −255
    ' 機能説明:
    ' 備考:
    '----------------------------------------------------------------------------
    Private Function ReadIni() As Integer

        Dim strErrMsg As String = ""
        Dim sTmp As String = ""

        ' Stays -255 unless every read below completes; an exception leaves -255 and shows a
        ' message.
        ReadIni = -255

        Try

            '---------------------
            '得意先コード順設定
            '---------------------
            sTmp = ""
            ' This key compares the raw value without trimming, so " 1" does not select
            ' customer-code order.
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", sTmp)
            ' Only "1" sorts by customer code first. Any other value sorts by date and slip number.
            If sTmp = "1" Then
                '得意先コードを先頭の並び順にする
                m_Joken.SortTokskCd = True
            Else
                '得意先コードで並べない
                m_Joken.SortTokskCd = False
            End If

            '速伝プレビュー
            sTmp = ""
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", sTmp)
            ' Only "0" turns the quick-slip preview off. A blank, missing or other value leaves it
            ' on, so the default is on.
            If sTmp = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If

            ' Indexes 0 to 5 pair each print checkbox with its INI key, in the same order WriteIni
            ' uses. "0" and "1" are taken as given; any other value checks boxes 0 and 1 and
            ' leaves the rest unchecked.
            For I As Integer = 0 To 5

                Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(I), sTmp)
                If sTmp.Trim = "0" Then
                    m_chkInsatuOn(I).Checked = False
                ElseIf sTmp.Trim = "1" Then
                    m_chkInsatuOn(I).Checked = True
                ElseIf I = 0 OrElse I = 1 Then
                    '初期設定
                    m_chkInsatuOn(I).Checked = True
                Else
                    m_chkInsatuOn(I).Checked = False
                End If
            Next

            ReadIni = 0

        Catch ex As Exception

            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame

            sFrame = sTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '----------------------------------------------------------------------------
    ' 機能　:INIファイルの書込
    ' 返り値:正常時     − 0
    '        エラー時   − −255
    ' 機能説明:
    ' 備考:
    '----------------------------------------------------------------------------
    Private Function WriteIni() As Integer

        Dim strErrMsg As String = ""

        ' Same result convention as ReadIni: 0 only after every value has been written.
        WriteIni = -255

        Try

            '---------------------
            '得意先コード順設定
            '---------------------
            If m_Joken.SortTokskCd Then
                ' Written as "1"/"0", the only value pair that ReadIni maps back to the same
                ' True/False.
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "1")
            Else
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "0")
            End If

            '速伝プレビュー
            If m_Joken.SokudenPreviewOn Then
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If

            ' Must walk the same six indexes and keys as ReadIni so that each checkbox keeps its
            ' own key.
            For I As Integer = 0 To 5
                If m_chkInsatuOn(I).Checked Then
                    Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(I), "1")
                Else
                    Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(I), "0")
                End If
            Next

            WriteIni = 0

        Catch ex As Exception

            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame

            sFrame = sTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '----------------------------------------------------------------------------
    ' 機能　:全選択操作
    ' 機能説明:スプレッドを全セル選択状態にする
    ' 備考:
    '----------------------------------------------------------------------------
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click

        ' Selects every row of the first seven columns, from column 0. The row count comes from
        ' spdBody_Sheet1 while the selection goes to the active sheet, so the two must be the same
        ' sheet.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 7)

    End Sub

    '----------------------------------------------------------------------------
    ' 機能　:全選択解除
    ' 機能説明:スプレッドの全セル選択を解除する
    ' 備考:
    '----------------------------------------------------------------------------
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click

        spdBody.ActiveSheet.Models.Selection.ClearSelection()

    End Sub

    '----------------------------------------------------------------------------
    ' 機能　:発行済指定選択時
    ' 機能説明:開始伝票日付が空なら開始日を不明にしないため当月の１ヶ月前に
    '          する。
    ' 備考:
    '----------------------------------------------------------------------------
    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        If rdoHakkoAlready.Checked Then
            If txtChgYmdFr.Text.Trim = "" Then
                ' Fills a blank From date with today's date one month back, as yyyyMMdd with
                ' invariant digits. AddMonths keeps the day where it can and otherwise moves it to
                ' the last day of the shorter month. A From date that is already filled is left
                ' alone.
                txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        End If
    End Sub
    '----------------------------------------------------------------------------
    ' 機能　:発行日開始日変更時
    ' 機能説明:発行日開始＞発行日終了の場合は、発行日終了を発行日開始と同じにします
    '		   （発行日終了が空の場合は、空とします）
    ' 					 
    ' 備考:
    '----------------------------------------------------------------------------
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated, txtDenYmdFr.Validated

        Dim pFrm As Ctl_GcColorDate
        Dim pTo As Ctl_GcColorDate

        ' One handler serves both From boxes. The sender picks the matching To box, so each date
        ' range is checked on its own.
        If sender Is txtChgYmdFr Then
            pFrm = txtChgYmdFr
            pTo = txtChgYmdTo
        Else
            pFrm = txtDenYmdFr
            pTo = txtDenYmdTo
        End If


        ' A blank To date stays blank; only a filled one is pulled forward.
        If pTo.Text.Trim <> "" Then
            ' This is a plain string comparison, which follows date order only while both are
            ' 8-digit yyyyMMdd texts. A From on the 15th with a To on the 10th of the same month
            ' sets To to the From text.
            If pTo.Text < Trim(pFrm.Text) Then
                pTo.Text = pFrm.Text
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------
    ' 機能　:バーコード出力
    ' 機能説明:バーコードオプション設定
    ' 備考:
    '----------------------------------------------------------------------------
    Private Sub MakeBarCode(ByRef PI_barcodeVal As String, ByRef PI_BarcodeClass As AdvanceSoftware.VBReport.BarCode.BarCode)


        ' These settings must be in place before MakeNewPage calls GetBarCodeImage on the same
        ' object.
        With PI_BarcodeClass

            ' A QR code type, sized in 72-per-inch pixel units at 100% zoom, with the check
            ' character turned off. The DPI values differ between the horizontal and vertical
            ' axes.
            .Type = AdvanceSoftware.VBReport.BarCode.BarCodeType.QREnhanced
            .Unit = AdvanceSoftware.VBReport.BarCode.Unit.Pixel_72
            .DpiX = 50.0            'Dpi値
            .DpiY = 40.0            'Dpi値
            .Zoom = 100             'zoom%
            .CheckCharMode = False  '検査文字は計算で設定

            ' Receives the slip number exactly as the row's text, leading zeros included.
            .Value = PI_barcodeVal     '出力したい文字列
        End With

    End Sub

End Class
